' Drives a USB-attached device through Core.AppGlobals.SpiTransfer. Fixed byte sequences go out
' with USB_Setup_Write using request &HB1, and data comes back with USB_Setup_Read using &HB2 or
' &HB6. TalkToCPLD only writes. ReadDeviceStatus places one read between two writes and returns a
' single byte from that read. Load_Algorithm, dataopentofilee and thisdataiscompare each run a
' loop of &HB6 reads, one per 256-byte block, logging through PrintConsole before and after.
' Inside the loop they update ToolStripProgressBar1 and ToolStripStatusLabel1 and call
' Application.DoEvents, so they touch form controls directly and belong on the form's thread.
Partial Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' Builds one fixed 264-byte sequence and sends it in a single &amp;HB1 write. Nothing is read
    ''' back, and the sub returns no status, so a caller cannot tell from here whether the device
    ''' accepted it.
    ''' </summary>
    Private Sub TalkToCPLD()
        ' In VB the bound 263 gives 264 elements, indexes 0 through 263. The whole array is passed
        ' to the write, so every index is part of the message.
        Dim WriteBuffer(263) As Byte
        ' Each byte is set explicitly even where it is zero. A new Byte array is already
        ' zero-filled, so the zero lines change nothing at run time, but they keep the sequence
        ' readable in full.
        WriteBuffer(0) = &H0
        WriteBuffer(1) = &H5
        WriteBuffer(2) = &H22
        WriteBuffer(3) = &H0
        WriteBuffer(4) = &H0
        WriteBuffer(5) = &H0
        WriteBuffer(6) = &H0
        WriteBuffer(7) = &H7
        WriteBuffer(8) = &H0
        WriteBuffer(9) = &H80
        WriteBuffer(10) = &H0
        WriteBuffer(11) = &H0
        WriteBuffer(12) = &H0
        WriteBuffer(13) = &H5
        WriteBuffer(14) = &H23
        WriteBuffer(15) = &H0
        WriteBuffer(16) = &H0
        WriteBuffer(17) = &H0
        WriteBuffer(18) = &H0
        WriteBuffer(19) = &H7
        WriteBuffer(20) = &H0
        WriteBuffer(21) = &H0
        WriteBuffer(22) = &H0
        WriteBuffer(23) = &H0
        WriteBuffer(24) = &H0
        WriteBuffer(25) = &H7
        WriteBuffer(26) = &H0
        WriteBuffer(27) = &H0
        WriteBuffer(28) = &H0
        WriteBuffer(29) = &H0
        WriteBuffer(30) = &H0
        WriteBuffer(31) = &HB
        WriteBuffer(32) = &H11
        WriteBuffer(33) = &H0
        WriteBuffer(34) = &HFF
        WriteBuffer(35) = &H0
        WriteBuffer(36) = &H0
        WriteBuffer(37) = &HD
        WriteBuffer(38) = &H87
        WriteBuffer(39) = &H0
        WriteBuffer(40) = &H0
        WriteBuffer(41) = &H0
        WriteBuffer(42) = &H2
        WriteBuffer(43) = &H9
        WriteBuffer(44) = &H3
        WriteBuffer(45) = &H0
        WriteBuffer(46) = &H0
        WriteBuffer(47) = &H0
        WriteBuffer(48) = &H0
        WriteBuffer(49) = &HB
        WriteBuffer(50) = &H11
        WriteBuffer(51) = &H0
        WriteBuffer(52) = &HFF
        WriteBuffer(53) = &H0
        WriteBuffer(54) = &H0
        WriteBuffer(55) = &HD
        WriteBuffer(56) = &H61
        WriteBuffer(57) = &H0
        WriteBuffer(58) = &H0
        WriteBuffer(59) = &H0
        WriteBuffer(60) = &H2
        WriteBuffer(61) = &H9
        WriteBuffer(62) = &H3
        WriteBuffer(63) = &H0
        WriteBuffer(64) = &H0
        WriteBuffer(65) = &H0
        WriteBuffer(66) = &H0
        WriteBuffer(67) = &HB
        WriteBuffer(68) = &H11
        WriteBuffer(69) = &H0
        WriteBuffer(70) = &HFF
        WriteBuffer(71) = &H0
        WriteBuffer(72) = &H0
        WriteBuffer(73) = &HD
        WriteBuffer(74) = &H63
        WriteBuffer(75) = &H0
        WriteBuffer(76) = &H0
        WriteBuffer(77) = &H0
        WriteBuffer(78) = &H2
        WriteBuffer(79) = &H9
        WriteBuffer(80) = &H3
        WriteBuffer(81) = &H0
        WriteBuffer(82) = &H0
        WriteBuffer(83) = &H0
        WriteBuffer(84) = &H0
        WriteBuffer(85) = &HB
        WriteBuffer(86) = &H10
        WriteBuffer(87) = &H0
        WriteBuffer(88) = &HFF
        WriteBuffer(89) = &H0
        WriteBuffer(90) = &H2
        WriteBuffer(91) = &H9
        WriteBuffer(92) = &H1
        WriteBuffer(93) = &H0
        WriteBuffer(94) = &H0
        WriteBuffer(95) = &H0
        WriteBuffer(96) = &H1
        WriteBuffer(97) = &HC
        WriteBuffer(98) = &H1
        WriteBuffer(99) = &H0
        WriteBuffer(100) = &H0
        WriteBuffer(101) = &H0
        WriteBuffer(102) = &H0
        WriteBuffer(103) = &HB
        WriteBuffer(104) = &H10
        WriteBuffer(105) = &H0
        WriteBuffer(106) = &HFF
        WriteBuffer(107) = &H0
        WriteBuffer(108) = &H0
        WriteBuffer(109) = &HD
        WriteBuffer(110) = &HF
        WriteBuffer(111) = &H1
        WriteBuffer(112) = &H0
        WriteBuffer(113) = &H1
        WriteBuffer(114) = &H2
        WriteBuffer(115) = &H9
        WriteBuffer(116) = &H3
        WriteBuffer(117) = &H0
        WriteBuffer(118) = &H0
        WriteBuffer(119) = &H0
        WriteBuffer(120) = &H0
        WriteBuffer(121) = &HB
        WriteBuffer(122) = &H16
        WriteBuffer(123) = &H0
        WriteBuffer(124) = &HFF
        WriteBuffer(125) = &H0
        WriteBuffer(126) = &H0
        WriteBuffer(127) = &HD
        WriteBuffer(128) = &HAB
        WriteBuffer(129) = &H4
        WriteBuffer(130) = &H1
        WriteBuffer(131) = &H0
        WriteBuffer(132) = &H2
        WriteBuffer(133) = &H9
        WriteBuffer(134) = &H3
        WriteBuffer(135) = &H0
        WriteBuffer(136) = &H0
        WriteBuffer(137) = &H0
        WriteBuffer(138) = &H0
        WriteBuffer(139) = &HB
        WriteBuffer(140) = &H1E
        WriteBuffer(141) = &H0
        WriteBuffer(142) = &HFF
        WriteBuffer(143) = &H0
        WriteBuffer(144) = &H0
        WriteBuffer(145) = &HD
        WriteBuffer(146) = &HA0
        WriteBuffer(147) = &H4
        WriteBuffer(148) = &H1
        WriteBuffer(149) = &H0
        WriteBuffer(150) = &H2
        WriteBuffer(151) = &H9
        WriteBuffer(152) = &H3
        WriteBuffer(153) = &H0
        WriteBuffer(154) = &H0
        WriteBuffer(155) = &H0
        WriteBuffer(156) = &H0
        WriteBuffer(157) = &HB
        WriteBuffer(158) = &H1E
        WriteBuffer(159) = &H0
        WriteBuffer(160) = &HFF
        WriteBuffer(161) = &H0
        WriteBuffer(162) = &H2
        WriteBuffer(163) = &H9
        WriteBuffer(164) = &H1
        WriteBuffer(165) = &H0
        WriteBuffer(166) = &H0
        WriteBuffer(167) = &H0
        WriteBuffer(168) = &H2
        WriteBuffer(169) = &HC
        WriteBuffer(170) = &H1
        WriteBuffer(171) = &H0
        WriteBuffer(172) = &H0
        WriteBuffer(173) = &H0
        WriteBuffer(174) = &H0
        WriteBuffer(175) = &HB
        WriteBuffer(176) = &H11
        WriteBuffer(177) = &H0
        WriteBuffer(178) = &HFF
        WriteBuffer(179) = &H0
        WriteBuffer(180) = &H0
        WriteBuffer(181) = &HD
        WriteBuffer(182) = &H87
        WriteBuffer(183) = &H0
        WriteBuffer(184) = &H0
        WriteBuffer(185) = &H0
        WriteBuffer(186) = &H2
        WriteBuffer(187) = &H9
        WriteBuffer(188) = &H3
        WriteBuffer(189) = &H0
        WriteBuffer(190) = &H0
        WriteBuffer(191) = &H0
        WriteBuffer(192) = &H0
        WriteBuffer(193) = &HB
        WriteBuffer(194) = &H11
        WriteBuffer(195) = &H0
        WriteBuffer(196) = &HFF
        WriteBuffer(197) = &H0
        WriteBuffer(198) = &H0
        WriteBuffer(199) = &HD
        WriteBuffer(200) = &H61
        WriteBuffer(201) = &H0
        WriteBuffer(202) = &H0
        WriteBuffer(203) = &H0
        WriteBuffer(204) = &H2
        WriteBuffer(205) = &H9
        WriteBuffer(206) = &H3
        WriteBuffer(207) = &H0
        WriteBuffer(208) = &H0
        WriteBuffer(209) = &H0
        WriteBuffer(210) = &H0
        WriteBuffer(211) = &HB
        WriteBuffer(212) = &H11
        WriteBuffer(213) = &H0
        WriteBuffer(214) = &HFF
        WriteBuffer(215) = &H0
        WriteBuffer(216) = &H0
        WriteBuffer(217) = &HD
        WriteBuffer(218) = &H63
        WriteBuffer(219) = &H0
        WriteBuffer(220) = &H0
        WriteBuffer(221) = &H0
        WriteBuffer(222) = &H2
        WriteBuffer(223) = &H9
        WriteBuffer(224) = &H3
        WriteBuffer(225) = &H0
        WriteBuffer(226) = &H0
        WriteBuffer(227) = &H0
        WriteBuffer(228) = &H0
        WriteBuffer(229) = &HB
        WriteBuffer(230) = &H10
        WriteBuffer(231) = &H0
        WriteBuffer(232) = &HFF
        WriteBuffer(233) = &H0
        WriteBuffer(234) = &H2
        WriteBuffer(235) = &H9
        WriteBuffer(236) = &H1
        WriteBuffer(237) = &H0
        WriteBuffer(238) = &H0
        WriteBuffer(239) = &H0
        WriteBuffer(240) = &H1
        WriteBuffer(241) = &HC
        WriteBuffer(242) = &H1
        WriteBuffer(243) = &H0
        WriteBuffer(244) = &H0
        WriteBuffer(245) = &H0
        WriteBuffer(246) = &H0
        WriteBuffer(247) = &HB
        WriteBuffer(248) = &H10
        WriteBuffer(249) = &H0
        WriteBuffer(250) = &HFF
        WriteBuffer(251) = &H0
        WriteBuffer(252) = &H0
        WriteBuffer(253) = &HD
        WriteBuffer(254) = &HF
        WriteBuffer(255) = &H1
        WriteBuffer(256) = &H0
        WriteBuffer(257) = &H1
        WriteBuffer(258) = &H2
        WriteBuffer(259) = &H9
        WriteBuffer(260) = &H3
        WriteBuffer(261) = &H0
        WriteBuffer(262) = &H0
        WriteBuffer(263) = &H0
        ' The buffer's length is carried by the array itself. The two trailing zeros are passed
        ' unchanged, exactly as in every other write in this class.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, WriteBuffer, 0, 0)
    End Sub

    ''' <summary>
    ''' Sends the first fixed sequence, reads a 150-byte reply with request &amp;HB2, then sends a
    ''' second fixed sequence, and returns one byte of the reply. The order matters for the result.
    ''' The reply is captured between the two writes, so the returned byte reflects the state after
    ''' WriteBuffer and before WriteBuffer2.
    ''' </summary>
    Private Function ReadDeviceStatus() As Byte
        ' Bound 149 gives 150 bytes. The status byte is taken from index 131, so the read must
        ' fill at least 132 bytes for the return to carry device data rather than a zero left from
        ' allocation.
        Dim ReadBuffer(149) As Byte
        ' Bound 179 gives 180 bytes. The same 180-byte sequence is rebuilt byte for byte at the
        ' start of Load_Algorithm.
        Dim WriteBuffer(179) As Byte
        WriteBuffer(0) = &H0
        WriteBuffer(1) = &HB
        WriteBuffer(2) = &H16
        WriteBuffer(3) = &H0
        WriteBuffer(4) = &HFF
        WriteBuffer(5) = &H0
        WriteBuffer(6) = &H0
        WriteBuffer(7) = &HD
        WriteBuffer(8) = &H90
        WriteBuffer(9) = &H0
        WriteBuffer(10) = &H0
        WriteBuffer(11) = &H0
        WriteBuffer(12) = &H2
        WriteBuffer(13) = &H9
        WriteBuffer(14) = &H3
        WriteBuffer(15) = &H0
        WriteBuffer(16) = &H0
        WriteBuffer(17) = &H0
        WriteBuffer(18) = &H0
        WriteBuffer(19) = &HB
        WriteBuffer(20) = &H17
        WriteBuffer(21) = &H0
        WriteBuffer(22) = &HFF
        WriteBuffer(23) = &H0
        WriteBuffer(24) = &H0
        WriteBuffer(25) = &HD
        WriteBuffer(26) = &H0
        WriteBuffer(27) = &H0
        WriteBuffer(28) = &H0
        WriteBuffer(29) = &H0
        WriteBuffer(30) = &H2
        WriteBuffer(31) = &H9
        WriteBuffer(32) = &H3
        WriteBuffer(33) = &H0
        WriteBuffer(34) = &H0
        WriteBuffer(35) = &H0
        WriteBuffer(36) = &H0
        WriteBuffer(37) = &HB
        WriteBuffer(38) = &H18
        WriteBuffer(39) = &H0
        WriteBuffer(40) = &HFF
        WriteBuffer(41) = &H0
        WriteBuffer(42) = &H0
        WriteBuffer(43) = &HD
        WriteBuffer(44) = &H0
        WriteBuffer(45) = &H0
        WriteBuffer(46) = &H0
        WriteBuffer(47) = &H0
        WriteBuffer(48) = &H2
        WriteBuffer(49) = &H9
        WriteBuffer(50) = &H3
        WriteBuffer(51) = &H0
        WriteBuffer(52) = &H0
        WriteBuffer(53) = &H0
        WriteBuffer(54) = &H0
        WriteBuffer(55) = &HB
        WriteBuffer(56) = &H19
        WriteBuffer(57) = &H0
        WriteBuffer(58) = &HFF
        WriteBuffer(59) = &H0
        WriteBuffer(60) = &H0
        WriteBuffer(61) = &HD
        WriteBuffer(62) = &H0
        WriteBuffer(63) = &H0
        WriteBuffer(64) = &H0
        WriteBuffer(65) = &H0
        WriteBuffer(66) = &H2
        WriteBuffer(67) = &H9
        WriteBuffer(68) = &H3
        WriteBuffer(69) = &H0
        WriteBuffer(70) = &H0
        WriteBuffer(71) = &H0
        WriteBuffer(72) = &H0
        WriteBuffer(73) = &HB
        WriteBuffer(74) = &H1E
        WriteBuffer(75) = &H0
        WriteBuffer(76) = &HFF
        WriteBuffer(77) = &H0
        WriteBuffer(78) = &H0
        WriteBuffer(79) = &HD
        WriteBuffer(80) = &H8C
        WriteBuffer(81) = &H0
        WriteBuffer(82) = &H0
        WriteBuffer(83) = &H0
        WriteBuffer(84) = &H2
        WriteBuffer(85) = &H9
        WriteBuffer(86) = &H3
        WriteBuffer(87) = &H0
        WriteBuffer(88) = &H0
        WriteBuffer(89) = &H0
        WriteBuffer(90) = &H0
        WriteBuffer(91) = &HB
        WriteBuffer(92) = &H1E
        WriteBuffer(93) = &H0
        WriteBuffer(94) = &HFF
        WriteBuffer(95) = &H0
        WriteBuffer(96) = &H2
        WriteBuffer(97) = &H9
        WriteBuffer(98) = &H1
        WriteBuffer(99) = &H0
        WriteBuffer(100) = &H0
        WriteBuffer(101) = &H0
        WriteBuffer(102) = &H1
        WriteBuffer(103) = &HC
        WriteBuffer(104) = &H1
        WriteBuffer(105) = &H0
        WriteBuffer(106) = &H0
        WriteBuffer(107) = &H0
        WriteBuffer(108) = &H0
        WriteBuffer(109) = &HB
        WriteBuffer(110) = &H1A
        WriteBuffer(111) = &H0
        WriteBuffer(112) = &HFF
        WriteBuffer(113) = &H0
        WriteBuffer(114) = &H2
        WriteBuffer(115) = &H9
        WriteBuffer(116) = &H1
        WriteBuffer(117) = &H0
        WriteBuffer(118) = &H0
        WriteBuffer(119) = &H0
        WriteBuffer(120) = &H1
        WriteBuffer(121) = &HC
        WriteBuffer(122) = &H1
        WriteBuffer(123) = &H0
        WriteBuffer(124) = &H0
        WriteBuffer(125) = &H0
        WriteBuffer(126) = &H0
        WriteBuffer(127) = &HB
        WriteBuffer(128) = &H1B
        WriteBuffer(129) = &H0
        WriteBuffer(130) = &HFF
        WriteBuffer(131) = &H0
        WriteBuffer(132) = &H2
        WriteBuffer(133) = &H9
        WriteBuffer(134) = &H1
        WriteBuffer(135) = &H0
        WriteBuffer(136) = &H0
        WriteBuffer(137) = &H0
        WriteBuffer(138) = &H1
        WriteBuffer(139) = &HC
        WriteBuffer(140) = &H1
        WriteBuffer(141) = &H0
        WriteBuffer(142) = &H0
        WriteBuffer(143) = &H0
        WriteBuffer(144) = &H0
        WriteBuffer(145) = &HB
        WriteBuffer(146) = &H1C
        WriteBuffer(147) = &H0
        WriteBuffer(148) = &HFF
        WriteBuffer(149) = &H0
        WriteBuffer(150) = &H2
        WriteBuffer(151) = &H9
        WriteBuffer(152) = &H1
        WriteBuffer(153) = &H0
        WriteBuffer(154) = &H0
        WriteBuffer(155) = &H0
        WriteBuffer(156) = &H1
        WriteBuffer(157) = &HC
        WriteBuffer(158) = &H1
        WriteBuffer(159) = &H0
        WriteBuffer(160) = &H0
        WriteBuffer(161) = &H0
        WriteBuffer(162) = &H0
        WriteBuffer(163) = &HB
        WriteBuffer(164) = &H1D
        WriteBuffer(165) = &H0
        WriteBuffer(166) = &HFF
        WriteBuffer(167) = &H0
        WriteBuffer(168) = &H2
        WriteBuffer(169) = &H9
        WriteBuffer(170) = &H1
        WriteBuffer(171) = &H0
        WriteBuffer(172) = &H0
        WriteBuffer(173) = &H0
        WriteBuffer(174) = &H1
        WriteBuffer(175) = &HC
        WriteBuffer(176) = &H1
        WriteBuffer(177) = &H0
        WriteBuffer(178) = &H0
        WriteBuffer(179) = &H0

        ' Bound 246 gives 247 bytes. This second sequence is sent only after the reply has been
        ' read, so editing it cannot change the value this function returns.
        Dim WriteBuffer2(246) As Byte
        WriteBuffer2(0) = &H0
        WriteBuffer2(1) = &HB
        WriteBuffer2(2) = &H16
        WriteBuffer2(3) = &H0
        WriteBuffer2(4) = &HFF
        WriteBuffer2(5) = &H0
        WriteBuffer2(6) = &H0
        WriteBuffer2(7) = &HD
        WriteBuffer2(8) = &H90
        WriteBuffer2(9) = &H1
        WriteBuffer2(10) = &H0
        WriteBuffer2(11) = &H1
        WriteBuffer2(12) = &H2
        WriteBuffer2(13) = &H9
        WriteBuffer2(14) = &H3
        WriteBuffer2(15) = &H0
        WriteBuffer2(16) = &H0
        WriteBuffer2(17) = &H0
        WriteBuffer2(18) = &H0
        WriteBuffer2(19) = &HB
        WriteBuffer2(20) = &H17
        WriteBuffer2(21) = &H0
        WriteBuffer2(22) = &HFF
        WriteBuffer2(23) = &H0
        WriteBuffer2(24) = &H0
        WriteBuffer2(25) = &HD
        WriteBuffer2(26) = &H0
        WriteBuffer2(27) = &H1
        WriteBuffer2(28) = &H0
        WriteBuffer2(29) = &H1
        WriteBuffer2(30) = &H2
        WriteBuffer2(31) = &H9
        WriteBuffer2(32) = &H3
        WriteBuffer2(33) = &H0
        WriteBuffer2(34) = &H0
        WriteBuffer2(35) = &H0
        WriteBuffer2(36) = &H0
        WriteBuffer2(37) = &HB
        WriteBuffer2(38) = &H18
        WriteBuffer2(39) = &H0
        WriteBuffer2(40) = &HFF
        WriteBuffer2(41) = &H0
        WriteBuffer2(42) = &H0
        WriteBuffer2(43) = &HD
        WriteBuffer2(44) = &H0
        WriteBuffer2(45) = &H1
        WriteBuffer2(46) = &H0
        WriteBuffer2(47) = &H1
        WriteBuffer2(48) = &H2
        WriteBuffer2(49) = &H9
        WriteBuffer2(50) = &H3
        WriteBuffer2(51) = &H0
        WriteBuffer2(52) = &H0
        WriteBuffer2(53) = &H0
        WriteBuffer2(54) = &H0
        WriteBuffer2(55) = &HB
        WriteBuffer2(56) = &H19
        WriteBuffer2(57) = &H0
        WriteBuffer2(58) = &HFF
        WriteBuffer2(59) = &H0
        WriteBuffer2(60) = &H0
        WriteBuffer2(61) = &HD
        WriteBuffer2(62) = &H0
        WriteBuffer2(63) = &H1
        WriteBuffer2(64) = &H0
        WriteBuffer2(65) = &H1
        WriteBuffer2(66) = &H2
        WriteBuffer2(67) = &H9
        WriteBuffer2(68) = &H3
        WriteBuffer2(69) = &H0
        WriteBuffer2(70) = &H0
        WriteBuffer2(71) = &H0
        WriteBuffer2(72) = &H0
        WriteBuffer2(73) = &HB
        WriteBuffer2(74) = &H1E
        WriteBuffer2(75) = &H0
        WriteBuffer2(76) = &HFF
        WriteBuffer2(77) = &H0
        WriteBuffer2(78) = &H0
        WriteBuffer2(79) = &HD
        WriteBuffer2(80) = &H8C
        WriteBuffer2(81) = &H1
        WriteBuffer2(82) = &H0
        WriteBuffer2(83) = &H1
        WriteBuffer2(84) = &H2
        WriteBuffer2(85) = &H9
        WriteBuffer2(86) = &H3
        WriteBuffer2(87) = &H0
        WriteBuffer2(88) = &H0
        WriteBuffer2(89) = &H0
        WriteBuffer2(90) = &H0
        WriteBuffer2(91) = &HB
        WriteBuffer2(92) = &H1E
        WriteBuffer2(93) = &H0
        WriteBuffer2(94) = &HFF
        WriteBuffer2(95) = &H0
        WriteBuffer2(96) = &H2
        WriteBuffer2(97) = &H9
        WriteBuffer2(98) = &H1
        WriteBuffer2(99) = &H0
        WriteBuffer2(100) = &H0
        WriteBuffer2(101) = &H0
        WriteBuffer2(102) = &H1
        WriteBuffer2(103) = &HC
        WriteBuffer2(104) = &H1
        WriteBuffer2(105) = &H0
        WriteBuffer2(106) = &H0
        WriteBuffer2(107) = &H0
        WriteBuffer2(108) = &H0
        WriteBuffer2(109) = &HB
        WriteBuffer2(110) = &H1A
        WriteBuffer2(111) = &H0
        WriteBuffer2(112) = &HFF
        WriteBuffer2(113) = &H0
        WriteBuffer2(114) = &H2
        WriteBuffer2(115) = &H9
        WriteBuffer2(116) = &H1
        WriteBuffer2(117) = &H0
        WriteBuffer2(118) = &H0
        WriteBuffer2(119) = &H0
        WriteBuffer2(120) = &H1
        WriteBuffer2(121) = &HC
        WriteBuffer2(122) = &H1
        WriteBuffer2(123) = &H0
        WriteBuffer2(124) = &H0
        WriteBuffer2(125) = &H0
        WriteBuffer2(126) = &H0
        WriteBuffer2(127) = &HB
        WriteBuffer2(128) = &H1B
        WriteBuffer2(129) = &H0
        WriteBuffer2(130) = &HFF
        WriteBuffer2(131) = &H0
        WriteBuffer2(132) = &H2
        WriteBuffer2(133) = &H9
        WriteBuffer2(134) = &H1
        WriteBuffer2(135) = &H0
        WriteBuffer2(136) = &H0
        WriteBuffer2(137) = &H0
        WriteBuffer2(138) = &H1
        WriteBuffer2(139) = &HC
        WriteBuffer2(140) = &H1
        WriteBuffer2(141) = &H0
        WriteBuffer2(142) = &H0
        WriteBuffer2(143) = &H0
        WriteBuffer2(144) = &H0
        WriteBuffer2(145) = &HB
        WriteBuffer2(146) = &H1C
        WriteBuffer2(147) = &H0
        WriteBuffer2(148) = &HFF
        WriteBuffer2(149) = &H0
        WriteBuffer2(150) = &H2
        WriteBuffer2(151) = &H9
        WriteBuffer2(152) = &H1
        WriteBuffer2(153) = &H0
        WriteBuffer2(154) = &H0
        WriteBuffer2(155) = &H0
        WriteBuffer2(156) = &H1
        WriteBuffer2(157) = &HC
        WriteBuffer2(158) = &H1
        WriteBuffer2(159) = &H0
        WriteBuffer2(160) = &H0
        WriteBuffer2(161) = &H0
        WriteBuffer2(162) = &H0
        WriteBuffer2(163) = &HB
        WriteBuffer2(164) = &H1D
        WriteBuffer2(165) = &H0
        WriteBuffer2(166) = &HFF
        WriteBuffer2(167) = &H0
        WriteBuffer2(168) = &H2
        WriteBuffer2(169) = &H9
        WriteBuffer2(170) = &H1
        WriteBuffer2(171) = &H0
        WriteBuffer2(172) = &H0
        WriteBuffer2(173) = &H0
        WriteBuffer2(174) = &H1
        WriteBuffer2(175) = &HC
        WriteBuffer2(176) = &H1
        WriteBuffer2(177) = &H0
        WriteBuffer2(178) = &H0
        WriteBuffer2(179) = &H0
        WriteBuffer2(180) = &H0
        WriteBuffer2(181) = &HB
        WriteBuffer2(182) = &HE0
        WriteBuffer2(183) = &H7
        WriteBuffer2(184) = &H1
        WriteBuffer2(185) = &H0
        WriteBuffer2(186) = &H0
        WriteBuffer2(187) = &HD
        WriteBuffer2(188) = &H6
        WriteBuffer2(189) = &H6
        WriteBuffer2(190) = &H5
        WriteBuffer2(191) = &H1
        WriteBuffer2(192) = &H2
        WriteBuffer2(193) = &H9
        WriteBuffer2(194) = &H4B
        WriteBuffer2(195) = &H0
        WriteBuffer2(196) = &H0
        WriteBuffer2(197) = &H0
        WriteBuffer2(198) = &H2
        WriteBuffer2(199) = &HD
        WriteBuffer2(200) = &H2
        WriteBuffer2(201) = &H20
        WriteBuffer2(202) = &HC7
        WriteBuffer2(203) = &H4
        WriteBuffer2(204) = &H2
        WriteBuffer2(205) = &HD
        WriteBuffer2(206) = &H0
        WriteBuffer2(207) = &H1
        WriteBuffer2(208) = &HFF
        WriteBuffer2(209) = &H0
        WriteBuffer2(210) = &H0
        WriteBuffer2(211) = &HB
        WriteBuffer2(212) = &HF2
        WriteBuffer2(213) = &H7
        WriteBuffer2(214) = &H1
        WriteBuffer2(215) = &H0
        WriteBuffer2(216) = &H0
        WriteBuffer2(217) = &HD
        WriteBuffer2(218) = &HD1
        WriteBuffer2(219) = &H0
        WriteBuffer2(220) = &H25
        WriteBuffer2(221) = &H93
        WriteBuffer2(222) = &H2
        WriteBuffer2(223) = &H9
        WriteBuffer2(224) = &H3
        WriteBuffer2(225) = &H0
        WriteBuffer2(226) = &H0
        WriteBuffer2(227) = &H0
        WriteBuffer2(228) = &H0
        WriteBuffer2(229) = &HB
        WriteBuffer2(230) = &HF3
        WriteBuffer2(231) = &H7
        WriteBuffer2(232) = &H1
        WriteBuffer2(233) = &H0
        WriteBuffer2(234) = &H0
        WriteBuffer2(235) = &HD
        WriteBuffer2(236) = &H0
        WriteBuffer2(237) = &H0
        WriteBuffer2(238) = &H25
        WriteBuffer2(239) = &H93
        WriteBuffer2(240) = &H2
        WriteBuffer2(241) = &H9
        WriteBuffer2(242) = &H3
        WriteBuffer2(243) = &H0
        WriteBuffer2(244) = &H0
        WriteBuffer2(245) = &H0
        WriteBuffer2(246) = &H0
        ' The first write must come before the read. The read that follows takes whatever the
        ' device offers after this sequence.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, WriteBuffer, 0, 0)
        ' The &HB2 read fills ReadBuffer in place. Its two trailing zeros match those of the
        ' writes.
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, ReadBuffer, 0, 0)
        ' The second write runs unconditionally, whatever the reply contained. The function never
        ' inspects the reply except for the one byte it returns.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, WriteBuffer2, 0, 0)
        ' Only index 131 of the 150-byte reply is kept. The rest of ReadBuffer is dropped when the
        ' function returns.
        Return ReadBuffer(131)
    End Function

    ''' <summary>
    ''' Sends a fixed 180-byte sequence, then performs 512 &amp;HB6 reads while driving the progress
    ''' bar and status label. The data read into ReadBuffer is never examined or returned. The
    ''' effect of this sub is the device traffic, the UI progress and the two console lines.
    ''' </summary>
    Private Sub Load_Algorithm()
        ' Bound 255 gives 256 bytes, one block per read. The buffer is overwritten on each of the
        ' 512 passes.
        Dim ReadBuffer(255) As Byte
        ' Same 180-byte layout as the first sequence in ReadDeviceStatus. The two builds are
        ' independent, so a change to one does not carry over to the other.
        Dim WriteBuffer(179) As Byte
        WriteBuffer(0) = &H0
        WriteBuffer(1) = &HB
        WriteBuffer(2) = &H16
        WriteBuffer(3) = &H0
        WriteBuffer(4) = &HFF
        WriteBuffer(5) = &H0
        WriteBuffer(6) = &H0
        WriteBuffer(7) = &HD
        WriteBuffer(8) = &H3
        WriteBuffer(9) = &H0
        WriteBuffer(10) = &H0
        WriteBuffer(11) = &H0
        WriteBuffer(12) = &H2
        WriteBuffer(13) = &H9
        WriteBuffer(14) = &H3
        WriteBuffer(15) = &H0
        WriteBuffer(16) = &H0
        WriteBuffer(17) = &H0
        WriteBuffer(18) = &H0
        WriteBuffer(19) = &HB
        WriteBuffer(20) = &H17
        WriteBuffer(21) = &H0
        WriteBuffer(22) = &HFF
        WriteBuffer(23) = &H0
        WriteBuffer(24) = &H0
        WriteBuffer(25) = &HD
        WriteBuffer(26) = &H0
        WriteBuffer(27) = &H0
        WriteBuffer(28) = &H0
        WriteBuffer(29) = &H0
        WriteBuffer(30) = &H2
        WriteBuffer(31) = &H9
        WriteBuffer(32) = &H3
        WriteBuffer(33) = &H0
        WriteBuffer(34) = &H0
        WriteBuffer(35) = &H0
        WriteBuffer(36) = &H0
        WriteBuffer(37) = &HB
        WriteBuffer(38) = &H18
        WriteBuffer(39) = &H0
        WriteBuffer(40) = &HFF
        WriteBuffer(41) = &H0
        WriteBuffer(42) = &H0
        WriteBuffer(43) = &HD
        WriteBuffer(44) = &H0
        WriteBuffer(45) = &H0
        WriteBuffer(46) = &H0
        WriteBuffer(47) = &H0
        WriteBuffer(48) = &H2
        WriteBuffer(49) = &H9
        WriteBuffer(50) = &H3
        WriteBuffer(51) = &H0
        WriteBuffer(52) = &H0
        WriteBuffer(53) = &H0
        WriteBuffer(54) = &H0
        WriteBuffer(55) = &HB
        WriteBuffer(56) = &H19
        WriteBuffer(57) = &H0
        WriteBuffer(58) = &HFF
        WriteBuffer(59) = &H0
        WriteBuffer(60) = &H0
        WriteBuffer(61) = &HD
        WriteBuffer(62) = &H0
        WriteBuffer(63) = &H0
        WriteBuffer(64) = &H0
        WriteBuffer(65) = &H0
        WriteBuffer(66) = &H2
        WriteBuffer(67) = &H9
        WriteBuffer(68) = &H3
        WriteBuffer(69) = &H0
        WriteBuffer(70) = &H0
        WriteBuffer(71) = &H0
        WriteBuffer(72) = &H0
        WriteBuffer(73) = &HB
        WriteBuffer(74) = &H1E
        WriteBuffer(75) = &H0
        WriteBuffer(76) = &HFF
        WriteBuffer(77) = &H0
        WriteBuffer(78) = &H0
        WriteBuffer(79) = &HD
        WriteBuffer(80) = &H8C
        WriteBuffer(81) = &H0
        WriteBuffer(82) = &H0
        WriteBuffer(83) = &H0
        WriteBuffer(84) = &H2
        WriteBuffer(85) = &H9
        WriteBuffer(86) = &H3
        WriteBuffer(87) = &H0
        WriteBuffer(88) = &H0
        WriteBuffer(89) = &H0
        WriteBuffer(90) = &H0
        WriteBuffer(91) = &HB
        WriteBuffer(92) = &H1E
        WriteBuffer(93) = &H0
        WriteBuffer(94) = &HFF
        WriteBuffer(95) = &H0
        WriteBuffer(96) = &H2
        WriteBuffer(97) = &H9
        WriteBuffer(98) = &H1
        WriteBuffer(99) = &H0
        WriteBuffer(100) = &H0
        WriteBuffer(101) = &H0
        WriteBuffer(102) = &H1
        WriteBuffer(103) = &HC
        WriteBuffer(104) = &H1
        WriteBuffer(105) = &H0
        WriteBuffer(106) = &H0
        WriteBuffer(107) = &H0
        WriteBuffer(108) = &H0
        WriteBuffer(109) = &HB
        WriteBuffer(110) = &H1A
        WriteBuffer(111) = &H0
        WriteBuffer(112) = &HFF
        WriteBuffer(113) = &H0
        WriteBuffer(114) = &H2
        WriteBuffer(115) = &H9
        WriteBuffer(116) = &H1
        WriteBuffer(117) = &H0
        WriteBuffer(118) = &H0
        WriteBuffer(119) = &H0
        WriteBuffer(120) = &H1
        WriteBuffer(121) = &HC
        WriteBuffer(122) = &H1
        WriteBuffer(123) = &H0
        WriteBuffer(124) = &H0
        WriteBuffer(125) = &H0
        WriteBuffer(126) = &H0
        WriteBuffer(127) = &HB
        WriteBuffer(128) = &H1B
        WriteBuffer(129) = &H0
        WriteBuffer(130) = &HFF
        WriteBuffer(131) = &H0
        WriteBuffer(132) = &H2
        WriteBuffer(133) = &H9
        WriteBuffer(134) = &H1
        WriteBuffer(135) = &H0
        WriteBuffer(136) = &H0
        WriteBuffer(137) = &H0
        WriteBuffer(138) = &H1
        WriteBuffer(139) = &HC
        WriteBuffer(140) = &H1
        WriteBuffer(141) = &H0
        WriteBuffer(142) = &H0
        WriteBuffer(143) = &H0
        WriteBuffer(144) = &H0
        WriteBuffer(145) = &HB
        WriteBuffer(146) = &H1C
        WriteBuffer(147) = &H0
        WriteBuffer(148) = &HFF
        WriteBuffer(149) = &H0
        WriteBuffer(150) = &H2
        WriteBuffer(151) = &H9
        WriteBuffer(152) = &H1
        WriteBuffer(153) = &H0
        WriteBuffer(154) = &H0
        WriteBuffer(155) = &H0
        WriteBuffer(156) = &H1
        WriteBuffer(157) = &HC
        WriteBuffer(158) = &H1
        WriteBuffer(159) = &H0
        WriteBuffer(160) = &H0
        WriteBuffer(161) = &H0
        WriteBuffer(162) = &H0
        WriteBuffer(163) = &HB
        WriteBuffer(164) = &H1D
        WriteBuffer(165) = &H0
        WriteBuffer(166) = &HFF
        WriteBuffer(167) = &H0
        WriteBuffer(168) = &H2
        WriteBuffer(169) = &H9
        WriteBuffer(170) = &H1
        WriteBuffer(171) = &H0
        WriteBuffer(172) = &H0
        WriteBuffer(173) = &H0
        WriteBuffer(174) = &H1
        WriteBuffer(175) = &HC
        WriteBuffer(176) = &H1
        WriteBuffer(177) = &H0
        WriteBuffer(178) = &H0
        WriteBuffer(179) = &H0
        ' Maximum is set to the block count. The loop assigns the raw index i as Value, so the bar
        ' is scaled in blocks, not percent.
        ToolStripProgressBar1.Maximum = 512
        ' ForeColor is set before the loop and not reset afterwards. The bar keeps this colour for
        ' later operations unless another routine changes it.
        ToolStripProgressBar1.ForeColor = Color.Green
        ' Now is appended to the message text, so each console line carries the time the step
        ' started.
        PrintConsole(Messages.LogMessages.nacitamnaalgoritmusu & Now)
        ' The setup write is sent once, before any block read. Every &HB6 read in the loop follows
        ' this single write.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, WriteBuffer, 0, 0)
        ' 512 passes of 256 bytes each cover 131072 bytes in total. The count is fixed here and
        ' does not depend on any argument.
        For i As Integer = 0 To 511
            ' The third argument is the constant 1 on every pass, unlike dataopentofilee and
            ' thisdataiscompare, which pass the loop index there.
            Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB6, ReadBuffer, 1, 0)
            ' Value runs from 0 to 511 while Maximum is 512, so the bar stops one step short of
            ' completely full on the last pass.
            ToolStripProgressBar1.Value = i
            Dim PrecentageStatus As Byte
            ' i / 512 is floating-point division, and the assignment to Byte rounds to a whole
            ' number. For example, i = 100 gives 19.53, shown as 20, and i = 511 gives 99.8, shown
            ' as 100.
            PrecentageStatus = (i / 512) * 100
            ' The Byte is concatenated with "%" as text, so the label shows a whole number such as
            ' "50%".
            Me.ToolStripStatusLabel1.Text = PrecentageStatus & "%"
            ' DoEvents lets the form repaint and process input on each pass. It also means other
            ' event handlers, including ones that start device traffic, can run in the middle of
            ' this loop.
            Application.DoEvents()
        Next
        ' Logged after the loop ends, whatever the reads returned, since no read result is
        ' checked.
        PrintConsole(Messages.LogMessages.dokoncenanacitanieditovanie & Now)
    End Sub

    ''' <summary>
    ''' Reads byteCount bytes from the device in 256-byte blocks and returns them as a new array of
    ''' exactly byteCount bytes.
    ''' </summary>
    Private Function dataopentofilee(ByRef byteCount As UInt32) As Byte()
        ' One block of 256 bytes, reused on every pass and copied out before the next read
        ' overwrites it.
        Dim ReadBuffer(255) As Byte
        ' Bound byteCount - 1 gives exactly byteCount elements.
        Dim ReadBuffer2(byteCount - 1) As Byte

        ' UInt32 holds offsets up to the full size of the result array. It is recomputed from the
        ' block index on each pass rather than accumulated.
        Dim offset As UInt32 = 0
        Dim PrecentageStatus As Byte = 0
        ' UInt16 limits the block index to 0 through 65535, so byteCount can be at most 65536
        ' blocks, which is 16777216 bytes.
        Dim ii As UInt16 = 0
        ' Unlike the other two loops, this bar is scaled in percent, 0 to 100, rather than in
        ' blocks.
        ToolStripProgressBar1.Maximum = 100
        ToolStripProgressBar1.ForeColor = Color.Green
        ' Uses the same start message as Load_Algorithm and thisdataiscompare, so the console
        ' alone does not show which of the three operations began.
        PrintConsole(Messages.LogMessages.nacitamnaalgoritmusu & Now)
        ' byteCount / 256 is a Double. With a UInt16 counter, the upper bound is rounded to a whole
        ' number. byteCount is expected to be a whole number of 256-byte blocks. For example, byteCount =
        ' 131072 gives blocks 0 to 511.
        For ii = 0 To (byteCount / 256) - 1
            ' DoEvents runs before the read, so UI events are handled at the start of every block,
            ' including the first.
            Application.DoEvents()
            ' 256 * ii is evaluated as Integer and stored in the UInt32. For example, ii = 3 gives
            ' offset 768, the start of the fourth block.
            offset = 256 * ii
            ' Unlike Load_Algorithm, the block index ii is passed as the third argument. Each read
            ' overwrites all 256 bytes of ReadBuffer before the copy.
            Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB6, ReadBuffer, ii, 0)
            ' Each pass copies exactly 256 bytes. The result array must have room for 256 bytes at
            ' that offset, or Array.Copy throws.
            Array.Copy(ReadBuffer, 0, ReadBuffer2, offset, 256)
            ' Percent of blocks done, measured against the last block index. For example, with byteCount
            ' = 131072 the divisor is 511. Block 255 gives 49.9, rounded to 50, and block 511
            ' gives exactly 100.
            ToolStripProgressBar1.Value = (ii / ((byteCount / 256) - 1)) * 100
            ' Computed with the same expression as the bar value. Both therefore show identical
            ' numbers on every pass, and the label ends at 100%.
            PrecentageStatus = (ii / ((byteCount / 256) - 1)) * 100
            ' Updated after the block has been copied, so the label reports blocks already stored
            ' in the result.
            Me.ToolStripStatusLabel1.Text = PrecentageStatus & "%"
        Next
        ' Logged only when the loop completes. An exception from the read or from Array.Copy ends
        ' the function before this line runs.
        PrintConsole(Messages.LogMessages.dokoncenanacitanieditovanie & Now)
        ' The caller gets the filled array of byteCount bytes. ByRef lets this function change
        ' byteCount, but nothing here assigns to it.
        Return ReadBuffer2
    End Function

    ''' <summary>
    ''' Reads 512 blocks of 256 bytes with &amp;HB6 and compares each byte against dataopen at the
    ''' same position. It stops at the first mismatch, logging where it happened. No As clause is
    ''' given, so the return type is Object, and it returns 0 whether or not a mismatch was found.
    ''' The outcome is visible only in the console.
    ''' </summary>
    Private Function thisdataiscompare(ByRef byteCount As UInt32)
        ' Bound 255 gives one 256-byte block. Each read fills it before the inner comparison loop
        ' runs.
        Dim ReadBuffer(255) As Byte
        ' Sized from byteCount but never read or written afterwards. The comparison uses
        ' ReadBuffer and dataopen only.
        Dim ReadBuffer2(byteCount - 1) As Byte
        Dim offset As UInt32 = 0
        Dim PrecentageStatus As Byte = 0
        ' UInt16 is ample here, because the loop bound is fixed at 511.
        Dim ii As UInt16 = 0
        ' Fixed at 512 blocks, whatever byteCount is. The compare always covers the first 131072 bytes.
        ToolStripProgressBar1.Maximum = 512
        ToolStripProgressBar1.ForeColor = Color.Green
        ' Uses the same start message as the two read routines, so the console shows no
        ' compare-specific text until a mismatch or the finish line.
        PrintConsole(Messages.LogMessages.nacitamnaalgoritmusu & Now)
        ' The block count is hard-coded here, unlike dataopentofilee, which derives it from byteCount.
        For ii = 0 To 512 - 1
            ' Runs once per block before the read. The inner loop also calls DoEvents once per
            ' byte, for 256 more calls per block.
            Application.DoEvents()
            offset = 256 * ii
            ' The block index is passed as the third argument, as in dataopentofilee, so both
            ' routines issue the same sequence of reads for the first 512 blocks.
            Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB6, ReadBuffer, ii, 0)
            ' As in Load_Algorithm, Value tops out at 511 against a Maximum of 512.
            ToolStripProgressBar1.Value = ii
            ' ii / 512 is floating-point division rounded into the Byte. For example, ii = 128
            ' gives 25 and ii = 511 gives 99.8, shown as 100.
            PrecentageStatus = (ii / 512) * 100
            Me.ToolStripStatusLabel1.Text = PrecentageStatus & "%"
            ' j covers every byte of the current block, 0 through 255, so offset + j walks
            ' dataopen contiguously across blocks.
            For j As Integer = 0 To 255
                ' Calling DoEvents per byte keeps the form responsive, at the cost of 131072 extra
                ' message-pump calls on a full compare.
                Application.DoEvents()
                ' dataopen must reach index offset + 255 for every block. If it holds fewer than
                ' 131072 bytes, this throws.
                If (ReadBuffer(j) <> dataopen(offset + j)) Then
                    ' Logs the block, the byte within the block, and the absolute position in hex.
                    ' For example, ii = 2 and j = 5 give 2 * 256 + 5 = 517, printed as 205.
                    PrintConsole("error in " & ii & " on " & j & " -- " & Hex(ii * 256 + j))
                    PrintConsole("file not corret")
                    ' Leaves both loops at once. Only the first differing byte is reported, and
                    ' later differences are not counted.
                    GoTo CompareDone
                End If
            Next
        Next
' Reached both after a mismatch and after all 512 blocks match, so the finish message alone does
' not tell which case occurred.
CompareDone:
        PrintConsole(Messages.LogMessages.dokoncenanacitanieditovanie & Now)
        ' The constant 0 is returned in every case, boxed into Object. A caller cannot use the
        ' return value to tell a match from a mismatch.
        Return 0
    End Function
End Class
