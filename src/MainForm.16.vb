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
    ''' Writes dataopen to the device as 512 pages of 256 bytes, two pages per loop pass. Each page
    ''' goes out as two SPI packets, then a status poll, then a commit carrying its checksum and
    ''' page number. If the status never becomes ready, the method stops with a message, and pages
    ''' already sent stay written.
    ''' </summary>
    Private Sub FlashFirmware()

        Dim i, c As Byte
        Dim data(255) As Byte
        c = 0 : i = 0
        Dim checks As Byte = 0
        ' Laid out as 6-byte groups: two control bytes, then four payload bytes. The page loop
        ' fills indices 8..11 and the payload slots from 20 on, and byte 3 is switched per page.
        ' All other bytes stay as set here.
        Dim buf40(203) As Byte

        buf40(0) = &H0
        buf40(1) = &HB
        buf40(2) = &H0
        buf40(3) = &H8
        buf40(4) = &H1
        buf40(5) = &H0
        buf40(6) = 0
        buf40(7) = &HD
        buf40(8) = &H61
        buf40(9) = &H87
        buf40(10) = &H0
        buf40(11) = &H0
        buf40(12) = &H2
        buf40(13) = &H9
        buf40(14) = &HEB
        buf40(15) = &H7
        buf40(16) = &H0
        buf40(17) = &H0
        buf40(18) = &H2
        buf40(19) = &HD
        buf40(20) = &H2E
        buf40(21) = &H0
        buf40(22) = &H0
        buf40(23) = &H0
        buf40(24) = &H2
        buf40(25) = &HD
        buf40(26) = &HEC
        buf40(27) = &HB
        buf40(28) = &H2
        buf40(29) = &H1
        buf40(30) = &H2
        buf40(31) = &HD
        buf40(32) = &H0
        buf40(33) = &H0
        buf40(34) = &H24
        buf40(35) = &H0
        buf40(36) = &H2
        buf40(37) = &HD
        buf40(38) = &H60
        buf40(39) = &H44
        buf40(40) = &H1
        buf40(41) = &H0
        buf40(42) = &H2
        buf40(43) = &HD
        buf40(44) = &H0
        buf40(45) = &H1
        buf40(46) = &H2
        buf40(47) = &H0
        buf40(48) = &H2
        buf40(49) = &HD
        buf40(50) = &H80
        buf40(51) = &HF7
        buf40(52) = &H0
        buf40(53) = &H0
        buf40(54) = &H2
        buf40(55) = &HD
        buf40(56) = &H0
        buf40(57) = &H0
        buf40(58) = &H0
        buf40(59) = &H0
        buf40(60) = &H2
        buf40(61) = &HD
        buf40(62) = &H0
        buf40(63) = &H0
        buf40(64) = &H0
        buf40(65) = &H0
        buf40(66) = &H2
        buf40(67) = &HD
        buf40(68) = &H0
        buf40(69) = &H0
        buf40(70) = &H0
        buf40(71) = &H0
        buf40(72) = &H2
        buf40(73) = &HD
        buf40(74) = &H0
        buf40(75) = &H0
        buf40(76) = &H0
        buf40(77) = &H0
        buf40(78) = &H2
        buf40(79) = &HD
        buf40(80) = &H0
        buf40(81) = &H0
        buf40(82) = &H0
        buf40(83) = &H0
        buf40(84) = &H2
        buf40(85) = &HD
        buf40(86) = &H0
        buf40(87) = &H0
        buf40(88) = &H0
        buf40(89) = &H0
        buf40(90) = &H2
        buf40(91) = &HD
        buf40(92) = &H0
        buf40(93) = &H0
        buf40(94) = &H0
        buf40(95) = &H0
        buf40(96) = &H2
        buf40(97) = &HD
        buf40(98) = &H0
        buf40(99) = &H0
        buf40(100) = &H0
        buf40(101) = &H0
        buf40(102) = &H2
        buf40(103) = &HD
        buf40(104) = &H0
        buf40(105) = &H0
        buf40(106) = &H0
        buf40(107) = &H0
        buf40(108) = &H2
        buf40(109) = &HD
        buf40(110) = &H53
        buf40(111) = &H4
        buf40(112) = &H0
        buf40(113) = &H0
        buf40(114) = &H2
        buf40(115) = &HD
        buf40(116) = &H4A
        buf40(117) = &HAC
        buf40(118) = &HC0
        buf40(119) = &H0
        buf40(120) = &H2
        buf40(121) = &HD
        buf40(122) = &HFF
        buf40(123) = &HFF
        buf40(124) = &HFF
        buf40(125) = &HFF
        buf40(126) = &H2
        buf40(127) = &HD
        buf40(128) = &H0
        buf40(129) = &H0
        buf40(130) = &H0
        buf40(131) = &H0
        buf40(132) = &H2
        buf40(133) = &HD
        buf40(134) = &H0
        buf40(135) = &H0
        buf40(136) = &H0
        buf40(137) = &H0
        buf40(138) = &H2
        buf40(139) = &HD
        buf40(140) = &H0
        buf40(141) = &H0
        buf40(142) = &H0
        buf40(143) = &H0
        buf40(144) = &H2
        buf40(145) = &HD
        buf40(146) = &H0
        buf40(147) = &H0
        buf40(148) = &H0
        buf40(149) = &H0
        buf40(150) = &H2
        buf40(151) = &HD
        buf40(152) = &H0
        buf40(153) = &H0
        buf40(154) = &H0
        buf40(155) = &H0
        buf40(156) = &H2
        buf40(157) = &HD
        buf40(158) = &H0
        buf40(159) = &H0
        buf40(160) = &H0
        buf40(161) = &H0
        buf40(162) = &H2
        buf40(163) = &HD
        buf40(164) = &H0
        buf40(165) = &H0
        buf40(166) = &H0
        buf40(167) = &H0
        buf40(168) = &H2
        buf40(169) = &HD
        buf40(170) = &H0
        buf40(171) = &H0
        buf40(172) = &H0
        buf40(173) = &H0
        buf40(174) = &H2
        buf40(175) = &HD
        buf40(176) = &H0
        buf40(177) = &H0
        buf40(178) = &H0
        buf40(179) = &H0
        buf40(180) = &H2
        buf40(181) = &HD
        buf40(182) = &H0
        buf40(183) = &H0
        buf40(184) = &H0
        buf40(185) = &H0
        buf40(186) = &H2
        buf40(187) = &HD
        buf40(188) = &H0
        buf40(189) = &H0
        buf40(190) = &H0
        buf40(191) = &H0
        buf40(192) = &H2
        buf40(193) = &HD
        buf40(194) = &H0
        buf40(195) = &H0
        buf40(196) = &H0
        buf40(197) = &H0
        buf40(198) = &H2
        buf40(199) = &HD
        buf40(200) = &H0
        buf40(201) = &H0
        buf40(202) = &H0
        buf40(203) = &H0


        ' Holds page bytes 0x80..0xFF as 32 groups of 6, with payload at offsets 2..5 of each
        ' group. This fills indices 0..191 exactly.
        Dim buf4(191) As Byte

        buf4(0) = &H2
        buf4(1) = &HD
        buf4(2) = &H0
        buf4(3) = &H0
        buf4(4) = &H0
        buf4(5) = &H0
        buf4(6) = &H2
        buf4(7) = &HD
        buf4(8) = &H0
        buf4(9) = &H0
        buf4(10) = &H0
        buf4(11) = &H0
        buf4(12) = &H2
        buf4(13) = &HD
        buf4(14) = &H0
        buf4(15) = &H0
        buf4(16) = &H0
        buf4(17) = &H0
        buf4(18) = &H2
        buf4(19) = &HD
        buf4(20) = &H0
        buf4(21) = &H0
        buf4(22) = &H0
        buf4(23) = &H0
        buf4(24) = &H2
        buf4(25) = &HD
        buf4(26) = &H0
        buf4(27) = &H0
        buf4(28) = &H0
        buf4(29) = &H0
        buf4(30) = &H2
        buf4(31) = &HD
        buf4(32) = &H0
        buf4(33) = &H0
        buf4(34) = &H0
        buf4(35) = &H0
        buf4(36) = &H2
        buf4(37) = &HD
        buf4(38) = &H0
        buf4(39) = &H0
        buf4(40) = &H0
        buf4(41) = &H0
        buf4(42) = &H2
        buf4(43) = &HD
        buf4(44) = &H0
        buf4(45) = &H0
        buf4(46) = &H0
        buf4(47) = &H0
        buf4(48) = &H2
        buf4(49) = &HD
        buf4(50) = &H0
        buf4(51) = &H0
        buf4(52) = &H0
        buf4(53) = &H0
        buf4(54) = &H2
        buf4(55) = &HD
        buf4(56) = &H0
        buf4(57) = &H0
        buf4(58) = &H0
        buf4(59) = &H0
        buf4(60) = &H2
        buf4(61) = &HD
        buf4(62) = &H0
        buf4(63) = &H0
        buf4(64) = &H0
        buf4(65) = &H0
        buf4(66) = &H2
        buf4(67) = &HD
        buf4(68) = &H0
        buf4(69) = &H0
        buf4(70) = &H0
        buf4(71) = &H0
        buf4(72) = &H2
        buf4(73) = &HD
        buf4(74) = &H0
        buf4(75) = &H0
        buf4(76) = &H0
        buf4(77) = &H0
        buf4(78) = &H2
        buf4(79) = &HD
        buf4(80) = &H0
        buf4(81) = &H0
        buf4(82) = &H0
        buf4(83) = &H0
        buf4(84) = &H2
        buf4(85) = &HD
        buf4(86) = &H0
        buf4(87) = &H0
        buf4(88) = &H0
        buf4(89) = &H0
        buf4(90) = &H2
        buf4(91) = &HD
        buf4(92) = &H0
        buf4(93) = &H0
        buf4(94) = &H0
        buf4(95) = &H0
        buf4(96) = &H2
        buf4(97) = &HD
        buf4(98) = &H0
        buf4(99) = &H0
        buf4(100) = &H0
        buf4(101) = &H0
        buf4(102) = &H2
        buf4(103) = &HD
        buf4(104) = &H0
        buf4(105) = &H0
        buf4(106) = &H0
        buf4(107) = &H0
        buf4(108) = &H2
        buf4(109) = &HD
        buf4(110) = &H0
        buf4(111) = &H0
        buf4(112) = &H0
        buf4(113) = &H0
        buf4(114) = &H2
        buf4(115) = &HD
        buf4(116) = &H0
        buf4(117) = &H0
        buf4(118) = &H0
        buf4(119) = &H0
        buf4(120) = &H2
        buf4(121) = &HD
        buf4(122) = &H0
        buf4(123) = &H0
        buf4(124) = &H0
        buf4(125) = &H0
        buf4(126) = &H2
        buf4(127) = &HD
        buf4(128) = &H0
        buf4(129) = &H0
        buf4(130) = &H0
        buf4(131) = &H0
        buf4(132) = &H2
        buf4(133) = &HD
        buf4(134) = &H0
        buf4(135) = &H0
        buf4(136) = &H0
        buf4(137) = &H0
        buf4(138) = &H2
        buf4(139) = &HD
        buf4(140) = &H0
        buf4(141) = &H0
        buf4(142) = &H0
        buf4(143) = &H0
        buf4(144) = &H2
        buf4(145) = &HD
        buf4(146) = &H0
        buf4(147) = &H0
        buf4(148) = &H0
        buf4(149) = &H0
        buf4(150) = &H2
        buf4(151) = &HD
        buf4(152) = &H0
        buf4(153) = &H0
        buf4(154) = &H0
        buf4(155) = &H0
        buf4(156) = &H2
        buf4(157) = &HD
        buf4(158) = &H0
        buf4(159) = &H0
        buf4(160) = &H0
        buf4(161) = &H0
        buf4(162) = &H2
        buf4(163) = &HD
        buf4(164) = &H0
        buf4(165) = &H0
        buf4(166) = &H0
        buf4(167) = &H0
        buf4(168) = &H2
        buf4(169) = &HD
        buf4(170) = &H0
        buf4(171) = &H0
        buf4(172) = &H0
        buf4(173) = &H0
        buf4(174) = &H2
        buf4(175) = &HD
        buf4(176) = &H0
        buf4(177) = &H0
        buf4(178) = &H0
        buf4(179) = &H0
        buf4(180) = &H2
        buf4(181) = &HD
        buf4(182) = &H0
        buf4(183) = &H0
        buf4(184) = &H0
        buf4(185) = &H0
        buf4(186) = &H2
        buf4(187) = &HD
        buf4(188) = &H0
        buf4(189) = &H0
        buf4(190) = &H0
        buf4(191) = &H0

        ' Receives the status read; only index 11 is examined.
        Dim bufer15(14) As Byte

        ' Status request sent before every read into bufer15.
        Dim buf15(17) As Byte

        buf15(0) = &H0
        buf15(1) = &HB
        buf15(2) = &HF0
        buf15(3) = &H7
        buf15(4) = &H1
        buf15(5) = &H0
        buf15(6) = &H2
        buf15(7) = &H9
        buf15(8) = &H1
        buf15(9) = &H0
        buf15(10) = 0
        buf15(11) = &H0
        buf15(12) = &H1
        buf15(13) = &HC
        buf15(14) = &H1
        buf15(15) = &H0
        buf15(16) = 0
        buf15(17) = &H0


        ' Commit packet sent after a page's data. Index 20 gets the page checksum and 29 the low
        ' byte of the page number. Index 32 becomes 1 after page 255, and 35 is 0 for the even
        ' page and 1 for the odd one. Being local, it starts from these values on every call.
        Dim bufer40(35) As Byte

        bufer40(0) = &H0
        bufer40(1) = &HB
        bufer40(2) = &HF0
        bufer40(3) = &H7
        bufer40(4) = &H1
        bufer40(5) = &H0
        bufer40(6) = 0
        bufer40(7) = &HD
        bufer40(8) = &H77
        bufer40(9) = &H0
        bufer40(10) = &H1
        bufer40(11) = &H0
        bufer40(12) = &H2
        bufer40(13) = &H9
        bufer40(14) = &H6B
        bufer40(15) = &H0
        bufer40(16) = 0
        bufer40(17) = &H0
        bufer40(18) = &H2
        bufer40(19) = &HD
        bufer40(20) = &H2D
        bufer40(21) = &H0
        bufer40(22) = &H1
        bufer40(23) = &H0
        bufer40(24) = &H2
        bufer40(25) = &HD
        bufer40(26) = &HFF
        bufer40(27) = &H0
        bufer40(28) = &H0
        bufer40(29) = &H0
        bufer40(30) = &H2
        bufer40(31) = &HD
        bufer40(32) = 0
        bufer40(33) = &H0
        bufer40(34) = &H0
        bufer40(35) = &H0


        Dim a As Byte = 0
        Dim percentpz As Byte = 0
        Dim adress As UInt32
        ' 0x20000 / 0x100 = 512 pages; both the loop bound and the progress formula rely on this.
        Dim flashSize As UInt32 = &H20000

        ToolStripProgressBar1.Maximum = 100
        ToolStripProgressBar1.ForeColor = Color.Green

        ' The device must report 17 before anything is written.
        If ReadDeviceStatus() <> 17 Then
            PrintConsole(Resources2.StringTable.GetString(33206))
            Exit Sub
        End If
        PrintConsole(Resources2.StringTable.GetString(28054) & Now)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, buf15, 0, 0) ' запись базового адреса
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, bufer15, 0, 0) '  контрольное чтение базового адреса 

        ' 0x22 is the status every commit below waits for.
        If bufer15(11) <> &H22 Then
            PrintConsole(Resources2.StringTable.GetString(31936))
            Exit Sub
        End If

        Dim aa As UInt32 = 0 ' номер страницы без BlockWrite

        ' aa steps by 2, so each pass handles pages aa and aa+1. Since 512 is even, the last pass
        ' covers pages 510 and 511.
        While aa <= 511 ' номер страницы с BlockWrite
            ' Lets the form process messages during the long transfer, so UI handlers can run
            ' while flashing is in progress.
            Application.DoEvents()

            adress = &H100 * aa ' адрес страницы 

            ' Array.Copy throws if dataopen is Nothing or too short. Pages sent before that point
            ' remain written.
            Array.Copy(dataopen, adress, data, 0, &H100) ' первые 256 байт по c0 адр.

            buf40(3) = &H8 ' код SD_to_flash
            buf40(8) = data(0)
            buf40(9) = data(1)
            buf40(10) = data(2)
            buf40(11) = data(3)

            ' ff walks 4..0x7C in steps of 4, which is 31 groups. a steps by 6 and ends at 186, so
            ' the last write lands on buf40(203), the final index. Page bytes 0..3 went to indices
            ' 8..11 above.
            Dim ff As Integer = 4
            While (ff <= &H7C)
                buf40(a + 20) = data(ff)
                buf40(a + 21) = data(ff + 1)
                buf40(a + 22) = data(ff + 2)
                buf40(a + 23) = data(ff + 3)

                a = a + 6
                ff = ff + 4
            End While
            ' Both packing loops share a, so it must be 0 again before the next loop starts.
            a = 0
            'вторая строка 

            Dim ff2 As Integer = &H80
            While (ff2 <= &HFC)

                buf4(a + 2) = data(ff2)
                buf4(a + 3) = data(ff2 + 1)
                buf4(a + 4) = data(ff2 + 2)
                buf4(a + 5) = data(ff2 + 3)

                a = a + 6
                ff2 = ff2 + 4
            End While
            a = 0
            ' The checksum covers all 256 bytes of the page, not just the part carried by one
            ' packet.
            checks = ComputeCrc8(data)

            bufer40(20) = checks
            ' Order matters: header with the first half, then the second half, then the status
            ' poll. The commit is sent only after a ready status.
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, buf40, 0, 0) ' запись базового адреса
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, buf4, 0, 0) ' с блока 80 по FC
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, buf15, 0, 0) ' запись базового адреса
            Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, bufer15, 0, 0) '  контрольное чтение базового адреса 

            ' Polls up to 50 times for 0x22. On success, setting i = 50 makes Next end the loop
            ' and also keeps the i = 49 failure check from firing.
            For i = 0 To 50
                If bufer15(11) = &H22 Then

                    bufer40(29) = c ' номер страницы
                    bufer40(35) = &H0
                    Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, bufer40, 0, 0) ' запись базового адреса 
                    i = 50
                    ' c is a Byte equal to the page number mod 256. It is always even here, so it
                    ' is never 255 and this increment cannot overflow. The wrap is handled only on
                    ' the odd page.
                    c = c + 1
                Else
                    Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, buf15, 0, 0) ' запись базового адреса
                    Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, bufer15, 0, 0) '  контрольное чтение базового адреса 
                End If

                If i = 49 Then
                    PrintConsole(Hex(bufer15(11)))
                    PrintConsole(Resources2.StringTable.GetString(31936))
                    Exit Sub
                End If
            Next

            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, buf15, 0, 0) ' запись базового адреса
            Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, bufer15, 0, 0) '  контрольное чтение базового адреса 

            ' After the commit, waits until the device reports 0x22 or 0x78 before the next page
            ' is sent.
            For i = 0 To 50
                If bufer15(11) = &H22 Or bufer15(11) = &H78 Then
                    i = 50
                Else
                    Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, buf15, 0, 0) ' запись базового адреса
                    Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, bufer15, 0, 0) '  контрольное чтение базового адреса 
                End If
                If i = 49 Then
                    PrintConsole(Hex(bufer15(11)))
                    PrintConsole(Resources2.StringTable.GetString(31936))
                    Exit Sub
                End If
            Next
            Application.DoEvents()

            ' Second page of the pair. The steps are the same as above, but with page code 9 in
            ' buf40(3) and bufer40(35) = 1.
            adress = &H100 * (aa + 1) ' адрес страницы 
            Array.Copy(dataopen, adress, data, 0, &H100) ' первые 256 байт по c0 адр.

            buf40(3) = &H9 ' код SD_to_flash
            buf40(8) = data(0)
            buf40(9) = data(1)
            buf40(10) = data(2)
            buf40(11) = data(3)

            Dim ff1 As Integer = &H4

            'первая строка 
            While (ff1 <= &H7C)
                buf40(a + 20) = data(ff1)
                buf40(a + 21) = data(ff1 + 1)
                buf40(a + 22) = data(ff1 + 2)
                buf40(a + 23) = data(ff1 + 3)

                a = a + 6
                ff1 = ff1 + 4
            End While
            a = 0
            'вторая строка 

            Dim ff22 As Integer = &H80
            While (ff22 <= &HFC)

                buf4(a + 2) = data(ff22)
                buf4(a + 3) = data(ff22 + 1)
                buf4(a + 4) = data(ff22 + 2)
                buf4(a + 5) = data(ff22 + 3)

                a = a + 6
                ff22 = ff22 + 4
            End While
            a = 0
            checks = ComputeCrc8(data)
            bufer40(20) = checks
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, buf40, 0, 0) ' запись базового адреса
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, buf4, 0, 0) ' с блока 80 по FC 
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, buf15, 0, 0) ' запись базового адреса
            Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, bufer15, 0, 0) '  контрольное чтение базового адреса 
            For i = 0 To 50
                If bufer15(11) = &H22 Then
                    bufer40(29) = c ' номер страницы
                    bufer40(35) = &H1
                    Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, bufer40, 0, 0) ' запись базового адреса 
                    i = 50
                    ' Wrap at page 255: c returns to 0 and bufer40(32) = 1 marks the upper 256
                    ' pages. For example, page 300 is sent as c = 44 with bufer40(32) = 1. Without
                    ' this branch, c + 1 on a Byte holding 255 would throw OverflowException.
                    If c = 255 Then
                        c = 0
                        bufer40(32) = 1
                    Else
                        c = c + 1
                    End If
                Else
                    Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, buf15, 0, 0) ' запись базового адреса
                    Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, bufer15, 0, 0) '  контрольное чтение базового адреса 
                End If

                If i = 49 Then
                    PrintConsole(Hex(bufer15(11)))
                    PrintConsole(Resources2.StringTable.GetString(31936))
                    Exit Sub
                End If
            Next

            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, buf15, 0, 0) ' запись базового адреса
            Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, bufer15, 0, 0) '  контрольное чтение базового адреса 

            For i = 0 To 50
                If bufer15(11) = &H22 Or bufer15(11) = &H78 Then
                    i = 50

                Else
                    Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, buf15, 0, 0) ' запись базового адреса
                    Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, bufer15, 0, 0) '  контрольное чтение базового адреса 
                End If
                If i = 49 Then
                    PrintConsole(Hex(bufer15(11)))
                    PrintConsole(Resources2.StringTable.GetString(31936))
                    Exit Sub
                End If
            Next


            ' "/" yields a Double, and the assignment rounds it. For aa = 256 this gives 256 / 511
            ' * 100 = 50.1, shown as 50. On the last pass, aa = 510 gives 99.8, shown as 100. aa
            ' never exceeds 510, so the value stays within Maximum.
            ToolStripProgressBar1.Value = aa / ((flashSize / &H100) - 1) * 100
            percentpz = aa / ((flashSize / &H100) - 1) * 100 ' Процент

            ToolStripStatusLabel1.Text = percentpz & Resources2.StringTable.GetString(27086)
            aa = aa + 2
        End While

        ' Reached only when all 512 pages were committed; every failure path exits earlier.
        PrintConsole(Resources2.StringTable.GetString(28094) & Now)
        PrintConsole(Resources2.StringTable.GetString(33244))

    End Sub

    ''' <summary>CRC-8 (polynomial &amp;H07, starting from 0) of a page, sent with its commit.</summary>
    Private Function ComputeCrc8(data As Byte()) As Byte
        Dim crc As Byte = 0
        For Each b As Byte In data
            crc = crc Xor b
            For bit As Integer = 0 To 7
                If (crc And &H80) <> 0 Then crc = (crc << 1) Xor &H7 Else crc = crc << 1
            Next
        Next
        Return crc
    End Function

End Class
