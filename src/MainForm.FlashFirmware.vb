' Streams a 512-page, 256-bytes-per-page image from the form's dataopen buffer to a device, using
' requests &HB1 to write and &HB2 to read on Core.AppGlobals.SpiTransfer. The work runs in page
' pairs. For each page, FlashFirmware splits the page across two fixed-layout packets, sends them
' and polls a 15-byte status reply until index 11 matches. It then sends a commit packet that
' carries the page's CRC-8 from ComputeCrc8 and a running page number, and polls again. Progress
' goes to the tool strip, and any poll that runs out of retries logs the status byte and returns
' early.
Imports LibUsbDotNet.Main
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Data.SqlClient
Imports System.Runtime
Imports System.Net.Mail
Imports Newtonsoft.Json
Partial Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' Runs on the UI thread and calls Application.DoEvents between steps. Every packet buffer is
    ''' local, so each call starts from the same initial bytes. An early return leaves the pages
    ''' committed before it already written on the device.
    ''' </summary>
    Private Sub FlashFirmware()

        ' i is the retry counter for every poll loop. c is the page number placed in
        ' commitPacket(29), which counts committed pages and wraps after 255.
        Dim i, c As Byte
        ' Holds the 256 bytes of the page currently being sent, refilled from dataopen before each
        ' page.
        Dim data(255) As Byte
        c = 0 : i = 0
        Dim checks As Byte = 0
        ' Packet layout from index 6 onward is repeated 6-byte groups: two framing bytes, then
        ' four payload bytes. The initial values in the payload slots from index 20 onward are
        ' overwritten by the copy loop before the first send. Only the framing bytes and the
        ' header bytes reach the device unchanged, apart from index 3 and indices 8..11, which are
        ' also rewritten per page.
        Dim firstHalfPacket(203) As Byte

        firstHalfPacket(0) = &H0
        firstHalfPacket(1) = &HB
        firstHalfPacket(2) = &H0
        firstHalfPacket(3) = &H8
        firstHalfPacket(4) = &H1
        firstHalfPacket(5) = &H0
        firstHalfPacket(6) = 0
        firstHalfPacket(7) = &HD
        firstHalfPacket(8) = &H61
        firstHalfPacket(9) = &H87
        firstHalfPacket(10) = &H0
        firstHalfPacket(11) = &H0
        firstHalfPacket(12) = &H2
        firstHalfPacket(13) = &H9
        firstHalfPacket(14) = &HEB
        firstHalfPacket(15) = &H7
        firstHalfPacket(16) = &H0
        firstHalfPacket(17) = &H0
        firstHalfPacket(18) = &H2
        firstHalfPacket(19) = &HD
        firstHalfPacket(20) = &H2E
        firstHalfPacket(21) = &H0
        firstHalfPacket(22) = &H0
        firstHalfPacket(23) = &H0
        firstHalfPacket(24) = &H2
        firstHalfPacket(25) = &HD
        firstHalfPacket(26) = &HEC
        firstHalfPacket(27) = &HB
        firstHalfPacket(28) = &H2
        firstHalfPacket(29) = &H1
        firstHalfPacket(30) = &H2
        firstHalfPacket(31) = &HD
        firstHalfPacket(32) = &H0
        firstHalfPacket(33) = &H0
        firstHalfPacket(34) = &H24
        firstHalfPacket(35) = &H0
        firstHalfPacket(36) = &H2
        firstHalfPacket(37) = &HD
        firstHalfPacket(38) = &H60
        firstHalfPacket(39) = &H44
        firstHalfPacket(40) = &H1
        firstHalfPacket(41) = &H0
        firstHalfPacket(42) = &H2
        firstHalfPacket(43) = &HD
        firstHalfPacket(44) = &H0
        firstHalfPacket(45) = &H1
        firstHalfPacket(46) = &H2
        firstHalfPacket(47) = &H0
        firstHalfPacket(48) = &H2
        firstHalfPacket(49) = &HD
        firstHalfPacket(50) = &H80
        firstHalfPacket(51) = &HF7
        firstHalfPacket(52) = &H0
        firstHalfPacket(53) = &H0
        firstHalfPacket(54) = &H2
        firstHalfPacket(55) = &HD
        firstHalfPacket(56) = &H0
        firstHalfPacket(57) = &H0
        firstHalfPacket(58) = &H0
        firstHalfPacket(59) = &H0
        firstHalfPacket(60) = &H2
        firstHalfPacket(61) = &HD
        firstHalfPacket(62) = &H0
        firstHalfPacket(63) = &H0
        firstHalfPacket(64) = &H0
        firstHalfPacket(65) = &H0
        firstHalfPacket(66) = &H2
        firstHalfPacket(67) = &HD
        firstHalfPacket(68) = &H0
        firstHalfPacket(69) = &H0
        firstHalfPacket(70) = &H0
        firstHalfPacket(71) = &H0
        firstHalfPacket(72) = &H2
        firstHalfPacket(73) = &HD
        firstHalfPacket(74) = &H0
        firstHalfPacket(75) = &H0
        firstHalfPacket(76) = &H0
        firstHalfPacket(77) = &H0
        firstHalfPacket(78) = &H2
        firstHalfPacket(79) = &HD
        firstHalfPacket(80) = &H0
        firstHalfPacket(81) = &H0
        firstHalfPacket(82) = &H0
        firstHalfPacket(83) = &H0
        firstHalfPacket(84) = &H2
        firstHalfPacket(85) = &HD
        firstHalfPacket(86) = &H0
        firstHalfPacket(87) = &H0
        firstHalfPacket(88) = &H0
        firstHalfPacket(89) = &H0
        firstHalfPacket(90) = &H2
        firstHalfPacket(91) = &HD
        firstHalfPacket(92) = &H0
        firstHalfPacket(93) = &H0
        firstHalfPacket(94) = &H0
        firstHalfPacket(95) = &H0
        firstHalfPacket(96) = &H2
        firstHalfPacket(97) = &HD
        firstHalfPacket(98) = &H0
        firstHalfPacket(99) = &H0
        firstHalfPacket(100) = &H0
        firstHalfPacket(101) = &H0
        firstHalfPacket(102) = &H2
        firstHalfPacket(103) = &HD
        firstHalfPacket(104) = &H0
        firstHalfPacket(105) = &H0
        firstHalfPacket(106) = &H0
        firstHalfPacket(107) = &H0
        firstHalfPacket(108) = &H2
        firstHalfPacket(109) = &HD
        firstHalfPacket(110) = &H53
        firstHalfPacket(111) = &H4
        firstHalfPacket(112) = &H0
        firstHalfPacket(113) = &H0
        firstHalfPacket(114) = &H2
        firstHalfPacket(115) = &HD
        firstHalfPacket(116) = &H4A
        firstHalfPacket(117) = &HAC
        firstHalfPacket(118) = &HC0
        firstHalfPacket(119) = &H0
        firstHalfPacket(120) = &H2
        firstHalfPacket(121) = &HD
        firstHalfPacket(122) = &HFF
        firstHalfPacket(123) = &HFF
        firstHalfPacket(124) = &HFF
        firstHalfPacket(125) = &HFF
        firstHalfPacket(126) = &H2
        firstHalfPacket(127) = &HD
        firstHalfPacket(128) = &H0
        firstHalfPacket(129) = &H0
        firstHalfPacket(130) = &H0
        firstHalfPacket(131) = &H0
        firstHalfPacket(132) = &H2
        firstHalfPacket(133) = &HD
        firstHalfPacket(134) = &H0
        firstHalfPacket(135) = &H0
        firstHalfPacket(136) = &H0
        firstHalfPacket(137) = &H0
        firstHalfPacket(138) = &H2
        firstHalfPacket(139) = &HD
        firstHalfPacket(140) = &H0
        firstHalfPacket(141) = &H0
        firstHalfPacket(142) = &H0
        firstHalfPacket(143) = &H0
        firstHalfPacket(144) = &H2
        firstHalfPacket(145) = &HD
        firstHalfPacket(146) = &H0
        firstHalfPacket(147) = &H0
        firstHalfPacket(148) = &H0
        firstHalfPacket(149) = &H0
        firstHalfPacket(150) = &H2
        firstHalfPacket(151) = &HD
        firstHalfPacket(152) = &H0
        firstHalfPacket(153) = &H0
        firstHalfPacket(154) = &H0
        firstHalfPacket(155) = &H0
        firstHalfPacket(156) = &H2
        firstHalfPacket(157) = &HD
        firstHalfPacket(158) = &H0
        firstHalfPacket(159) = &H0
        firstHalfPacket(160) = &H0
        firstHalfPacket(161) = &H0
        firstHalfPacket(162) = &H2
        firstHalfPacket(163) = &HD
        firstHalfPacket(164) = &H0
        firstHalfPacket(165) = &H0
        firstHalfPacket(166) = &H0
        firstHalfPacket(167) = &H0
        firstHalfPacket(168) = &H2
        firstHalfPacket(169) = &HD
        firstHalfPacket(170) = &H0
        firstHalfPacket(171) = &H0
        firstHalfPacket(172) = &H0
        firstHalfPacket(173) = &H0
        firstHalfPacket(174) = &H2
        firstHalfPacket(175) = &HD
        firstHalfPacket(176) = &H0
        firstHalfPacket(177) = &H0
        firstHalfPacket(178) = &H0
        firstHalfPacket(179) = &H0
        firstHalfPacket(180) = &H2
        firstHalfPacket(181) = &HD
        firstHalfPacket(182) = &H0
        firstHalfPacket(183) = &H0
        firstHalfPacket(184) = &H0
        firstHalfPacket(185) = &H0
        firstHalfPacket(186) = &H2
        firstHalfPacket(187) = &HD
        firstHalfPacket(188) = &H0
        firstHalfPacket(189) = &H0
        firstHalfPacket(190) = &H0
        firstHalfPacket(191) = &H0
        firstHalfPacket(192) = &H2
        firstHalfPacket(193) = &HD
        firstHalfPacket(194) = &H0
        firstHalfPacket(195) = &H0
        firstHalfPacket(196) = &H0
        firstHalfPacket(197) = &H0
        firstHalfPacket(198) = &H2
        firstHalfPacket(199) = &HD
        firstHalfPacket(200) = &H0
        firstHalfPacket(201) = &H0
        firstHalfPacket(202) = &H0
        firstHalfPacket(203) = &H0


        ' 192 bytes form 32 groups of 6, each starting with &H2, &HD followed by four payload
        ' bytes. Every payload slot is overwritten with page bytes 128..255 before each send, so
        ' the zeros here never reach the device.
        Dim secondHalfPacket(191) As Byte

        secondHalfPacket(0) = &H2
        secondHalfPacket(1) = &HD
        secondHalfPacket(2) = &H0
        secondHalfPacket(3) = &H0
        secondHalfPacket(4) = &H0
        secondHalfPacket(5) = &H0
        secondHalfPacket(6) = &H2
        secondHalfPacket(7) = &HD
        secondHalfPacket(8) = &H0
        secondHalfPacket(9) = &H0
        secondHalfPacket(10) = &H0
        secondHalfPacket(11) = &H0
        secondHalfPacket(12) = &H2
        secondHalfPacket(13) = &HD
        secondHalfPacket(14) = &H0
        secondHalfPacket(15) = &H0
        secondHalfPacket(16) = &H0
        secondHalfPacket(17) = &H0
        secondHalfPacket(18) = &H2
        secondHalfPacket(19) = &HD
        secondHalfPacket(20) = &H0
        secondHalfPacket(21) = &H0
        secondHalfPacket(22) = &H0
        secondHalfPacket(23) = &H0
        secondHalfPacket(24) = &H2
        secondHalfPacket(25) = &HD
        secondHalfPacket(26) = &H0
        secondHalfPacket(27) = &H0
        secondHalfPacket(28) = &H0
        secondHalfPacket(29) = &H0
        secondHalfPacket(30) = &H2
        secondHalfPacket(31) = &HD
        secondHalfPacket(32) = &H0
        secondHalfPacket(33) = &H0
        secondHalfPacket(34) = &H0
        secondHalfPacket(35) = &H0
        secondHalfPacket(36) = &H2
        secondHalfPacket(37) = &HD
        secondHalfPacket(38) = &H0
        secondHalfPacket(39) = &H0
        secondHalfPacket(40) = &H0
        secondHalfPacket(41) = &H0
        secondHalfPacket(42) = &H2
        secondHalfPacket(43) = &HD
        secondHalfPacket(44) = &H0
        secondHalfPacket(45) = &H0
        secondHalfPacket(46) = &H0
        secondHalfPacket(47) = &H0
        secondHalfPacket(48) = &H2
        secondHalfPacket(49) = &HD
        secondHalfPacket(50) = &H0
        secondHalfPacket(51) = &H0
        secondHalfPacket(52) = &H0
        secondHalfPacket(53) = &H0
        secondHalfPacket(54) = &H2
        secondHalfPacket(55) = &HD
        secondHalfPacket(56) = &H0
        secondHalfPacket(57) = &H0
        secondHalfPacket(58) = &H0
        secondHalfPacket(59) = &H0
        secondHalfPacket(60) = &H2
        secondHalfPacket(61) = &HD
        secondHalfPacket(62) = &H0
        secondHalfPacket(63) = &H0
        secondHalfPacket(64) = &H0
        secondHalfPacket(65) = &H0
        secondHalfPacket(66) = &H2
        secondHalfPacket(67) = &HD
        secondHalfPacket(68) = &H0
        secondHalfPacket(69) = &H0
        secondHalfPacket(70) = &H0
        secondHalfPacket(71) = &H0
        secondHalfPacket(72) = &H2
        secondHalfPacket(73) = &HD
        secondHalfPacket(74) = &H0
        secondHalfPacket(75) = &H0
        secondHalfPacket(76) = &H0
        secondHalfPacket(77) = &H0
        secondHalfPacket(78) = &H2
        secondHalfPacket(79) = &HD
        secondHalfPacket(80) = &H0
        secondHalfPacket(81) = &H0
        secondHalfPacket(82) = &H0
        secondHalfPacket(83) = &H0
        secondHalfPacket(84) = &H2
        secondHalfPacket(85) = &HD
        secondHalfPacket(86) = &H0
        secondHalfPacket(87) = &H0
        secondHalfPacket(88) = &H0
        secondHalfPacket(89) = &H0
        secondHalfPacket(90) = &H2
        secondHalfPacket(91) = &HD
        secondHalfPacket(92) = &H0
        secondHalfPacket(93) = &H0
        secondHalfPacket(94) = &H0
        secondHalfPacket(95) = &H0
        secondHalfPacket(96) = &H2
        secondHalfPacket(97) = &HD
        secondHalfPacket(98) = &H0
        secondHalfPacket(99) = &H0
        secondHalfPacket(100) = &H0
        secondHalfPacket(101) = &H0
        secondHalfPacket(102) = &H2
        secondHalfPacket(103) = &HD
        secondHalfPacket(104) = &H0
        secondHalfPacket(105) = &H0
        secondHalfPacket(106) = &H0
        secondHalfPacket(107) = &H0
        secondHalfPacket(108) = &H2
        secondHalfPacket(109) = &HD
        secondHalfPacket(110) = &H0
        secondHalfPacket(111) = &H0
        secondHalfPacket(112) = &H0
        secondHalfPacket(113) = &H0
        secondHalfPacket(114) = &H2
        secondHalfPacket(115) = &HD
        secondHalfPacket(116) = &H0
        secondHalfPacket(117) = &H0
        secondHalfPacket(118) = &H0
        secondHalfPacket(119) = &H0
        secondHalfPacket(120) = &H2
        secondHalfPacket(121) = &HD
        secondHalfPacket(122) = &H0
        secondHalfPacket(123) = &H0
        secondHalfPacket(124) = &H0
        secondHalfPacket(125) = &H0
        secondHalfPacket(126) = &H2
        secondHalfPacket(127) = &HD
        secondHalfPacket(128) = &H0
        secondHalfPacket(129) = &H0
        secondHalfPacket(130) = &H0
        secondHalfPacket(131) = &H0
        secondHalfPacket(132) = &H2
        secondHalfPacket(133) = &HD
        secondHalfPacket(134) = &H0
        secondHalfPacket(135) = &H0
        secondHalfPacket(136) = &H0
        secondHalfPacket(137) = &H0
        secondHalfPacket(138) = &H2
        secondHalfPacket(139) = &HD
        secondHalfPacket(140) = &H0
        secondHalfPacket(141) = &H0
        secondHalfPacket(142) = &H0
        secondHalfPacket(143) = &H0
        secondHalfPacket(144) = &H2
        secondHalfPacket(145) = &HD
        secondHalfPacket(146) = &H0
        secondHalfPacket(147) = &H0
        secondHalfPacket(148) = &H0
        secondHalfPacket(149) = &H0
        secondHalfPacket(150) = &H2
        secondHalfPacket(151) = &HD
        secondHalfPacket(152) = &H0
        secondHalfPacket(153) = &H0
        secondHalfPacket(154) = &H0
        secondHalfPacket(155) = &H0
        secondHalfPacket(156) = &H2
        secondHalfPacket(157) = &HD
        secondHalfPacket(158) = &H0
        secondHalfPacket(159) = &H0
        secondHalfPacket(160) = &H0
        secondHalfPacket(161) = &H0
        secondHalfPacket(162) = &H2
        secondHalfPacket(163) = &HD
        secondHalfPacket(164) = &H0
        secondHalfPacket(165) = &H0
        secondHalfPacket(166) = &H0
        secondHalfPacket(167) = &H0
        secondHalfPacket(168) = &H2
        secondHalfPacket(169) = &HD
        secondHalfPacket(170) = &H0
        secondHalfPacket(171) = &H0
        secondHalfPacket(172) = &H0
        secondHalfPacket(173) = &H0
        secondHalfPacket(174) = &H2
        secondHalfPacket(175) = &HD
        secondHalfPacket(176) = &H0
        secondHalfPacket(177) = &H0
        secondHalfPacket(178) = &H0
        secondHalfPacket(179) = &H0
        secondHalfPacket(180) = &H2
        secondHalfPacket(181) = &HD
        secondHalfPacket(182) = &H0
        secondHalfPacket(183) = &H0
        secondHalfPacket(184) = &H0
        secondHalfPacket(185) = &H0
        secondHalfPacket(186) = &H2
        secondHalfPacket(187) = &HD
        secondHalfPacket(188) = &H0
        secondHalfPacket(189) = &H0
        secondHalfPacket(190) = &H0
        secondHalfPacket(191) = &H0

        ' Only index 11 of the reply is ever inspected. Its value decides whether a page may be
        ' committed and whether the flow moves on.
        Dim statusReply(14) As Byte

        ' Status request sent before every read into statusReply.
        Dim statusRequest(17) As Byte

        statusRequest(0) = &H0
        statusRequest(1) = &HB
        statusRequest(2) = &HF0
        statusRequest(3) = &H7
        statusRequest(4) = &H1
        statusRequest(5) = &H0
        statusRequest(6) = &H2
        statusRequest(7) = &H9
        statusRequest(8) = &H1
        statusRequest(9) = &H0
        statusRequest(10) = 0
        statusRequest(11) = &H0
        statusRequest(12) = &H1
        statusRequest(13) = &HC
        statusRequest(14) = &H1
        statusRequest(15) = &H0
        statusRequest(16) = 0
        statusRequest(17) = &H0


        ' Four fields change per page: index 20 takes the CRC, index 29 takes c, index 32 switches
        ' to 1 once c wraps, and index 35 is 0 for the even page of a pair and 1 for the odd one.
        ' All other bytes stay as set here.
        Dim commitPacket(35) As Byte

        commitPacket(0) = &H0
        commitPacket(1) = &HB
        commitPacket(2) = &HF0
        commitPacket(3) = &H7
        commitPacket(4) = &H1
        commitPacket(5) = &H0
        commitPacket(6) = 0
        commitPacket(7) = &HD
        commitPacket(8) = &H77
        commitPacket(9) = &H0
        commitPacket(10) = &H1
        commitPacket(11) = &H0
        commitPacket(12) = &H2
        commitPacket(13) = &H9
        commitPacket(14) = &H6B
        commitPacket(15) = &H0
        commitPacket(16) = 0
        commitPacket(17) = &H0
        commitPacket(18) = &H2
        commitPacket(19) = &HD
        commitPacket(20) = &H2D
        commitPacket(21) = &H0
        commitPacket(22) = &H1
        commitPacket(23) = &H0
        commitPacket(24) = &H2
        commitPacket(25) = &HD
        commitPacket(26) = &HFF
        commitPacket(27) = &H0
        commitPacket(28) = &H0
        commitPacket(29) = &H0
        commitPacket(30) = &H2
        commitPacket(31) = &HD
        commitPacket(32) = 0
        commitPacket(33) = &H0
        commitPacket(34) = &H0
        commitPacket(35) = &H0


        ' a is a running offset into the packets, shared by all four copy loops. It must be reset
        ' to 0 after each loop, or the next loop would start writing past the end of its packet.
        Dim a As Byte = 0
        Dim percentpz As Byte = 0
        Dim adress As UInt32
        ' &H20000 is 131072 bytes, which is 512 pages of 256. flashSize only feeds the progress
        ' calculation, while the loop bound 511 is written separately, so the two have to change
        ' together.
        Dim flashSize As UInt32 = &H20000

        ' The bar runs 0..100 because the value set later is a percentage rather than a page
        ' count.
        ToolStripProgressBar1.Maximum = 100
        ToolStripProgressBar1.ForeColor = Color.Green

        ' Nothing is sent unless ReadDeviceStatus returns exactly 17. Any other value logs a
        ' message and returns.
        If ReadDeviceStatus() <> 17 Then
            PrintConsole(Resources2.StringTable.GetString(33206))
            Exit Sub
        End If
        PrintConsole(Resources2.StringTable.GetString(28054) & Now)
        ' A status round trip is made before the first page so that the device is seen to report
        ' &H22 at index 11 before any page data goes out.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, statusRequest, 0, 0) ' запись базового адреса
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, statusReply, 0, 0) '  контрольное чтение базового адреса 

        If statusReply(11) <> &H22 Then
            PrintConsole(Resources2.StringTable.GetString(31936))
            Exit Sub
        End If

        ' page always holds the even page of the current pair, going 0, 2, 4 … 510.
        Dim page As UInt32 = 0 ' номер страницы без BlockWrite

        ' page steps by 2, so each pass handles pages page and page+1. Since 512 is even, the last pass
        ' covers pages 510 and 511.
        While page <= 511 ' номер страницы с BlockWrite
            ' Lets the form repaint and handle input between pairs. The loop itself blocks the UI
            ' thread.
            Application.DoEvents()

            ' Byte offset of the page in dataopen. For example, page 3 starts at &H300, which is
            ' 768.
            adress = &H100 * page ' адрес страницы 

            ' dataopen must hold at least 131072 bytes, because page 511 reads bytes
            ' 130816..131071. A shorter array makes Array.Copy throw before that page is sent.
            Array.Copy(dataopen, adress, data, 0, &H100) ' первые 256 байт по c0 адр.

            ' Index 3 is 8 for the even page of a pair and 9 for the odd page. It is paired with
            ' commitPacket(35) being 0 or 1.
            firstHalfPacket(3) = &H8 ' код SD_to_flash
            ' Page bytes 0..3 take the payload slot of the group at indices 6..11. The loop below
            ' fills groups from index 18 onward.
            firstHalfPacket(8) = data(0)
            firstHalfPacket(9) = data(1)
            firstHalfPacket(10) = data(2)
            firstHalfPacket(11) = data(3)

            ' ff walks 4..0x7C in steps of 4, which is 31 groups. a steps by 6 and ends at 186, so
            ' the last write lands on firstHalfPacket(203), the final index. Page bytes 0..3 went to indices
            ' 8..11 above.
            Dim ff As Integer = 4
            While (ff <= &H7C)
                firstHalfPacket(a + 20) = data(ff)
                firstHalfPacket(a + 21) = data(ff + 1)
                firstHalfPacket(a + 22) = data(ff + 2)
                firstHalfPacket(a + 23) = data(ff + 3)

                a = a + 6
                ff = ff + 4
            End While
            ' Reset so that the second-half loop starts at group 0 of secondHalfPacket.
            a = 0
            'вторая строка 

            Dim ff2 As Integer = &H80
            ' ff2 walks &H80..&HFC in steps of 4, which is 32 groups, so a ends at 186 and the
            ' last write lands on index 191. With the 4 bytes above and the 124 bytes of the first
            ' loop, all 256 page bytes are placed.
            While (ff2 <= &HFC)

                secondHalfPacket(a + 2) = data(ff2)
                secondHalfPacket(a + 3) = data(ff2 + 1)
                secondHalfPacket(a + 4) = data(ff2 + 2)
                secondHalfPacket(a + 5) = data(ff2 + 3)

                a = a + 6
                ff2 = ff2 + 4
            End While
            a = 0
            ' The CRC covers the whole 256-byte page as copied into data, not the packets. It
            ' therefore has to be computed after data is refilled and before the commit is sent.
            checks = ComputeCrc8(data)

            commitPacket(20) = checks
            ' Order matters: both halves are sent, then a status request and a read. The commit
            ' below is sent only once that status shows &H22.
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, firstHalfPacket, 0, 0) ' запись базового адреса
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, secondHalfPacket, 0, 0) ' с блока 80 по FC
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, statusRequest, 0, 0) ' запись базового адреса
            Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, statusReply, 0, 0) '  контрольное чтение базового адреса 

            ' Poll loop. Iteration i checks the reply after i re-reads. On a match, i is set to
            ' 50, so the Next step ends the loop. Otherwise the status is requested and read
            ' again. A match is accepted up to i = 49; if none has appeared by then, the check
            ' below aborts.
            For i = 0 To 50
                If statusReply(11) = &H22 Then

                    ' On even pages c is always even, 254 at most, so c + 1 here always fits in a
                    ' Byte. Only the odd-page branch can reach 255 and needs the wrap.
                    commitPacket(29) = c ' номер страницы
                    commitPacket(35) = &H0
                    Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, commitPacket, 0, 0) ' запись базового адреса 
                    i = 50
                    c = c + 1
                Else
                    Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, statusRequest, 0, 0) ' запись базового адреса
                    Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, statusReply, 0, 0) '  контрольное чтение базового адреса 
                End If

                ' Reached only when no match was seen through i = 49. The last status byte is
                ' logged in hex before the method returns, leaving earlier pages already
                ' committed.
                If i = 49 Then
                    PrintConsole(Hex(statusReply(11)))
                    PrintConsole(Resources2.StringTable.GetString(31936))
                    Exit Sub
                End If
            Next

            ' A second status round trip after the commit. Here either &H22 or &H78 at index 11
            ' lets the flow go on, with the same 50-step retry limit and abort on i = 49.
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, statusRequest, 0, 0) ' запись базового адреса
            Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, statusReply, 0, 0) '  контрольное чтение базового адреса 

            For i = 0 To 50
                If statusReply(11) = &H22 Or statusReply(11) = &H78 Then
                    i = 50
                Else
                    Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, statusRequest, 0, 0) ' запись базового адреса
                    Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, statusReply, 0, 0) '  контрольное чтение базового адреса 
                End If
                If i = 49 Then
                    PrintConsole(Hex(statusReply(11)))
                    PrintConsole(Resources2.StringTable.GetString(31936))
                    Exit Sub
                End If
            Next
            ' Yields to the UI between the two pages of a pair as well.
            Application.DoEvents()

            ' Second page of the pair. The steps are the same as above, but with page code 9 in
            ' firstHalfPacket(3) and commitPacket(35) = 1.
            adress = &H100 * (page + 1) ' адрес страницы 
            Array.Copy(dataopen, adress, data, 0, &H100) ' первые 256 байт по c0 адр.

            firstHalfPacket(3) = &H9 ' код SD_to_flash
            firstHalfPacket(8) = data(0)
            firstHalfPacket(9) = data(1)
            firstHalfPacket(10) = data(2)
            firstHalfPacket(11) = data(3)

            ' Same group walk as the even page, so a must still be 0 here. It was reset after the
            ' second-half loop above.
            Dim ff1 As Integer = &H4

            'первая строка 
            While (ff1 <= &H7C)
                firstHalfPacket(a + 20) = data(ff1)
                firstHalfPacket(a + 21) = data(ff1 + 1)
                firstHalfPacket(a + 22) = data(ff1 + 2)
                firstHalfPacket(a + 23) = data(ff1 + 3)

                a = a + 6
                ff1 = ff1 + 4
            End While
            a = 0
            'вторая строка 

            Dim ff22 As Integer = &H80
            While (ff22 <= &HFC)

                secondHalfPacket(a + 2) = data(ff22)
                secondHalfPacket(a + 3) = data(ff22 + 1)
                secondHalfPacket(a + 4) = data(ff22 + 2)
                secondHalfPacket(a + 5) = data(ff22 + 3)

                a = a + 6
                ff22 = ff22 + 4
            End While
            a = 0
            ' Recomputed for the odd page's data, so the CRC from the even page is replaced before
            ' this commit.
            checks = ComputeCrc8(data)
            commitPacket(20) = checks
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, firstHalfPacket, 0, 0) ' запись базового адреса
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, secondHalfPacket, 0, 0) ' с блока 80 по FC 
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, statusRequest, 0, 0) ' запись базового адреса
            Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, statusReply, 0, 0) '  контрольное чтение базового адреса 
            ' Same poll rules as for the even page. The only differences are commitPacket(35) = 1
            ' and the wrap handling of c.
            For i = 0 To 50
                If statusReply(11) = &H22 Then
                    commitPacket(29) = c ' номер страницы
                    commitPacket(35) = &H1
                    Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, commitPacket, 0, 0) ' запись базового адреса 
                    i = 50
                    ' Wrap at page 255: c returns to 0 and commitPacket(32) = 1 marks the upper 256
                    ' pages. For example, page 300 is sent as c = 44 with commitPacket(32) = 1. Without
                    ' this branch, c + 1 on a Byte holding 255 would throw OverflowException.
                    If c = 255 Then
                        c = 0
                        ' commitPacket(32) is never set back to 0, so it stays 1 for pages
                        ' 256..511 in this call.
                        commitPacket(32) = 1
                    Else
                        c = c + 1
                    End If
                Else
                    Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, statusRequest, 0, 0) ' запись базового адреса
                    Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, statusReply, 0, 0) '  контрольное чтение базового адреса 
                End If

                ' On abort here, the even page of this pair has already been committed.
                If i = 49 Then
                    PrintConsole(Hex(statusReply(11)))
                    PrintConsole(Resources2.StringTable.GetString(31936))
                    Exit Sub
                End If
            Next

            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, statusRequest, 0, 0) ' запись базового адреса
            Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, statusReply, 0, 0) '  контрольное чтение базового адреса 

            ' Post-commit poll for the odd page, which accepts &H22 or &H78 as before.
            For i = 0 To 50
                If statusReply(11) = &H22 Or statusReply(11) = &H78 Then
                    i = 50

                Else
                    Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, statusRequest, 0, 0) ' запись базового адреса
                    Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, statusReply, 0, 0) '  контрольное чтение базового адреса 
                End If
                If i = 49 Then
                    PrintConsole(Hex(statusReply(11)))
                    PrintConsole(Resources2.StringTable.GetString(31936))
                    Exit Sub
                End If
            Next


            ' "/" yields a Double, and the assignment rounds it. For page = 256 this gives 256 / 511
            ' * 100 = 50.1, shown as 50. On the last pass, page = 510 gives 99.8, shown as 100. page
            ' never exceeds 510, so the value stays within Maximum.
            ToolStripProgressBar1.Value = page / ((flashSize / &H100) - 1) * 100
            ' Same percentage, rounded into a Byte for the label. For example, page 100 gives
            ' 19.57, stored as 20.
            percentpz = page / ((flashSize / &H100) - 1) * 100 ' Процент

            ' Updated once per pair, so the label advances in steps of about 0.4 percent.
            ToolStripStatusLabel1.Text = percentpz & Resources2.StringTable.GetString(27086)
            ' Advances past both pages of the pair. The loop ends when page becomes 512.
            page = page + 2
        End While

        ' Only reached when every page pair passed both polls.
        PrintConsole(Resources2.StringTable.GetString(28094) & Now)
        PrintConsole(Resources2.StringTable.GetString(33244))

    End Sub

    ''' <summary>CRC-8 (polynomial &amp;H07, starting from 0) of a page, sent with its commit.</summary>
    Private Function ComputeCrc8(data As Byte()) As Byte
        ' Each byte is XORed into crc, then eight shift steps run. A step with the top bit set
        ' shifts and XORs with &H7; otherwise it only shifts. Tracing a single byte &H80: 07, 0E,
        ' 1C, 38, 70, E0, C7, 89, so the result is &H89.
        Dim crc As Byte = 0
        For Each b As Byte In data
            crc = crc Xor b
            For bit As Integer = 0 To 7
                ' Shifting a Byte left by 1 keeps a Byte and drops the old top bit. That is why
                ' the top bit is tested first, and why the XOR result always fits back into crc.
                If (crc And &H80) <> 0 Then crc = (crc << 1) Xor &H7 Else crc = crc << 1
            Next
        Next
        Return crc
    End Function

End Class
