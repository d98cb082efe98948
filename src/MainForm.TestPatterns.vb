' Builds three hard-coded test patterns and sends each one through
' Core.AppGlobals.SpiTransfer.USB_Setup_Write. Each private method fills a new 270-byte array and
' a new 126-byte array one literal at a time. It then sends the 270-byte array first and the
' 126-byte array second, passing 177 as the first argument and 0, 0 as the last two in both calls.
' Only the 270-byte array starts with header bytes. From index 6 onward, both arrays read as
' six-byte groups: 44 in the first and 21 in the second. The methods read and write no fields of
' the form, and each builds its arrays from scratch, so no call depends on another having run.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sends the pattern whose repeated groups carry &amp;H55 in their last four bytes. The first
    ''' array holds header bytes 0–5 and groups zero to forty-three. The second array holds the 21
    ''' groups that follow. WriteCheckerboardAAPattern sets every index of both arrays to the same
    ''' byte as this method, except for the fill value. A layout change made here therefore usually
    ''' belongs there as well.
    ''' </summary>
    Private Sub WriteCheckerboard55Pattern()
        ' New Byte(269) {} yields indices 0 to 269, which is 270 bytes, all starting at zero. The
        ' size follows from the group layout: 6 header bytes plus 44 groups of 6 bytes, 6 + 44 × 6
        ' = 270. Every index up to 269 is assigned below and the whole array is passed to the
        ' write call, so adding or removing a group means changing this bound as well.
        Dim bzero() As Byte = New Byte(269) {}
        ' Bytes 0 through 5 (00 0B 00 08 01 00) are identical in all three methods and appear only
        ' in this first array. No shared array or helper builds them, so any change to them must
        ' be repeated in each method by hand.
        bzero(0) = &H0 'строб
        bzero(1) = &HB
        bzero(2) = &H0
        bzero(3) = &H8
        ' The value at index 4 is a literal. Nothing computes it from bzero.Length (270) or
        ' bzero_last.Length (126), so resizing either array leaves this byte unchanged.
        bzero(4) = &H1 'размер буфера данных
        bzero(5) = &H0
        ' Byte 6 is the only header position that differs between the methods: &H0 in both
        ' checkerboard patterns and &H2 in WriteFixedWordPattern. Read in six-byte steps, it also
        ' opens group zero, which spans indices 6 to 11.
        bzero(6) = &H0 'fpga range
        'zero
        bzero(7) = &HD
        ' Indices 8–11 are the first four fill bytes. Group zero therefore reads 00 0D 55 55 55
        ' 55. It has the same shape as groups two onward, except that its lead byte is the &H0 at
        ' index 6 rather than &H2.
        bzero(8) = &H55
        bzero(9) = &H55
        bzero(10) = &H55
        bzero(11) = &H55
        'one
        bzero(12) = &H2
        ' Group one, at indices 12–17, reads 02 09 EB 07 00 00. It is the only group in either
        ' array of this method without fill bytes. WriteCheckerboardAAPattern puts the identical
        ' six bytes at the same indices, so the two checkerboards do not differ anywhere in this
        ' group.
        bzero(13) = &H9
        bzero(14) = &HEB
        bzero(15) = &H7
        bzero(16) = &H0
        bzero(17) = &H0
        'two
        bzero(18) = &H2
        ' From group two onward, every group is 02 0D followed by four &H55 bytes, up to group
        ' forty-three at indices 264–269. Group k starts at index 6 + 6 × k. For example, group 2
        ' starts at 6 + 12 = 18, the index assigned just above.
        bzero(19) = &HD
        bzero(20) = &H55
        bzero(21) = &H55
        bzero(22) = &H55
        bzero(23) = &H55
        'three
        bzero(24) = &H2
        bzero(25) = &HD
        bzero(26) = &H55
        bzero(27) = &H55
        bzero(28) = &H55
        bzero(29) = &H55
        'four
        bzero(30) = &H2
        bzero(31) = &HD
        bzero(32) = &H55
        bzero(33) = &H55
        bzero(34) = &H55
        bzero(35) = &H55
        'five
        bzero(36) = &H2
        bzero(37) = &HD
        bzero(38) = &H55
        bzero(39) = &H55
        bzero(40) = &H55
        bzero(41) = &H55
        'six
        bzero(42) = &H2
        bzero(43) = &HD
        bzero(44) = &H55
        bzero(45) = &H55
        bzero(46) = &H55
        bzero(47) = &H55
        'seven
        bzero(48) = &H2
        bzero(49) = &HD
        bzero(50) = &H55
        bzero(51) = &H55
        bzero(52) = &H55
        bzero(53) = &H55
        'eight
        bzero(54) = &H2
        bzero(55) = &HD
        bzero(56) = &H55
        bzero(57) = &H55
        bzero(58) = &H55
        bzero(59) = &H55
        'nine
        bzero(60) = &H2
        bzero(61) = &HD
        bzero(62) = &H55
        bzero(63) = &H55
        bzero(64) = &H55
        bzero(65) = &H55
        'ten
        bzero(66) = &H2
        bzero(67) = &HD
        bzero(68) = &H55
        bzero(69) = &H55
        bzero(70) = &H55
        bzero(71) = &H55
        'eleven
        bzero(72) = &H2
        bzero(73) = &HD
        bzero(74) = &H55
        bzero(75) = &H55
        bzero(76) = &H55
        bzero(77) = &H55
        'twelve
        bzero(78) = &H2
        bzero(79) = &HD
        bzero(80) = &H55
        bzero(81) = &H55
        bzero(82) = &H55
        bzero(83) = &H55
        'thirteen
        bzero(84) = &H2
        bzero(85) = &HD
        bzero(86) = &H55
        bzero(87) = &H55
        bzero(88) = &H55
        bzero(89) = &H55
        'fourteen
        bzero(90) = &H2
        bzero(91) = &HD
        bzero(92) = &H55
        bzero(93) = &H55
        bzero(94) = &H55
        bzero(95) = &H55
        'fifteen
        bzero(96) = &H2
        bzero(97) = &HD
        bzero(98) = &H55
        bzero(99) = &H55
        bzero(100) = &H55
        bzero(101) = &H55
        'sixteen
        bzero(102) = &H2
        bzero(103) = &HD
        bzero(104) = &H55
        bzero(105) = &H55
        bzero(106) = &H55
        bzero(107) = &H55
        'seventeen
        bzero(108) = &H2
        bzero(109) = &HD
        bzero(110) = &H55
        bzero(111) = &H55
        bzero(112) = &H55
        bzero(113) = &H55
        'eighteen
        bzero(114) = &H2
        bzero(115) = &HD
        bzero(116) = &H55
        bzero(117) = &H55
        bzero(118) = &H55
        bzero(119) = &H55
        'nineteen
        bzero(120) = &H2
        bzero(121) = &HD
        bzero(122) = &H55
        bzero(123) = &H55
        bzero(124) = &H55
        bzero(125) = &H55
        'twenty
        bzero(126) = &H2
        ' The word labels count groups, not byte offsets. Group twenty starts at 6 + 6 × 20 = 126,
        ' so its lead byte is index 126, index 127 holds &HD, and its fill bytes are 128–131.
        bzero(127) = &HD
        bzero(128) = &H55
        bzero(129) = &H55
        bzero(130) = &H55
        bzero(131) = &H55
        'twenty one
        bzero(132) = &H2
        bzero(133) = &HD
        bzero(134) = &H55
        bzero(135) = &H55
        bzero(136) = &H55
        bzero(137) = &H55
        'twenty two
        bzero(138) = &H2
        bzero(139) = &HD
        bzero(140) = &H55
        bzero(141) = &H55
        bzero(142) = &H55
        bzero(143) = &H55
        'twenty three
        bzero(144) = &H2
        bzero(145) = &HD
        bzero(146) = &H55
        bzero(147) = &H55
        bzero(148) = &H55
        bzero(149) = &H55
        'twenty four
        bzero(150) = &H2
        bzero(151) = &HD
        bzero(152) = &H55
        bzero(153) = &H55
        bzero(154) = &H55
        bzero(155) = &H55
        'twenty five
        bzero(156) = &H2
        bzero(157) = &HD
        bzero(158) = &H55
        bzero(159) = &H55
        bzero(160) = &H55
        bzero(161) = &H55
        'twenty six
        bzero(162) = &H2
        bzero(163) = &HD
        bzero(164) = &H55
        bzero(165) = &H55
        bzero(166) = &H55
        bzero(167) = &H55
        'twenty seven
        bzero(168) = &H2
        bzero(169) = &HD
        bzero(170) = &H55
        bzero(171) = &H55
        bzero(172) = &H55
        bzero(173) = &H55
        'twenty eight
        bzero(174) = &H2
        bzero(175) = &HD
        bzero(176) = &H55
        bzero(177) = &H55
        bzero(178) = &H55
        bzero(179) = &H55
        'twenty nine
        bzero(180) = &H2
        bzero(181) = &HD
        bzero(182) = &H55
        bzero(183) = &H55
        bzero(184) = &H55
        bzero(185) = &H55
        'tirty 
        bzero(186) = &H2
        bzero(187) = &HD
        ' Fill-byte count for this method: group zero contributes 4 and groups 2–43 contribute 42
        ' × 4 = 168, so this array holds 172 copies of &H55. Adding the 84 in bzero_last gives 256
        ' bytes that must all be edited to change the fill value.
        bzero(188) = &H55
        bzero(189) = &H55
        bzero(190) = &H55
        bzero(191) = &H55
        'tirty one
        bzero(192) = &H2
        bzero(193) = &HD
        bzero(194) = &H55
        bzero(195) = &H55
        bzero(196) = &H55
        bzero(197) = &H55
        'tirty two
        bzero(198) = &H2
        bzero(199) = &HD
        bzero(200) = &H55
        bzero(201) = &H55
        bzero(202) = &H55
        bzero(203) = &H55
        'tirty three
        bzero(204) = &H2
        bzero(205) = &HD
        bzero(206) = &H55
        bzero(207) = &H55
        bzero(208) = &H55
        bzero(209) = &H55
        'tirty four
        bzero(210) = &H2
        bzero(211) = &HD
        bzero(212) = &H55
        bzero(213) = &H55
        bzero(214) = &H55
        bzero(215) = &H55
        'tirty five
        bzero(216) = &H2
        bzero(217) = &HD
        bzero(218) = &H55
        bzero(219) = &H55
        bzero(220) = &H55
        bzero(221) = &H55
        'tirty six
        bzero(222) = &H2
        bzero(223) = &HD
        bzero(224) = &H55
        bzero(225) = &H55
        bzero(226) = &H55
        bzero(227) = &H55
        'tirty seven
        bzero(228) = &H2
        bzero(229) = &HD
        bzero(230) = &H55
        bzero(231) = &H55
        bzero(232) = &H55
        bzero(233) = &H55
        'tirty eight
        bzero(234) = &H2
        bzero(235) = &HD
        bzero(236) = &H55
        bzero(237) = &H55
        bzero(238) = &H55
        bzero(239) = &H55
        'tirty nine
        bzero(240) = &H2
        bzero(241) = &HD
        bzero(242) = &H55
        bzero(243) = &H55
        bzero(244) = &H55
        bzero(245) = &H55
        'fourty 
        bzero(246) = &H2
        bzero(247) = &HD
        bzero(248) = &H55
        bzero(249) = &H55
        bzero(250) = &H55
        bzero(251) = &H55
        'fourty one
        bzero(252) = &H2
        bzero(253) = &HD
        bzero(254) = &H55
        bzero(255) = &H55
        bzero(256) = &H55
        bzero(257) = &H55
        'fourty two
        bzero(258) = &H2
        bzero(259) = &HD
        bzero(260) = &H55
        bzero(261) = &H55
        bzero(262) = &H55
        bzero(263) = &H55
        'fourty three
        bzero(264) = &H2
        bzero(265) = &HD
        bzero(266) = &H55
        bzero(267) = &H55
        bzero(268) = &H55
        ' Index 269 is the last valid slot. An assignment such as bzero(270) would throw
        ' IndexOutOfRangeException, and the groups from forty-four on are placed in bzero_last.
        bzero(269) = &H55
        'fourty four

        Dim bzero_last() As Byte = New Byte(125) {}
        ' bzero_last is 126 bytes, which is 21 × 6, and it has no header. Group g of this array
        ' therefore starts at index 6 × g, with lead bytes at 0, 6, 12 … 120. Counting on from the
        ' first array, these are groups forty-four to sixty-four, and all of them are 02 0D 55 55
        ' 55 55.
        bzero_last(0) = &H2
        bzero_last(1) = &HD
        bzero_last(2) = &H55
        bzero_last(3) = &H55
        bzero_last(4) = &H55
        bzero_last(5) = &H55
        bzero_last(6) = &H2
        bzero_last(7) = &HD
        bzero_last(8) = &H55
        bzero_last(9) = &H55
        bzero_last(10) = &H55
        bzero_last(11) = &H55
        bzero_last(12) = &H2
        bzero_last(13) = &HD
        bzero_last(14) = &H55
        bzero_last(15) = &H55
        bzero_last(16) = &H55
        bzero_last(17) = &H55
        bzero_last(18) = &H2
        bzero_last(19) = &HD
        bzero_last(20) = &H55
        bzero_last(21) = &H55
        bzero_last(22) = &H55
        bzero_last(23) = &H55
        bzero_last(24) = &H2
        bzero_last(25) = &HD
        bzero_last(26) = &H55
        bzero_last(27) = &H55
        bzero_last(28) = &H55
        bzero_last(29) = &H55
        bzero_last(30) = &H2
        bzero_last(31) = &HD
        bzero_last(32) = &H55
        bzero_last(33) = &H55
        bzero_last(34) = &H55
        bzero_last(35) = &H55
        bzero_last(36) = &H2
        bzero_last(37) = &HD
        bzero_last(38) = &H55
        bzero_last(39) = &H55
        bzero_last(40) = &H55
        bzero_last(41) = &H55
        bzero_last(42) = &H2
        bzero_last(43) = &HD
        bzero_last(44) = &H55
        bzero_last(45) = &H55
        bzero_last(46) = &H55
        bzero_last(47) = &H55
        bzero_last(48) = &H2
        bzero_last(49) = &HD
        bzero_last(50) = &H55
        bzero_last(51) = &H55
        bzero_last(52) = &H55
        bzero_last(53) = &H55
        bzero_last(54) = &H2
        bzero_last(55) = &HD
        bzero_last(56) = &H55
        bzero_last(57) = &H55
        bzero_last(58) = &H55
        bzero_last(59) = &H55
        ' Index 60 = 6 × 10 starts the eleventh group of this array, which is group fifty-four
        ' overall (44 + 10).
        bzero_last(60) = &H2
        bzero_last(61) = &HD
        bzero_last(62) = &H55
        bzero_last(63) = &H55
        bzero_last(64) = &H55
        bzero_last(65) = &H55
        bzero_last(66) = &H2
        bzero_last(67) = &HD
        bzero_last(68) = &H55
        bzero_last(69) = &H55
        bzero_last(70) = &H55
        bzero_last(71) = &H55
        bzero_last(72) = &H2
        bzero_last(73) = &HD
        bzero_last(74) = &H55
        bzero_last(75) = &H55
        bzero_last(76) = &H55
        bzero_last(77) = &H55
        bzero_last(78) = &H2
        bzero_last(79) = &HD
        bzero_last(80) = &H55
        bzero_last(81) = &H55
        bzero_last(82) = &H55
        bzero_last(83) = &H55
        bzero_last(84) = &H2
        bzero_last(85) = &HD
        bzero_last(86) = &H55
        bzero_last(87) = &H55
        bzero_last(88) = &H55
        bzero_last(89) = &H55
        bzero_last(90) = &H2
        bzero_last(91) = &HD
        bzero_last(92) = &H55
        bzero_last(93) = &H55
        bzero_last(94) = &H55
        bzero_last(95) = &H55
        bzero_last(96) = &H2
        bzero_last(97) = &HD
        bzero_last(98) = &H55
        bzero_last(99) = &H55
        bzero_last(100) = &H55
        bzero_last(101) = &H55
        bzero_last(102) = &H2
        bzero_last(103) = &HD
        bzero_last(104) = &H55
        bzero_last(105) = &H55
        bzero_last(106) = &H55
        bzero_last(107) = &H55
        bzero_last(108) = &H2
        bzero_last(109) = &HD
        bzero_last(110) = &H55
        bzero_last(111) = &H55
        bzero_last(112) = &H55
        bzero_last(113) = &H55
        bzero_last(114) = &H2
        bzero_last(115) = &HD
        bzero_last(116) = &H55
        bzero_last(117) = &H55
        bzero_last(118) = &H55
        bzero_last(119) = &H55
        bzero_last(120) = &H2
        bzero_last(121) = &HD
        bzero_last(122) = &H55
        bzero_last(123) = &H55
        bzero_last(124) = &H55
        ' Index 125 ends the last group, whose lead byte is at 120. New Byte(125) {} has no room
        ' past this point.
        bzero_last(125) = &H55

        ' The header-bearing array goes first. Every call in this partial class passes 177 as the
        ' first argument and 0, 0 as the last two.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(177, bzero, 0, 0)
        ' The continuation array is sent second and carries no header of its own. Swapping these
        ' two calls would send the header-less groups ahead of header bytes 0–5.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(177, bzero_last, 0, 0)
    End Sub
    ''' <summary>
    ''' Sends a pattern with no fill bytes. Group zero (indices 6–11) is 02 09 E9 07 00 00, and
    ''' every other group is 01 0C E9 07 00 00: 43 such groups in the first array and 21 in the
    ''' second. Array sizes, header bytes 0–5 and the two write calls match the checkerboard
    ''' methods. Only byte 6 and the group contents differ.
    ''' </summary>
    Private Sub WriteFixedWordPattern()
        ' Uses the same 270-byte sizing as the checkerboards: 6 header bytes and 44 six-byte
        ' groups. Across both arrays, 64 of the 65 groups are identical here, so group zero is the
        ' only irregular one.
        Dim bzero() As Byte = New Byte(269) {}
        bzero(0) = &H0 'строб
        bzero(1) = &HB
        bzero(2) = &H0
        bzero(3) = &H8
        bzero(4) = &H1 'размер буфера данных
        bzero(5) = &H0
        ' &H2 here, versus &H0 in both checkerboards. Together with indices 7–11, group zero
        ' becomes 02 09 E9 07 00 00. That matches the shape of group one in the checkerboard
        ' methods (02 09 EB 07 00 00) and differs only in the third byte.
        bzero(6) = &H2 'fpga range
        'zero
        bzero(7) = &H9
        ' &HE9 is the third byte of every group in this method, 65 times across both arrays. The
        ' checkerboards use &HEB once, in group one, and fill bytes everywhere else.
        bzero(8) = &HE9
        bzero(9) = &H7
        ' Writing &H0 leaves the element unchanged, because New Byte(n) {} starts every element at
        ' zero. Removing these zero assignments would not alter what is sent; changing them to
        ' another value would.
        bzero(10) = &H0
        bzero(11) = &H0
        'one
        bzero(12) = &H1
        ' From group one onward the lead byte becomes &H1 and the second byte becomes &HC. Index
        ' 12 = 6 + 6 × 1 is where this repeated group first appears, and it recurs at every sixth
        ' index up to 264.
        bzero(13) = &HC
        bzero(14) = &HE9
        bzero(15) = &H7
        bzero(16) = &H0
        bzero(17) = &H0
        'two
        bzero(18) = &H1
        bzero(19) = &HC
        bzero(20) = &HE9
        bzero(21) = &H7
        bzero(22) = &H0
        bzero(23) = &H0
        'three
        bzero(24) = &H1
        bzero(25) = &HC
        bzero(26) = &HE9
        bzero(27) = &H7
        bzero(28) = &H0
        bzero(29) = &H0
        'four
        bzero(30) = &H1
        bzero(31) = &HC
        bzero(32) = &HE9
        bzero(33) = &H7
        bzero(34) = &H0
        bzero(35) = &H0
        'five
        bzero(36) = &H1
        bzero(37) = &HC
        bzero(38) = &HE9
        bzero(39) = &H7
        bzero(40) = &H0
        bzero(41) = &H0
        'six
        bzero(42) = &H1
        bzero(43) = &HC
        bzero(44) = &HE9
        bzero(45) = &H7
        bzero(46) = &H0
        bzero(47) = &H0
        'seven
        bzero(48) = &H1
        bzero(49) = &HC
        bzero(50) = &HE9
        bzero(51) = &H7
        bzero(52) = &H0
        bzero(53) = &H0
        'eight
        bzero(54) = &H1
        bzero(55) = &HC
        bzero(56) = &HE9
        bzero(57) = &H7
        bzero(58) = &H0
        bzero(59) = &H0
        'nine
        bzero(60) = &H1
        bzero(61) = &HC
        bzero(62) = &HE9
        bzero(63) = &H7
        bzero(64) = &H0
        bzero(65) = &H0
        'ten
        bzero(66) = &H1
        bzero(67) = &HC
        bzero(68) = &HE9
        bzero(69) = &H7
        bzero(70) = &H0
        bzero(71) = &H0
        'eleven
        bzero(72) = &H1
        bzero(73) = &HC
        bzero(74) = &HE9
        bzero(75) = &H7
        bzero(76) = &H0
        bzero(77) = &H0
        'twelve
        bzero(78) = &H1
        bzero(79) = &HC
        bzero(80) = &HE9
        bzero(81) = &H7
        bzero(82) = &H0
        bzero(83) = &H0
        'thirteen
        bzero(84) = &H1
        bzero(85) = &HC
        bzero(86) = &HE9
        bzero(87) = &H7
        bzero(88) = &H0
        bzero(89) = &H0
        'fourteen
        bzero(90) = &H1
        bzero(91) = &HC
        bzero(92) = &HE9
        bzero(93) = &H7
        bzero(94) = &H0
        bzero(95) = &H0
        'fifteen
        bzero(96) = &H1
        bzero(97) = &HC
        bzero(98) = &HE9
        bzero(99) = &H7
        bzero(100) = &H0
        bzero(101) = &H0
        'sixteen
        bzero(102) = &H1
        bzero(103) = &HC
        bzero(104) = &HE9
        bzero(105) = &H7
        bzero(106) = &H0
        bzero(107) = &H0
        'seventeen
        bzero(108) = &H1
        bzero(109) = &HC
        bzero(110) = &HE9
        bzero(111) = &H7
        bzero(112) = &H0
        bzero(113) = &H0
        'eighteen
        bzero(114) = &H1
        bzero(115) = &HC
        bzero(116) = &HE9
        bzero(117) = &H7
        bzero(118) = &H0
        bzero(119) = &H0
        'nineteen
        bzero(120) = &H1
        bzero(121) = &HC
        bzero(122) = &HE9
        bzero(123) = &H7
        bzero(124) = &H0
        bzero(125) = &H0
        'twenty
        bzero(126) = &H1
        bzero(127) = &HC
        ' Group twenty again starts at index 126. Index 126 (&H1) and index 127 (&HC) replace the
        ' checkerboard layout's 02 0D at the same positions, and index 128 holds &HE9 where the
        ' checkerboards hold a fill byte.
        bzero(128) = &HE9
        bzero(129) = &H7
        bzero(130) = &H0
        bzero(131) = &H0
        'twenty one
        bzero(132) = &H1
        bzero(133) = &HC
        bzero(134) = &HE9
        bzero(135) = &H7
        bzero(136) = &H0
        bzero(137) = &H0
        'twenty two
        bzero(138) = &H1
        bzero(139) = &HC
        bzero(140) = &HE9
        bzero(141) = &H7
        bzero(142) = &H0
        bzero(143) = &H0
        'twenty three
        bzero(144) = &H1
        bzero(145) = &HC
        bzero(146) = &HE9
        bzero(147) = &H7
        bzero(148) = &H0
        bzero(149) = &H0
        'twenty four
        bzero(150) = &H1
        bzero(151) = &HC
        bzero(152) = &HE9
        bzero(153) = &H7
        bzero(154) = &H0
        bzero(155) = &H0
        'twenty five
        bzero(156) = &H1
        bzero(157) = &HC
        bzero(158) = &HE9
        bzero(159) = &H7
        bzero(160) = &H0
        bzero(161) = &H0
        'twenty six
        bzero(162) = &H1
        bzero(163) = &HC
        bzero(164) = &HE9
        bzero(165) = &H7
        bzero(166) = &H0
        bzero(167) = &H0
        'twenty seven
        bzero(168) = &H1
        bzero(169) = &HC
        bzero(170) = &HE9
        bzero(171) = &H7
        bzero(172) = &H0
        bzero(173) = &H0
        'twenty eight
        bzero(174) = &H1
        bzero(175) = &HC
        bzero(176) = &HE9
        bzero(177) = &H7
        bzero(178) = &H0
        bzero(179) = &H0
        'twenty nine
        bzero(180) = &H1
        bzero(181) = &HC
        bzero(182) = &HE9
        bzero(183) = &H7
        bzero(184) = &H0
        bzero(185) = &H0
        'tirty 
        bzero(186) = &H1
        bzero(187) = &HC
        bzero(188) = &HE9
        bzero(189) = &H7
        bzero(190) = &H0
        bzero(191) = &H0
        'tirty one
        bzero(192) = &H1
        bzero(193) = &HC
        bzero(194) = &HE9
        bzero(195) = &H7
        bzero(196) = &H0
        bzero(197) = &H0
        'tirty two
        bzero(198) = &H1
        bzero(199) = &HC
        bzero(200) = &HE9
        bzero(201) = &H7
        bzero(202) = &H0
        bzero(203) = &H0
        'tirty three
        bzero(204) = &H1
        bzero(205) = &HC
        bzero(206) = &HE9
        bzero(207) = &H7
        bzero(208) = &H0
        bzero(209) = &H0
        'tirty four
        bzero(210) = &H1
        bzero(211) = &HC
        bzero(212) = &HE9
        bzero(213) = &H7
        bzero(214) = &H0
        bzero(215) = &H0
        'tirty five
        bzero(216) = &H1
        bzero(217) = &HC
        bzero(218) = &HE9
        bzero(219) = &H7
        bzero(220) = &H0
        bzero(221) = &H0
        'tirty six
        bzero(222) = &H1
        bzero(223) = &HC
        bzero(224) = &HE9
        bzero(225) = &H7
        bzero(226) = &H0
        bzero(227) = &H0
        'tirty seven
        bzero(228) = &H1
        bzero(229) = &HC
        bzero(230) = &HE9
        bzero(231) = &H7
        bzero(232) = &H0
        bzero(233) = &H0
        'tirty eight
        bzero(234) = &H1
        bzero(235) = &HC
        bzero(236) = &HE9
        bzero(237) = &H7
        bzero(238) = &H0
        bzero(239) = &H0
        'tirty nine
        bzero(240) = &H1
        bzero(241) = &HC
        bzero(242) = &HE9
        bzero(243) = &H7
        bzero(244) = &H0
        bzero(245) = &H0
        'fourty 
        bzero(246) = &H1
        bzero(247) = &HC
        bzero(248) = &HE9
        bzero(249) = &H7
        bzero(250) = &H0
        bzero(251) = &H0
        'fourty one
        bzero(252) = &H1
        bzero(253) = &HC
        bzero(254) = &HE9
        bzero(255) = &H7
        bzero(256) = &H0
        bzero(257) = &H0
        'fourty two
        bzero(258) = &H1
        bzero(259) = &HC
        bzero(260) = &HE9
        bzero(261) = &H7
        bzero(262) = &H0
        bzero(263) = &H0
        'fourty three
        bzero(264) = &H1
        bzero(265) = &HC
        bzero(266) = &HE9
        bzero(267) = &H7
        bzero(268) = &H0
        ' Index 269 is the last element of the first array. Groups forty-four and later go into
        ' bzero_last.
        bzero(269) = &H0

        ' This is the same 126-byte, 21-group continuation as in the checkerboards, with blank
        ' lines separating the groups. Group g starts at index 6 × g, and its last two bytes stay
        ' zero.
        Dim bzero_last() As Byte = New Byte(125) {}
        bzero_last(0) = &H1
        bzero_last(1) = &HC
        bzero_last(2) = &HE9
        bzero_last(3) = &H7
        bzero_last(4) = &H0
        bzero_last(5) = &H0

        bzero_last(6) = &H1
        bzero_last(7) = &HC
        bzero_last(8) = &HE9
        bzero_last(9) = &H7
        bzero_last(10) = &H0
        bzero_last(11) = &H0

        bzero_last(12) = &H1
        bzero_last(13) = &HC
        bzero_last(14) = &HE9
        bzero_last(15) = &H7
        bzero_last(16) = &H0
        bzero_last(17) = &H0

        bzero_last(18) = &H1
        bzero_last(19) = &HC
        bzero_last(20) = &HE9
        bzero_last(21) = &H7
        bzero_last(22) = &H0
        bzero_last(23) = &H0

        bzero_last(24) = &H1
        bzero_last(25) = &HC
        bzero_last(26) = &HE9
        bzero_last(27) = &H7
        bzero_last(28) = &H0
        bzero_last(29) = &H0

        bzero_last(30) = &H1
        bzero_last(31) = &HC
        bzero_last(32) = &HE9
        bzero_last(33) = &H7
        bzero_last(34) = &H0
        bzero_last(35) = &H0

        bzero_last(36) = &H1
        bzero_last(37) = &HC
        bzero_last(38) = &HE9
        bzero_last(39) = &H7
        bzero_last(40) = &H0
        bzero_last(41) = &H0

        bzero_last(42) = &H1
        bzero_last(43) = &HC
        bzero_last(44) = &HE9
        bzero_last(45) = &H7
        bzero_last(46) = &H0
        bzero_last(47) = &H0

        bzero_last(48) = &H1
        bzero_last(49) = &HC
        bzero_last(50) = &HE9
        bzero_last(51) = &H7
        bzero_last(52) = &H0
        bzero_last(53) = &H0

        bzero_last(54) = &H1
        bzero_last(55) = &HC
        bzero_last(56) = &HE9
        bzero_last(57) = &H7
        bzero_last(58) = &H0
        bzero_last(59) = &H0

        bzero_last(60) = &H1
        bzero_last(61) = &HC
        bzero_last(62) = &HE9
        bzero_last(63) = &H7
        bzero_last(64) = &H0
        bzero_last(65) = &H0

        ' Index 66 = 6 × 11 opens group fifty-five overall (44 + 11).
        bzero_last(66) = &H1
        bzero_last(67) = &HC
        bzero_last(68) = &HE9
        bzero_last(69) = &H7
        bzero_last(70) = &H0
        bzero_last(71) = &H0

        bzero_last(72) = &H1
        bzero_last(73) = &HC
        bzero_last(74) = &HE9
        bzero_last(75) = &H7
        bzero_last(76) = &H0
        bzero_last(77) = &H0

        bzero_last(78) = &H1
        bzero_last(79) = &HC
        bzero_last(80) = &HE9
        bzero_last(81) = &H7
        bzero_last(82) = &H0
        bzero_last(83) = &H0

        bzero_last(84) = &H1
        bzero_last(85) = &HC
        bzero_last(86) = &HE9
        bzero_last(87) = &H7
        bzero_last(88) = &H0
        bzero_last(89) = &H0

        bzero_last(90) = &H1
        bzero_last(91) = &HC
        bzero_last(92) = &HE9
        bzero_last(93) = &H7
        bzero_last(94) = &H0
        bzero_last(95) = &H0

        bzero_last(96) = &H1
        bzero_last(97) = &HC
        bzero_last(98) = &HE9
        bzero_last(99) = &H7
        bzero_last(100) = &H0
        bzero_last(101) = &H0

        bzero_last(102) = &H1
        bzero_last(103) = &HC
        bzero_last(104) = &HE9
        bzero_last(105) = &H7
        bzero_last(106) = &H0
        bzero_last(107) = &H0

        bzero_last(108) = &H1
        bzero_last(109) = &HC
        bzero_last(110) = &HE9
        bzero_last(111) = &H7
        bzero_last(112) = &H0
        bzero_last(113) = &H0

        bzero_last(114) = &H1
        bzero_last(115) = &HC
        bzero_last(116) = &HE9
        bzero_last(117) = &H7
        bzero_last(118) = &H0
        bzero_last(119) = &H0

        bzero_last(120) = &H1
        bzero_last(121) = &HC
        bzero_last(122) = &HE9
        bzero_last(123) = &H7
        bzero_last(124) = &H0
        ' Index 125 ends the final group, whose lead byte is at 120.
        bzero_last(125) = &H0


        ' The calls use the same order and arguments as the other two methods: the header-bearing
        ' 270-byte array first, then the 126-byte continuation.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(177, bzero, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(177, bzero_last, 0, 0)
    End Sub
    ''' <summary>
    ''' Mirrors WriteCheckerboard55Pattern, with &amp;HAA in place of &amp;H55 at all 256 fill
    ''' positions. The header, byte 6, group one and both array sizes match that method index for
    ''' index.
    ''' </summary>
    Private Sub WriteCheckerboardAAPattern()
        ' 270 bytes, laid out as 6 + 44 × 6, the same as the &H55 variant.
        Dim bzero() As Byte = New Byte(269) {}
        bzero(0) = &H0 'строб
        bzero(1) = &HB
        bzero(2) = &H0
        bzero(3) = &H8
        bzero(4) = &H1 'размер буфера данных
        bzero(5) = &H0
        ' &H0, as in the &H55 checkerboard, so the two checkerboards share byte 6 and differ only
        ' in fill bytes.
        bzero(6) = &H0 'fpga range
        'zero
        bzero(7) = &HD
        ' Group zero reads 00 0D AA AA AA AA. The fill bytes at indices 8–11 are the first of 172
        ' in this array.
        bzero(8) = &HAA
        bzero(9) = &HAA
        bzero(10) = &HAA
        bzero(11) = &HAA
        'one
        bzero(12) = &H2
        bzero(13) = &H9
        ' Group one is 02 09 EB 07 00 00, unchanged from the &H55 variant. It is the one group in
        ' this method whose contents do not depend on the fill value.
        bzero(14) = &HEB
        bzero(15) = &H7
        bzero(16) = &H0
        bzero(17) = &H0
        'two
        bzero(18) = &H2
        bzero(19) = &HD
        ' Groups two to forty-three repeat 02 0D AA AA AA AA, covering indices 18 through 269.
        bzero(20) = &HAA
        bzero(21) = &HAA
        bzero(22) = &HAA
        bzero(23) = &HAA
        'three
        bzero(24) = &H2
        bzero(25) = &HD
        bzero(26) = &HAA
        bzero(27) = &HAA
        bzero(28) = &HAA
        bzero(29) = &HAA
        'four
        bzero(30) = &H2
        bzero(31) = &HD
        bzero(32) = &HAA
        bzero(33) = &HAA
        bzero(34) = &HAA
        bzero(35) = &HAA
        'five
        bzero(36) = &H2
        bzero(37) = &HD
        bzero(38) = &HAA
        bzero(39) = &HAA
        bzero(40) = &HAA
        bzero(41) = &HAA
        'six
        bzero(42) = &H2
        bzero(43) = &HD
        bzero(44) = &HAA
        bzero(45) = &HAA
        bzero(46) = &HAA
        bzero(47) = &HAA
        'seven
        bzero(48) = &H2
        bzero(49) = &HD
        bzero(50) = &HAA
        bzero(51) = &HAA
        bzero(52) = &HAA
        bzero(53) = &HAA
        'eight
        bzero(54) = &H2
        bzero(55) = &HD
        bzero(56) = &HAA
        bzero(57) = &HAA
        bzero(58) = &HAA
        bzero(59) = &HAA
        'nine
        bzero(60) = &H2
        bzero(61) = &HD
        bzero(62) = &HAA
        bzero(63) = &HAA
        bzero(64) = &HAA
        bzero(65) = &HAA
        'ten
        bzero(66) = &H2
        bzero(67) = &HD
        bzero(68) = &HAA
        bzero(69) = &HAA
        bzero(70) = &HAA
        bzero(71) = &HAA
        'eleven
        bzero(72) = &H2
        bzero(73) = &HD
        bzero(74) = &HAA
        bzero(75) = &HAA
        bzero(76) = &HAA
        bzero(77) = &HAA
        'twelve
        bzero(78) = &H2
        bzero(79) = &HD
        bzero(80) = &HAA
        bzero(81) = &HAA
        bzero(82) = &HAA
        bzero(83) = &HAA
        'thirteen
        bzero(84) = &H2
        bzero(85) = &HD
        bzero(86) = &HAA
        bzero(87) = &HAA
        bzero(88) = &HAA
        bzero(89) = &HAA
        'fourteen
        bzero(90) = &H2
        bzero(91) = &HD
        bzero(92) = &HAA
        bzero(93) = &HAA
        bzero(94) = &HAA
        bzero(95) = &HAA
        'fifteen
        bzero(96) = &H2
        bzero(97) = &HD
        bzero(98) = &HAA
        bzero(99) = &HAA
        bzero(100) = &HAA
        bzero(101) = &HAA
        'sixteen
        bzero(102) = &H2
        bzero(103) = &HD
        bzero(104) = &HAA
        bzero(105) = &HAA
        bzero(106) = &HAA
        bzero(107) = &HAA
        'seventeen
        bzero(108) = &H2
        bzero(109) = &HD
        bzero(110) = &HAA
        bzero(111) = &HAA
        bzero(112) = &HAA
        bzero(113) = &HAA
        'eighteen
        bzero(114) = &H2
        bzero(115) = &HD
        bzero(116) = &HAA
        bzero(117) = &HAA
        bzero(118) = &HAA
        bzero(119) = &HAA
        'nineteen
        bzero(120) = &H2
        bzero(121) = &HD
        bzero(122) = &HAA
        bzero(123) = &HAA
        bzero(124) = &HAA
        bzero(125) = &HAA
        'twenty
        bzero(126) = &H2
        bzero(127) = &HD
        bzero(128) = &HAA
        bzero(129) = &HAA
        bzero(130) = &HAA
        bzero(131) = &HAA
        'twenty one
        bzero(132) = &H2
        bzero(133) = &HD
        bzero(134) = &HAA
        bzero(135) = &HAA
        bzero(136) = &HAA
        bzero(137) = &HAA
        'twenty two
        bzero(138) = &H2
        bzero(139) = &HD
        bzero(140) = &HAA
        bzero(141) = &HAA
        bzero(142) = &HAA
        bzero(143) = &HAA
        'twenty three
        bzero(144) = &H2
        bzero(145) = &HD
        bzero(146) = &HAA
        bzero(147) = &HAA
        bzero(148) = &HAA
        bzero(149) = &HAA
        'twenty four
        bzero(150) = &H2
        bzero(151) = &HD
        bzero(152) = &HAA
        bzero(153) = &HAA
        bzero(154) = &HAA
        bzero(155) = &HAA
        'twenty five
        bzero(156) = &H2
        bzero(157) = &HD
        bzero(158) = &HAA
        bzero(159) = &HAA
        bzero(160) = &HAA
        bzero(161) = &HAA
        'twenty six
        bzero(162) = &H2
        bzero(163) = &HD
        bzero(164) = &HAA
        bzero(165) = &HAA
        bzero(166) = &HAA
        bzero(167) = &HAA
        'twenty seven
        bzero(168) = &H2
        bzero(169) = &HD
        bzero(170) = &HAA
        bzero(171) = &HAA
        bzero(172) = &HAA
        bzero(173) = &HAA
        'twenty eight
        bzero(174) = &H2
        bzero(175) = &HD
        bzero(176) = &HAA
        bzero(177) = &HAA
        bzero(178) = &HAA
        bzero(179) = &HAA
        'twenty nine
        bzero(180) = &H2
        bzero(181) = &HD
        bzero(182) = &HAA
        bzero(183) = &HAA
        bzero(184) = &HAA
        bzero(185) = &HAA
        'tirty 
        bzero(186) = &H2
        bzero(187) = &HD
        bzero(188) = &HAA
        bzero(189) = &HAA
        bzero(190) = &HAA
        bzero(191) = &HAA
        'tirty one
        bzero(192) = &H2
        bzero(193) = &HD
        bzero(194) = &HAA
        bzero(195) = &HAA
        bzero(196) = &HAA
        bzero(197) = &HAA
        'tirty two
        bzero(198) = &H2
        bzero(199) = &HD
        bzero(200) = &HAA
        bzero(201) = &HAA
        bzero(202) = &HAA
        bzero(203) = &HAA
        'tirty three
        bzero(204) = &H2
        bzero(205) = &HD
        bzero(206) = &HAA
        bzero(207) = &HAA
        bzero(208) = &HAA
        bzero(209) = &HAA
        'tirty four
        bzero(210) = &H2
        bzero(211) = &HD
        bzero(212) = &HAA
        bzero(213) = &HAA
        bzero(214) = &HAA
        bzero(215) = &HAA
        'tirty five
        bzero(216) = &H2
        bzero(217) = &HD
        bzero(218) = &HAA
        bzero(219) = &HAA
        bzero(220) = &HAA
        bzero(221) = &HAA
        'tirty six
        bzero(222) = &H2
        bzero(223) = &HD
        bzero(224) = &HAA
        bzero(225) = &HAA
        bzero(226) = &HAA
        bzero(227) = &HAA
        'tirty seven
        bzero(228) = &H2
        bzero(229) = &HD
        bzero(230) = &HAA
        bzero(231) = &HAA
        bzero(232) = &HAA
        bzero(233) = &HAA
        'tirty eight
        bzero(234) = &H2
        ' Group thirty-eight starts at 6 + 6 × 38 = 234, so its lead byte is index 234 and its
        ' fill bytes are 236–239.
        bzero(235) = &HD
        bzero(236) = &HAA
        bzero(237) = &HAA
        bzero(238) = &HAA
        bzero(239) = &HAA
        'tirty nine
        bzero(240) = &H2
        bzero(241) = &HD
        bzero(242) = &HAA
        bzero(243) = &HAA
        bzero(244) = &HAA
        bzero(245) = &HAA
        'fourty 
        bzero(246) = &H2
        bzero(247) = &HD
        bzero(248) = &HAA
        bzero(249) = &HAA
        bzero(250) = &HAA
        bzero(251) = &HAA
        'fourty one
        bzero(252) = &H2
        bzero(253) = &HD
        bzero(254) = &HAA
        bzero(255) = &HAA
        bzero(256) = &HAA
        bzero(257) = &HAA
        'fourty two
        bzero(258) = &H2
        bzero(259) = &HD
        bzero(260) = &HAA
        bzero(261) = &HAA
        bzero(262) = &HAA
        bzero(263) = &HAA
        'fourty three
        bzero(264) = &H2
        bzero(265) = &HD
        bzero(266) = &HAA
        bzero(267) = &HAA
        bzero(268) = &HAA
        ' Last slot of the first array, where group forty-three ends. The 'fourty four' label
        ' after this line numbers the first group of bzero_last.
        bzero(269) = &HAA
        'fourty four

        Dim bzero_last() As Byte = New Byte(125) {}
        ' The continuation holds 21 groups of 02 0D AA AA AA AA, which is 84 fill bytes, with
        ' group g at index 6 × g.
        bzero_last(0) = &H2
        bzero_last(1) = &HD
        bzero_last(2) = &HAA
        bzero_last(3) = &HAA
        bzero_last(4) = &HAA
        bzero_last(5) = &HAA
        bzero_last(6) = &H2
        bzero_last(7) = &HD
        bzero_last(8) = &HAA
        bzero_last(9) = &HAA
        bzero_last(10) = &HAA
        bzero_last(11) = &HAA
        bzero_last(12) = &H2
        bzero_last(13) = &HD
        bzero_last(14) = &HAA
        bzero_last(15) = &HAA
        bzero_last(16) = &HAA
        bzero_last(17) = &HAA
        bzero_last(18) = &H2
        bzero_last(19) = &HD
        bzero_last(20) = &HAA
        bzero_last(21) = &HAA
        bzero_last(22) = &HAA
        bzero_last(23) = &HAA
        bzero_last(24) = &H2
        bzero_last(25) = &HD
        bzero_last(26) = &HAA
        bzero_last(27) = &HAA
        bzero_last(28) = &HAA
        bzero_last(29) = &HAA
        bzero_last(30) = &H2
        bzero_last(31) = &HD
        bzero_last(32) = &HAA
        bzero_last(33) = &HAA
        bzero_last(34) = &HAA
        bzero_last(35) = &HAA
        bzero_last(36) = &H2
        bzero_last(37) = &HD
        bzero_last(38) = &HAA
        bzero_last(39) = &HAA
        bzero_last(40) = &HAA
        bzero_last(41) = &HAA
        bzero_last(42) = &H2
        bzero_last(43) = &HD
        bzero_last(44) = &HAA
        bzero_last(45) = &HAA
        bzero_last(46) = &HAA
        bzero_last(47) = &HAA
        bzero_last(48) = &H2
        bzero_last(49) = &HD
        bzero_last(50) = &HAA
        bzero_last(51) = &HAA
        bzero_last(52) = &HAA
        bzero_last(53) = &HAA
        bzero_last(54) = &H2
        bzero_last(55) = &HD
        bzero_last(56) = &HAA
        bzero_last(57) = &HAA
        bzero_last(58) = &HAA
        bzero_last(59) = &HAA
        bzero_last(60) = &H2
        bzero_last(61) = &HD
        bzero_last(62) = &HAA
        bzero_last(63) = &HAA
        bzero_last(64) = &HAA
        bzero_last(65) = &HAA
        bzero_last(66) = &H2
        bzero_last(67) = &HD
        bzero_last(68) = &HAA
        bzero_last(69) = &HAA
        bzero_last(70) = &HAA
        bzero_last(71) = &HAA
        bzero_last(72) = &H2
        bzero_last(73) = &HD
        bzero_last(74) = &HAA
        bzero_last(75) = &HAA
        bzero_last(76) = &HAA
        bzero_last(77) = &HAA
        bzero_last(78) = &H2
        bzero_last(79) = &HD
        bzero_last(80) = &HAA
        bzero_last(81) = &HAA
        bzero_last(82) = &HAA
        bzero_last(83) = &HAA
        bzero_last(84) = &H2
        bzero_last(85) = &HD
        bzero_last(86) = &HAA
        bzero_last(87) = &HAA
        bzero_last(88) = &HAA
        bzero_last(89) = &HAA
        bzero_last(90) = &H2
        bzero_last(91) = &HD
        bzero_last(92) = &HAA
        bzero_last(93) = &HAA
        bzero_last(94) = &HAA
        bzero_last(95) = &HAA
        bzero_last(96) = &H2
        bzero_last(97) = &HD
        bzero_last(98) = &HAA
        bzero_last(99) = &HAA
        bzero_last(100) = &HAA
        bzero_last(101) = &HAA
        bzero_last(102) = &H2
        bzero_last(103) = &HD
        bzero_last(104) = &HAA
        bzero_last(105) = &HAA
        bzero_last(106) = &HAA
        bzero_last(107) = &HAA
        bzero_last(108) = &H2
        bzero_last(109) = &HD
        bzero_last(110) = &HAA
        bzero_last(111) = &HAA
        bzero_last(112) = &HAA
        bzero_last(113) = &HAA
        bzero_last(114) = &H2
        bzero_last(115) = &HD
        bzero_last(116) = &HAA
        bzero_last(117) = &HAA
        bzero_last(118) = &HAA
        bzero_last(119) = &HAA
        bzero_last(120) = &H2
        bzero_last(121) = &HD
        bzero_last(122) = &HAA
        bzero_last(123) = &HAA
        bzero_last(124) = &HAA
        ' Index 125 = 120 + 5 closes group twenty of this array, which is group sixty-four
        ' overall.
        bzero_last(125) = &HAA

        ' Same two-call order as the other methods: the array with header bytes 0–5 first, then
        ' the header-less continuation.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(177, bzero, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(177, bzero_last, 0, 0)
    End Sub
End Class
