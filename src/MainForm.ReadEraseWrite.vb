' Runs the chip programmer's Detect, Read, Erase and Write buttons, and the serial-number check
' done when the programmer connects. Each button handler tests ComboBox1's index and the radio
' buttons, then calls that chip family's routine. Read fills dataopen and shows it through
' hex_viwer, and Write sends dataopen back to the chip. The handlers share state: usbconnect gates
' every button, connect9012 and SpiSize are set by detection, and file_open is set after a KB9012
' read. The expected order is connect (garrilin_connect_normal_mode sets usbconnect), then detect
' (which enables Button8 to Button12), then read, erase or write.
Imports System.IO
Imports System.Threading
Partial Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' Printed as UTF-8 text during connect, but only when its first byte is above 87; a missing or
    ''' empty array is caught there and nothing is printed.
    ''' </summary>
    Public updatetxt As Byte()
    ''' <summary>
    ''' Picks the ITE routines ending in 80 over the other ITE routines in every ComboBox1 index 4
    ''' branch of read, erase and write.
    ''' </summary>
    Public IsIte8580 As Boolean
    ''' <summary>
    ''' Checked right after CheckErasedMemory in the KB9012 write; True ends the handler before any
    ''' block is written.
    ''' </summary>
    Public errorrd As Boolean
    ''' <summary>
    ''' Delay given to Timing.HexFileTools.Delay before each 128-byte KB9012 block write, so it adds
    ''' 1024 times to every KB9012 write.
    ''' </summary>
    Public zadergka As Byte
    ''' <summary>
    ''' Holds status byte 0 from the 0xFE request made at connect.
    ''' </summary>
    Public revision As Byte
    ''' <summary>
    ''' Set after a KB9012 read fills dataopen; the KB9012 write refuses to run while it is False.
    ''' </summary>
    Public file_open As Boolean
    ''' <summary>
    ''' Every button handler here does nothing but print a message while this is False; connect sets
    ''' it True at its end, or False when no valid serial can be restored.
    ''' </summary>
    Public usbconnect As Boolean
    ''' <summary>
    ''' Set only by the Button13 detection of the KB9012; read, erase and write of that mode check
    ''' it first.
    ''' </summary>
    Public connect9012 As Boolean
    ''' <summary>
    ''' When True at connect, GenerateSerialNumber runs once and the flag is cleared, so the next
    ''' connect skips it.
    ''' </summary>
    Public writeserial As Boolean
    ''' <summary>
    ''' The image buffer shared by every read, the hex view and every write; a read replaces the
    ''' array, so its length follows the chip read last.
    ''' </summary>
    Public dataopen As Byte()
    ''' <summary>
    ''' Flash size in bytes from DetectSpi; zero means no flash, and the SPI, ITE and index 5 reads
    ''' in Button8 are skipped while it is zero.
    ''' </summary>
    Public SpiSize As Integer
    ''' <summary>
    ''' 32-byte buffer for serial slot 0 (request 0xFC, value 0), the layout that SerialNumValid
    ''' checks.
    ''' </summary>
    Public serial As Byte() = New Byte(31) {}

    ''' <summary>
    ''' Reads the chip of the current mode into dataopen, passes it to hex_viwer with 0 and 255, and
    ''' sets the scrollbar maximum to the number of 16-byte rows minus 7. The mode blocks below are
    ''' separate Ifs, not ElseIf, and each one rebuilds dataopen itself.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If usbconnect Then
            Dim offset As Integer
            Dim len As Integer
            Dim check As Integer
            Dim i As Integer
            Dim lenght As Integer
            Dim lab As Byte
            Dim tmp_buff As Byte()
            Dim tmp As String
            Dim tmp1 As String
            Dim err_count As Boolean
            Dim logLine As String
            If ((ComboBox1.SelectedIndex = 0) And (RadioButton1.Checked)) Or ((ComboBox1.SelectedIndex = 0) And (RadioButton3.Checked)) Then
                If connect9012 Then
                    logLine = 0
                    check = 0
                    Me.Text = "ÐžÐ¿ÐµÑ€Ð°Ñ†Ð¸Ñ Ñ Ð¤Ð°Ð¹Ð»Ð¾Ð¼"
                    ' 0x1FFFF as upper bound gives 131072 bytes, exactly 1024 blocks of 128 bytes,
                    ' which matches the loop below.
                    ReDim dataopen(&H1FFFF)

                    len = 0
                    err_count = True
                    lab = 0
                    tmp = ""
                    tmp1 = ""
                    offset = 0
                    i = 0
                    lenght = 0
                    logLine = Messages.LogMessages.Kb9012ReadStart + DateAndTime.Now
                    PrintConsole(logLine)

                    ' 1023 is the last block index, so the bar reaches its end on the last block.
                    ToolStripProgressBar1.Maximum = 1023
                    ToolStripProgressBar1.ForeColor = Color.Green

                    dataopen(0) = 1
                    ReDim tmp_buff(&H7F)

                    ' Request 0x91 returns one 128-byte block whose index is passed as the value.
                    ' Block i lands at offset 128 * i, so block 5 goes to byte 640. DoEvents keeps
                    ' the form repainting during the 1024 requests.
                    For i = &H0 To &H3FF
                        Application.DoEvents()
                        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&H91, tmp_buff, i, 0)
                        offset = &H80 * i
                        Array.Copy(tmp_buff, 0, dataopen, offset, &H80)
                        ToolStripProgressBar1.Value = i
                        ' i / 1023 is a floating-point division, rounded into a Byte: i = 512
                        ' gives 50.05, so 50, and i = 1023 gives exactly 100.
                        lab = ((i / 1023) * 100)
                        ToolStripStatusLabel1.Text = lab & "%  Ð—Ð°Ð³Ñ€ÑƒÐ·ÐºÐ° Ð¤Ð°Ð¹Ð»Ð° Ð²"
                    Next

                    logLine = Messages.LogMessages.Kb9012ReadEnd + DateAndTime.Now
                    PrintConsole(logLine)
                    PrintConsole(Messages.LogMessages.Kb9012ReadDone)
                    file_open = True
                    hex_viwer(dataopen, 0, 255)
                    ' 131072 / 16 = 8192 rows, so the scrollbar maximum becomes 8185.
                    lenght = (dataopen.Length / 16)
                    VScrollBar1.Maximum = lenght - 7
                Else
                    PrintConsole(Messages.LogMessages.ChipNotConnected)
                End If
            End If

            ' Passes &H81 to readspi, the same value Button13 passes to DetectSpi for this mode;
            ' SpiSize comes from that detection.
            If (RadioButton2.Checked) And (ComboBox1.SelectedIndex = 0) And (Not (SpiSize = 0)) Then
                Me.Text = "ÐžÐ¿ÐµÑ€Ð°Ñ†Ð¸Ñ Ñ Ð¤Ð°Ð¹Ð»Ð¾Ð¼"
                dataopen = readspi(SpiSize, &H81)
                hex_viwer(dataopen, 0, 255)
                VScrollBar1.Maximum = dataopen.Length / 16 - 7
            End If

            If (RadioButton12.Checked) And (ComboBox1.SelectedIndex = 3) Then
                Me.Text = "ÐžÐ¿ÐµÑ€Ð°Ñ†Ð¸Ñ Ñ Ð¤Ð°Ð¹Ð»Ð¾Ð¼"
                ' Each MEC1609 radio button has its own value: 0x2FF here, 0x3FF and 0x47F below.
                ' Erase pairs them with 0x5F, 0x7F and 0x8F in that order.
                dataopen = Read_MEC1609(&H2FF)
                hex_viwer(dataopen, 0, 255)
                VScrollBar1.Maximum = dataopen.Length / 16 - 7
            End If

            If (RadioButton14.Checked) And (ComboBox1.SelectedIndex = 3) Then
                Me.Text = "ÐžÐ¿ÐµÑ€Ð°Ñ†Ð¸Ñ Ñ Ð¤Ð°Ð¹Ð»Ð¾Ð¼"
                dataopen = Read_MEC1609(&H3FF)
                hex_viwer(dataopen, 0, 255)
                VScrollBar1.Maximum = dataopen.Length / 16 - 7
            End If

            If (RadioButton15.Checked) And (ComboBox1.SelectedIndex = 3) Then
                Me.Text = "ÐžÐ¿ÐµÑ€Ð°Ñ†Ð¸Ñ Ñ Ð¤Ð°Ð¹Ð»Ð¾Ð¼"
                dataopen = Read_MEC1609(&H47F)
                hex_viwer(dataopen, 0, 255)
                VScrollBar1.Maximum = dataopen.Length / 16 - 7
            End If

            If (ComboBox1.SelectedIndex = 1) And (Not (SpiSize = 0)) Then
                Me.Text = "ÐžÐ¿ÐµÑ€Ð°Ñ†Ð¸Ñ Ñ Ð¤Ð°Ð¹Ð»Ð¾Ð¼"
                ' Index 1 is the SPI path that uses &H80, matching its DetectSpi call.
                dataopen = readspi(SpiSize, &H80)
                hex_viwer(dataopen, 0, 255)
                VScrollBar1.Maximum = dataopen.Length / 16 - 7
            End If

            If (RadioButton11.Checked) And (ComboBox1.SelectedIndex = 2) Then
                Me.Text = "ÐžÐ¿ÐµÑ€Ð°Ñ†Ð¸Ñ Ñ Ð¤Ð°Ð¹Ð»Ð¾Ð¼"
                dataopen = readrtd2120(&H18000)
                hex_viwer(dataopen, 0, 255)
                VScrollBar1.Maximum = dataopen.Length / 16 - 7
            End If

            ' Like the SPI modes, this block runs only while SpiSize is nonzero. IsIte8580 then
            ' picks the reader, and both get 0x20000.
            If (ComboBox1.SelectedIndex = 4) And (Not (SpiSize = 0)) Then
                Me.Text = "ÐžÐ¿ÐµÑ€Ð°Ñ†Ð¸Ñ Ñ Ð¤Ð°Ð¹Ð»Ð¾Ð¼"
                If (IsIte8580 = True) Then
                    dataopen = ReadITE8580(&H20000)
                    hex_viwer(dataopen, 0, 255)
                    VScrollBar1.Maximum = dataopen.Length / 16 - 7
                Else
                    dataopen = ReadITEext(&H20000)
                    hex_viwer(dataopen, 0, 255)
                    VScrollBar1.Maximum = dataopen.Length / 16 - 7
                End If

            End If

            If (ComboBox1.SelectedIndex = 5) And (Not (SpiSize = 0)) Then
                Me.Text = "ÐžÐ¿ÐµÑ€Ð°Ñ†Ð¸Ñ Ñ Ð¤Ð°Ð¹Ð»Ð¾Ð¼"
                ' Index 5 reads through dataopentofilee with 0x20000, the same length given to the
                ' ITE readers.
                dataopen = dataopentofilee(&H20000)
                hex_viwer(dataopen, 0, 255)
                VScrollBar1.Maximum = dataopen.Length / 16 - 7
            End If

        Else
            PrintConsole(Messages.LogMessages.ConnectProgrammerFirst)
        End If
    End Sub

    ' Finds the chip of the current mode and enables Read, Erase, Blank check, Write and Verify.
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        If usbconnect Then
            If ((ComboBox1.SelectedIndex = 0) And (RadioButton1.Checked)) Or ((ComboBox1.SelectedIndex = 0) And (RadioButton3.Checked)) Then
                Dim tmp_buff(&H7F) As Byte
                ' The chip is there when it answers the read of block 0 in full.
                connect9012 = (Core.AppGlobals.SpiTransfer.USB_Setup_Read(&H91, tmp_buff, 0, 0) = &H80)
                If connect9012 Then
                    PrintConsole("KB9012 connected")
                    EnableChipButtons()
                Else
                    PrintConsole(Messages.LogMessages.ChipNotConnected)
                End If
            End If

            If (RadioButton2.Checked) And (ComboBox1.SelectedIndex = 0) Then
                ' Only the detection branches shown here call EnableChipButtons, and DetectSpi
                ' does so only when it finds a flash.
                DetectSpi(&H81)
            End If

            If ComboBox1.SelectedIndex = 1 Then
                DetectSpi(&H80)
            End If

            If (RadioButton11.Checked) And (ComboBox1.SelectedIndex = 2) Then
                SetISP()
            End If

            ' Index 3 reads the device ID whichever MEC1609 radio button is checked; the radio
            ' buttons matter only for read, erase and write.
            If ComboBox1.SelectedIndex = 3 Then
                ReadDeviceId()
            End If

            If ComboBox1.SelectedIndex = 4 Then
                ReadChipId()
            End If

            If ComboBox1.SelectedIndex = 5 Then
                InitializeDevice()
            End If
        Else
            PrintConsole(Messages.LogMessages.ConnectProgrammerFirst)
        End If
    End Sub

    ' Reads the JEDEC ID (0x9F) of the SPI flash; its third byte gives the size as a power of two.
    Private Sub DetectSpi(ByVal speed_spi As Byte)
        ' Holds the three JEDEC bytes in order: manufacturer, memory type and capacity code.
        Dim jedec(2) As Byte
        Dim datareceive(0) As Byte
        ' Command 0x86 with 1, then a 250 ms wait, comes before the 0x8F speed setting; 0x86 with
        ' 0 at the end undoes it.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write_CMD(&H86, &H1, 0)
        Timing.HexFileTools.Delay(250)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write_CMD(&H8F, speed_spi, 0)
        ' Command 0x81 with 1 before the 0x9F byte and with 2 after the three reads brackets a
        ' single SPI transaction.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write_CMD(&H81, &H1, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&H82, {&H9F}, 0, 0)
        ' Each request 0x83 returns one byte, so three reads collect the three ID bytes in order.
        For i As Integer = 0 To 2
            Core.AppGlobals.SpiTransfer.USB_Setup_Read(&H83, datareceive, 0, 0)
            jedec(i) = datareceive(0)
        Next
        Core.AppGlobals.SpiTransfer.USB_Setup_Write_CMD(&H81, &H2, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write_CMD(&H86, &H0, 0)
        ' A first byte of 0 or 0xFF is taken as no chip. The capacity code must lie from 14 to 30,
        ' which means 16 KiB up to 1 GiB and keeps 1 << code within a positive Integer.
        If (jedec(0) = 0) Or (jedec(0) = &HFF) Or (jedec(2) < 14) Or (jedec(2) > 30) Then
            SpiSize = 0
            PrintConsole("SPI flash not found")
        Else
            ' The capacity code is a power of two: 0x17 = 23 gives 1 << 23 = 8,388,608 bytes.
            SpiSize = 1 << jedec(2)
            PrintConsole("SPI flash ID: " & Hex(jedec(0)) & " " & Hex(jedec(1)) & " " & Hex(jedec(2)) & ", " & SpiSize & " bytes")
            EnableChipButtons()
        End If
    End Sub

    ''' <summary>
    ''' Enables Button8 to Button12 together; nothing shown here disables them again.
    ''' </summary>
    Private Sub EnableChipButtons()
        Button8.Enabled = True
        Button9.Enabled = True
        Button10.Enabled = True
        Button11.Enabled = True
        Button12.Enabled = True
    End Sub

    ' Erases the chip of the current mode with the routine that WriteDeviceClick runs for its erase
    ' step.
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        If usbconnect Then
            If ((ComboBox1.SelectedIndex = 0) And (RadioButton1.Checked)) Or ((ComboBox1.SelectedIndex = 0) And (RadioButton3.Checked)) Then
                If connect9012 Then
                    EraseKB9012()
                Else
                    PrintConsole(Messages.LogMessages.ChipNotConnected)
                End If
            End If

            If (RadioButton2.Checked) And (ComboBox1.SelectedIndex = 0) Then
                ' 0xC7 is the usual whole-chip erase opcode of SPI NOR flash. The second argument
                ' is the same per-mode value used for DetectSpi and readspi.
                EraseSpi(&HC7, &H81)
            End If

            If ComboBox1.SelectedIndex = 1 Then
                EraseSpi(&HC7, &H80)
            End If

            If (RadioButton11.Checked) And (ComboBox1.SelectedIndex = 2) Then
                EraseRTD2120()
            End If

            If (RadioButton12.Checked) And (ComboBox1.SelectedIndex = 3) Then
                ' The erase values 0x5F, 0x7F and 0x8F belong to RadioButton12, 14 and 15, whose
                ' read sizes are 0x2FF, 0x3FF and 0x47F.
                Erase_MEC1609(&H5F)
            End If

            If (RadioButton14.Checked) And (ComboBox1.SelectedIndex = 3) Then
                Erase_MEC1609(&H7F)
            End If

            If (RadioButton15.Checked) And (ComboBox1.SelectedIndex = 3) Then
                Erase_MEC1609(&H8F)
            End If

            If ComboBox1.SelectedIndex = 4 Then
                If IsIte8580 = True Then
                    EraseITEint80()
                Else
                    EraseITEint()
                End If
            End If

            If ComboBox1.SelectedIndex = 5 Then
                EraseAll()
            End If
        Else
            PrintConsole(Messages.LogMessages.ConnectProgrammerFirst)
        End If
    End Sub


    ''' <summary>
    ''' Writes dataopen to the chip of the current mode. Each step is optional: CheckBox1 erases,
    ''' CheckBox2 runs a blank check and CheckBox4 verifies, and each is followed by DoEvents and a
    ''' 250 ms pause. Only the KB9012 path checks detection, an open image and the blank-check
    ''' result before writing; the other paths go straight to their write routine.
    ''' </summary>
    Private Sub WriteDeviceClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        If usbconnect Then
            If ((ComboBox1.SelectedIndex = 0) And (RadioButton1.Checked)) Or ((ComboBox1.SelectedIndex = 0) And (RadioButton3.Checked)) Then

                If connect9012 Then
                    If file_open = True Then

                        If CheckBox1.Checked Then
                            EraseKB9012()
                            Application.DoEvents()
                            Thread.Sleep(250)
                        End If
                        If CheckBox2.Checked Then
                            CheckErasedMemory()
                            Application.DoEvents()
                            Thread.Sleep(250)
                            ' errorrd is read only after CheckErasedMemory has run, so a True left
                            ' over from earlier matters only when the blank check is enabled.
                            If errorrd = True Then
                                Exit Sub
                            End If
                        End If
                        Dim tmp_buff As Byte()
                        Dim offset As Integer
                        Dim logLine As String

                        ReDim tmp_buff(&H7F)
                        Dim lab As Byte
                        offset = 0
                        lab = 0

                        ToolStripProgressBar1.Maximum = 1023

                        logLine = Resources2.StringTable.GetString(28054) + DateAndTime.Now
                        PrintConsole(logLine)
                        offset = 0
                        ' Request 0x93 writes one 128-byte block, with its index as the value.
                        ' Block 3 takes dataopen bytes 384 to 511. dataopen must hold at least
                        ' 0x20000 bytes, or Array.Copy throws partway through the loop.
                        For i = &H0 To &H3FF

                            Application.DoEvents()
                            ' The zadergka pause comes before every block, giving the chip time
                            ' between consecutive 128-byte writes.
                            Timing.HexFileTools.Delay(zadergka)

                            Array.Copy(dataopen, &H80 * i, tmp_buff, 0, &H80)
                            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&H93, tmp_buff, i, 0)

                            ToolStripProgressBar1.Value = i
                            lab = ((i / 1023) * 100)
                            ToolStripStatusLabel1.Text = lab & "%  Ð—Ð°Ð³Ñ€ÑƒÐ·ÐºÐ° Ð¤Ð°Ð¹Ð»Ð° Ð²"


                        Next

                        logLine = Resources2.StringTable.GetString(28094) + DateAndTime.Now
                        PrintConsole(logLine)
                        PrintConsole(Resources2.StringTable.GetString(28130))
                        Application.DoEvents()
                        Thread.Sleep(250)

                        ' Verification runs only after all 1024 blocks have been sent.
                        If CheckBox4.Checked Then
                            VerifyAgainstFile()
                            Application.DoEvents()
                            Thread.Sleep(250)
                        End If

                    Else
                        PrintConsole("Open Bin file")
                    End If
                Else
                    PrintConsole(Messages.LogMessages.ChipNotConnected)

                End If
            End If

            If (RadioButton11.Checked) And (ComboBox1.SelectedIndex = 2) Then
                If CheckBox1.Checked Then
                    EraseRTD2120()
                    Application.DoEvents()
                    Thread.Sleep(250)
                End If
                If CheckBox2.Checked Then
                    BlanckCheckRTD2120()
                    Application.DoEvents()
                    Thread.Sleep(250)
                End If
                ' The RTD2120 write runs after an enabled blank check, whatever that check found.
                WriteRTD2120(dataopen)
                If CheckBox4.Checked Then
                    VerifyRTD2120(dataopen)
                    Application.DoEvents()
                    Thread.Sleep(250)
                End If
            End If

            ' Every step for one MEC1609 variant uses that variant's pair of values: erase 0x5F,
            ' then blank check, write and verify with 0x2FF.
            If (RadioButton12.Checked) And (ComboBox1.SelectedIndex = 3) Then
                If CheckBox1.Checked Then
                    Erase_MEC1609(&H5F)
                    Application.DoEvents()
                    Thread.Sleep(250)
                End If
                If CheckBox2.Checked Then
                    BlanckCheck_MEC1609(&H2FF)
                    Application.DoEvents()
                    Thread.Sleep(250)
                End If
                Write_MEC1609(&H2FF)
                If CheckBox4.Checked Then
                    Verify_MEC1609(&H2FF)
                    Application.DoEvents()
                    Thread.Sleep(250)
                End If
            End If

            If (RadioButton14.Checked) And (ComboBox1.SelectedIndex = 3) Then
                If CheckBox1.Checked Then
                    Erase_MEC1609(&H7F)
                    Application.DoEvents()
                    Thread.Sleep(250)
                End If
                If CheckBox2.Checked Then
                    BlanckCheck_MEC1609(&H3FF)
                    Application.DoEvents()
                    Thread.Sleep(250)
                End If
                Write_MEC1609(&H3FF)
                If CheckBox4.Checked Then
                    Verify_MEC1609(&H3FF)
                    Application.DoEvents()
                    Thread.Sleep(250)
                End If
            End If

            If (RadioButton15.Checked) And (ComboBox1.SelectedIndex = 3) Then
                If CheckBox1.Checked Then
                    Erase_MEC1609(&H8F)
                    Application.DoEvents()
                    Thread.Sleep(250)
                End If
                If CheckBox2.Checked Then
                    BlanckCheck_MEC1609(&H47F)
                    Application.DoEvents()
                    Thread.Sleep(250)
                End If
                Write_MEC1609(&H47F)
                If CheckBox4.Checked Then
                    Verify_MEC1609(&H47F)
                    Application.DoEvents()
                    Thread.Sleep(250)
                End If
            End If

            If (RadioButton2.Checked) And (ComboBox1.SelectedIndex = 0) Then
                If CheckBox1.Checked Then
                    EraseSpi(&HC7, &H81)
                    Application.DoEvents()
                    Thread.Sleep(250)
                End If
                If CheckBox2.Checked Then
                    BlanckCheckSpi(SpiSize, &H81)
                    Application.DoEvents()
                    Thread.Sleep(250)
                End If
                ' WriteSpi gets SpiSize from the last detection, so a flash must have been
                ' detected before the write is sized correctly.
                WriteSpi(dataopen, &H81, SpiSize)

                If CheckBox4.Checked Then
                    VerifySpi(dataopen, &H81)
                    Application.DoEvents()
                    Thread.Sleep(250)
                End If

            End If

            If ComboBox1.SelectedIndex = 1 Then
                If CheckBox1.Checked Then
                    EraseSpi(&HC7, &H80)
                    Application.DoEvents()
                    Thread.Sleep(250)
                End If
                If CheckBox2.Checked Then
                    BlanckCheckSpi(SpiSize, &H80)
                    Application.DoEvents()
                    Thread.Sleep(250)
                End If
                WriteSpi(dataopen, &H80, SpiSize)
                ' Only this SPI path waits an extra 250 ms after the write, even when verify is
                ' off.
                Thread.Sleep(250)

                If CheckBox4.Checked Then
                    VerifySpi(dataopen, &H80)
                    Application.DoEvents()
                    Thread.Sleep(250)
                End If

            End If

            If ComboBox1.SelectedIndex = 4 Then
                If CheckBox1.Checked Then
                    If IsIte8580 = True Then
                        EraseITEint80()
                    Else
                        EraseITEint()
                    End If

                    Application.DoEvents()
                    Thread.Sleep(250)
                End If
                If CheckBox2.Checked Then
                    If IsIte8580 = True Then
                        BlankCheckITEint80()
                    Else
                        BlankCheckITEint()
                    End If
                    Application.DoEvents()
                    Thread.Sleep(250)
                End If

                If IsIte8580 = True Then
                    WriteITEint80()
                    Application.DoEvents()
                    Thread.Sleep(250)
                Else
                    WriteITEint()
                    Application.DoEvents()
                    Thread.Sleep(250)
                End If

                If CheckBox4.Checked Then
                    If IsIte8580 = True Then
                        ' Verify uses 0x20000, the same length the ITE read uses in Button8.
                        VerifyITE80(&H20000)
                    Else
                        VerifyITEext(&H20000)
                    End If
                    Application.DoEvents()
                    Thread.Sleep(250)
                End If
            End If
            ' In this family CheckBox1 runs EraseAll instead of an erase, and
            ' CheckBox2 and CheckBox4 only pause.
            If ComboBox1.SelectedIndex = 5 Then
                If CheckBox1.Checked Then
                    EraseAll()
                    Application.DoEvents()
                    Thread.Sleep(250)
                End If
                If CheckBox2.Checked Then
                    Application.DoEvents()
                    Thread.Sleep(250)
                End If
                ' FlashFirmware runs with no argument; it does not take dataopen from here.
                FlashFirmware()
                Application.DoEvents()
                Thread.Sleep(250)

                If CheckBox4.Checked Then
                    Application.DoEvents()
                    Thread.Sleep(250)
                End If
            End If
        Else
            PrintConsole(Messages.LogMessages.ConnectProgrammerFirst)
        End If
    End Sub
    ''' <summary>
    ''' A valid serial record passes three checks: byte 7 is the XOR of bytes 0 to 6; byte 24 is
    ''' (byte3 + byte8 + byte19 + byte21) mod 256; byte 31 is the XOR of bytes 0 to 30, which
    ''' includes bytes 7 and 24. For example, bytes 3, 8, 19 and 21 of 200, 100, 0 and 0 sum to 300,
    ''' so byte 24 must be 44. Arrays shorter than 32 bytes throw an index error.
    ''' </summary>
    Public Function SerialNumValid(ByVal serdata As Byte()) As Boolean
        Dim ser_crc As Integer
        Dim i As Integer
        Dim res As Integer
        ser_crc = 0
        ser_crc = serdata(0) Xor serdata(1) Xor serdata(2) Xor serdata(3) Xor serdata(4) Xor serdata(5) Xor serdata(6)

        Dim crc07 As Integer
        Dim crc08 As Integer
        Dim crc19 As Integer
        Dim cr21 As Integer

        crc07 = serdata(3)
        crc08 = serdata(8)
        crc19 = serdata(19)
        cr21 = serdata(21)

        res = (crc07 + crc08 + crc19 + cr21) Mod 256
        i = serdata(0) Xor serdata(1) Xor serdata(2) Xor serdata(3) Xor serdata(4) Xor serdata(5) Xor serdata(6) Xor serdata(7) Xor serdata(8) Xor serdata(9) Xor serdata(10) Xor serdata(11) Xor serdata(12) Xor serdata(13) Xor serdata(14) Xor serdata(15) Xor serdata(16) Xor serdata(17) Xor serdata(18) Xor serdata(19) Xor serdata(20) Xor serdata(21) Xor serdata(22) Xor serdata(23) Xor serdata(24) Xor serdata(25) Xor serdata(26) Xor serdata(27) Xor serdata(28) Xor serdata(29) Xor serdata(30)

        ' All three checks must hold; a single differing byte among 0 to 30 always changes the
        ' byte 31 XOR.
        If (serdata(7) = ser_crc) And (serdata(24) = res) And (serdata(31) = i) Then
            Return True
        Else

            Return False
        End If
    End Function

    ' Writes the unit's own serial, as its USB descriptor gives it, into the four 0xFC slots.
    Public Sub GenerateSerialNumber()
        Dim ser As Byte() = Core.AppGlobals.SpiTransfer.ReadSerial()
        For slot As UShort = 0 To 3
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HFC, ser, slot, 0)
        Next
    End Sub
    ''' <summary>
    ''' Runs when the programmer connects. It reads an 8-byte status block, repairs the four serial
    ''' slots of request 0xFC, saves slot 0 to UARTserial.bin, reports the status bytes and sets
    ''' usbconnect. If no valid serial is found anywhere, it reports activation messages, calls
    ''' ReqSerNum(1) and read_ser, clears usbconnect and jumps to exit1, skipping everything after.
    ''' </summary>
    Public Sub garrilin_connect_normal_mode()
        Dim status As Byte()
        Dim status_command9012 As Byte
        Dim read_ser_comm As Byte()
        Dim cheack_serial As Boolean
        Dim chip_id As String
        Dim ser1(&H1F) As Byte
        Dim ser2(&H1F) As Byte
        Dim ser3(&H1F) As Byte
        Dim ser4(&H1F) As Byte

        status_command9012 = 0
        status = New Byte(7) {}
        chip_id = ""
        cheack_serial = False

        ' Status byte 0 is the revision, byte 6 the protect flag and byte 7 the firmware mode, all
        ' used at the end of this method.
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HFE, status, &H0, 0)

        If writeserial = True Then
            Application.DoEvents()
            Thread.Sleep(250)
            GenerateSerialNumber()
            writeserial = False
        End If
        PrintConsole(Messages.LogMessages.ProgrammerConnected)
        Try
            ' The Try covers both a missing updatetxt and an empty one; either way nothing is
            ' printed and connect goes on.
            If (updatetxt(0) > 87) Then
                PrintConsole(System.Text.Encoding.UTF8.GetString(updatetxt))
            End If
        Catch ex As Exception

        End Try
        RequestRestoreSerialToolStripMenuItem.Visible = False
        read_ser_comm = Core.AppGlobals.SpiTransfer.ReadSerial()

        ' The read's return value is converted to Boolean, so any nonzero count counts as success.
        ' If it fails, no slot is repaired and the method goes on with the serial buffer as it
        ' stands.
        cheack_serial = Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HFC, serial, &H0, 0)
        If cheack_serial Then

            ' Slot 0 counts only when it is valid and its byte 0 is nonzero; it then becomes the
            ' source that repairs slots 1 to 3.
            If SerialNumValid(serial) And (Not serial(0) = 0) Then
                PrintConsole(Messages.LogMessages.SerialNumberOk)

                ' Each of slots 1 to 3 is rewritten from slot 0 when it fails SerialNumValid; the
                ' byte 0 test is not applied to these backup slots.
                cheack_serial = Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HFC, ser1, &H1, 0)
                If SerialNumValid(ser1) Then
                Else
                    Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HFC, serial, &H1, 0)
                End If
                cheack_serial = Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HFC, ser2, &H2, 0)
                If SerialNumValid(ser2) Then
                Else
                    Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HFC, serial, &H2, 0)
                End If
                cheack_serial = Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HFC, ser3, &H3, 0)
                If SerialNumValid(ser3) Then
                Else
                    Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HFC, serial, &H3, 0)
                End If
            Else

                ' With slot 0 bad, the slots are tried in the order 1, 2, 3, then the USB
                ' descriptor serial. The first valid one is copied into every lower-numbered slot,
                ' and the higher slots are left as they are.
                cheack_serial = Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HFC, ser1, &H1, 0)
                If cheack_serial Then
                    If SerialNumValid(ser1) And (Not ser1(0) = 0) Then
                        PrintConsole(Messages.LogMessages.SerialNumberOk)

                        ' A valid slot 1 restores slot 0 only; slots 2 and 3 are not checked on
                        ' this path.
                        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HFC, ser1, &H0, 0)
                    Else
                        cheack_serial = Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HFC, ser2, &H2, 0)
                        If cheack_serial Then
                            If SerialNumValid(ser2) And (Not ser2(0) = 0) Then
                                PrintConsole(Messages.LogMessages.SerialNumberOk)

                                Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HFC, ser2, &H0, 0)
                                Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HFC, ser2, &H1, 0)
                            Else
                                cheack_serial = Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HFC, ser3, &H3, 0)
                                If cheack_serial Then
                                    If SerialNumValid(ser3) And (Not ser3(0) = 0) Then
                                        PrintConsole(Messages.LogMessages.SerialNumberOk)

                                        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HFC, ser3, &H0, 0)
                                        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HFC, ser3, &H1, 0)
                                        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HFC, ser3, &H2, 0)
                                    Else
                                        ' This is the last source tried: the serial the unit
                                        ' reports through its USB descriptor, copied into all four
                                        ' slots when it is valid.
                                        read_ser_comm = Core.AppGlobals.SpiTransfer.ReadSerial()
                                        If SerialNumValid(read_ser_comm) And (Not read_ser_comm(0) = 0) Then
                                            PrintConsole(Messages.LogMessages.SerialNumberOk)

                                            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HFC, read_ser_comm, &H0, 0)
                                            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HFC, read_ser_comm, &H1, 0)
                                            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HFC, read_ser_comm, &H2, 0)
                                            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HFC, read_ser_comm, &H3, 0)
                                        Else
                                            PrintConsole(Messages.LogMessages.SerialNumberInvalid)
                                            PrintConsole(Messages.LogMessages.ProgrammerNotActivated)
                                            PrintConsole(Resources2.StringTable.GetString(28202))
                                            ' With no valid serial in any slot or in the
                                            ' descriptor, usbconnect is cleared and the GoTo skips
                                            ' the file save, the status report and
                                            ' NotifyUsbConnection.
                                            ReqSerNum(1)
                                            read_ser()
                                            usbconnect = False
                                            GoTo exit1
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        Dim l As Integer
        For l = 0 To 31
            If serial(l) < &H10 Then
                chip_id = chip_id & Resources2.StringTable.GetString(960) & Hex(serial(l))
            Else
                chip_id = chip_id & Hex(serial(l))
            End If
        Next
        ' Slot 0 is read again so that serial holds whatever the repair wrote. It is saved only if
        ' valid, and FileMode.Create replaces any earlier UARTserial.bin with the 32 raw bytes.
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HFC, serial, &H0, 0)
        If SerialNumValid(serial) Then
            Dim seriale As New System.IO.FileStream(Application.StartupPath & "\UARTserial.bin", IO.FileMode.Create)
            Dim writeseriale As System.IO.BinaryWriter
            writeseriale = New BinaryWriter(seriale)
            writeseriale.Write(serial)
            writeseriale.Close()
            seriale.Close()
        End If

        ' A status byte 6 of 1 is reported as a protected chip.
        If status(6) = 1 Then
            PrintConsole("Chip Protect")

        End If
        PrintConsole("Chip's revision: " & status(0))
        revision = status(0)
        ' Revision 6 is the only value that sets IsReconnectPending; any other revision clears it.
        If status(0) = 6 Then
            PrintConsole("2014 Revision")
            Core.AppGlobals.IsReconnectPending = True
        Else
            Core.AppGlobals.IsReconnectPending = False
        End If
        ' Status byte 7 picks the mode message: 1 is programmer mode, 2 is USB-SPI mode, and any
        ' other value is reported as transceiver mode.
        If status(7) = 1 Then
            PrintConsole(Messages.LogMessages.ProgrammerModeFirmware)
        ElseIf status(7) <> 2 Then
            PrintConsole("Firmware is running in transceiver mode")
        End If
        If status(7) = 2 Then
            PrintConsole("Firmware is running in USB-SPI mode")
        End If
        ' usbconnect is set only on this path, after the serial check succeeded, and
        ' NotifyUsbConnection(3) follows it.
        usbconnect = True
        NotifyUsbConnection(3)
exit1:
    End Sub
End Class
