' Runs the blank-check and verify actions for the connected chip, and supplies the erase, blank
' and verify steps used when writing a KB9012. Both button handlers require usbconnect. They then
' dispatch on ComboBox1's index and the checked radio button, either to an inline loop over 1024
' blocks of 128 bytes read with request &H91, or to chip-specific routines that take a size or a
' request code. The verify paths compare against the shared dataopen buffer, and CheckErasedMemory
' reports its outcome through the shared errorrd flag. read_ser gathers four 32-byte reads of
' request &HFC into one 128-byte block, encrypts it and saves it as mbser.bin beside the
' executable, while the three garrilin_ handlers update the connection flags.
Imports System.IO
Partial Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' Cleared together with usbconnect when the device disconnects in normal mode.
    ''' </summary>
    Public nuvotonACT As Boolean
    ''' <summary>
    ''' Set when the device enters DFU mode and cleared when it leaves it; nothing shown here reads
    ''' it.
    ''' </summary>
    Public IsUsbDfuConnected As Boolean


    ''' <summary>
    ''' Request &amp;HFC is read four times, with index 0 to 3, each read filling its own 32-byte
    ''' buffer. The four are packed in that order at offsets 0, 32, 64 and 96 of the 128-byte
    ''' databuffer before it is encrypted and written out.
    ''' </summary>
    Public Sub read_ser()
        Dim FS As FileStream
        Dim BW As BinaryWriter
        Dim databuffer(127) As Byte
        Dim SerLM(31) As Byte
        Dim SerLR(31) As Byte
        Dim SerRM(31) As Byte
        Dim SerRR(31) As Byte
        Dim stroka As String = ""
        Dim stroka1 As String = ""
        Dim stroka2 As String = ""
        Dim stroka3 As String = ""
        Dim stroka4 As String = ""
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HFC, SerLM, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HFC, SerLR, 1, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HFC, SerRM, 2, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HFC, SerRR, 3, 0)
        Array.Copy(SerLM, 0, databuffer, 0, 32)
        Array.Copy(SerLR, 0, databuffer, 32, 32)
        Array.Copy(SerRM, 0, databuffer, 64, 32)
        Array.Copy(SerRR, 0, databuffer, 96, 32)
        ' Each 32-byte read is also rendered as a 64-character hex string, with a leading zero
        ' added for bytes below 16 so every byte takes two digits; 10 becomes "0A".
        For i As Integer = 0 To 31
            If (SerLM(i)) < 16 Then
                stroka += "0" + Hex(SerLM(i))
            Else
                stroka += Hex(SerLM(i))
            End If
        Next
        For i As Integer = 0 To 31
            If (SerLR(i)) < 16 Then
                stroka1 += "0" + Hex(SerLR(i))
            Else
                stroka1 += Hex(SerLR(i))
            End If
        Next
        For i As Integer = 0 To 31
            If (SerRM(i)) < 16 Then
                stroka2 += "0" + Hex(SerRM(i))
            Else
                stroka2 += Hex(SerRM(i))
            End If
        Next
        For i As Integer = 0 To 31
            If (SerRR(i)) < 16 Then
                stroka3 += "0" + Hex(SerRR(i))
            Else
                stroka3 += Hex(SerRR(i))
            End If
        Next
        ' If the encryption throws, the exception is swallowed and databuffer keeps the
        ' unencrypted 128 bytes, so the file is still written.
        Try
            Dim enkey As String = "Ariston cen aldiq 7000 manat,amma alkel qizlar asmir bizi ASILTI TAKI "
            Dim wrapper As New Simple3Des(enkey)
            Dim ENCRIPKEY() As Byte = wrapper.EncryptData(databuffer)
            databuffer = ENCRIPKEY
        Catch ex As Exception
        End Try
        ' FileMode.Create replaces any earlier mbser.bin in the startup folder.
        FS = New FileStream(Application.StartupPath + "\mbser.bin", FileMode.Create)
        BW = New BinaryWriter(FS)
        BW.Write(databuffer)
        BW.Close()
        FS.Close()
    End Sub

    ''' <summary>
    ''' Clearing usbconnect makes both button handlers print PleaseWaiteConnect instead of touching
    ''' the chip until a new connection sets it again.
    ''' </summary>
    Public Sub garrilin_disconnect_normal_mode()
        PrintConsole(Messages.LogMessages.DisconnectDevice)
        usbconnect = False
        nuvotonACT = False
        NotifyUsbConnection(3)
        ReqSerNum(4)
    End Sub
    ''' <summary>
    ''' Entering DFU mode only logs and sets IsUsbDfuConnected; usbconnect is left as it is.
    ''' </summary>
    Public Sub garrilin_connect_dfu_mode()
        PrintConsole(Messages.LogMessages.WaitDFUmode)
        IsUsbDfuConnected = True
    End Sub
    Public Sub garrilin_disconnect_dfu_mode()
        PrintConsole(Messages.LogMessages.DisconnectDevice)
        IsUsbDfuConnected = False
    End Sub

    ''' <summary>
    ''' Nothing runs unless usbconnect is set. ComboBox1 index 0 with RadioButton1 or RadioButton3
    ''' runs the inline KB9012 loop, only when connect9012 is set. Index 0 with RadioButton2 calls
    ''' BlanckCheckSpi with request &amp;H81 and index 1 calls it with &amp;H80, in both cases only
    ''' when SpiSize is nonzero. Indexes 2, 3 and 4 go to the RTD2120, MEC1609 and ITE routines.
    ''' </summary>
    Private Sub BlankCheckClick(sender As Object, e As EventArgs) Handles Button10.Click
        If usbconnect = True Then
            If (ComboBox1.SelectedIndex = 0 And RadioButton1.Checked) Or (ComboBox1.SelectedIndex = 0 And RadioButton3.Checked) Then
                If connect9012 = True Then
                    Dim i As Byte
                    Dim ii As Integer
                    Dim proc As Byte = 0
                    Dim databuffer(127) As Byte
                    ' With Maximum at 1023, setting Value to the block number ii fills the bar
                    ' exactly on the last block.
                    ToolStripProgressBar1.Maximum = 1023
                    ToolStripProgressBar1.ForeColor = Color.Green
                    ToolStripProgressBar1.Maximum = 1023
                    Dim stroka As String
                    stroka = Messages.LogMessages.StartBlanck & Now
                    PrintConsole(stroka)
                    ' 1024 blocks of 128 bytes cover 131072 bytes; each block number ii is passed
                    ' as the read index of request &H91.
                    For ii = 0 To 1023
                        Application.DoEvents()
                        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&H91, databuffer, ii, 0)
                        ToolStripProgressBar1.Value = ii
                        ' proc is a Byte, so the Double result is rounded on assignment: ii = 512
                        ' gives 512 / 1023 * 100 ≈ 50.05, shown as 50%, and ii = 1023 gives 100%.
                        proc = ii / 1023 * 100
                        ToolStripStatusLabel1.Text = proc & "%"
                        For i = 0 To 127
                            Application.DoEvents()
                            If databuffer(i) <> 0 Then
                                PrintConsole(vbTab & "Blank Check ERROR: page - " & ii & " byte - " & i)
                                ' The jump lands on the label at the end of the Sub, so the first
                                ' nonzero byte stops the check, skips the success messages and
                                ' also skips every later branch.
                                GoTo 100
                            End If
                        Next
                    Next
                    stroka = Messages.LogMessages.BlanckOK & Now
                    PrintConsole(stroka)
                    PrintConsole(Messages.LogMessages.SuccsesBlank)
                Else
                    PrintConsole(Messages.LogMessages.SelectDevice)
                End If
            End If
            If RadioButton2.Checked And ComboBox1.SelectedIndex = 0 Then
                If Not SpiSize = 0 Then
                    BlanckCheckSpi(SpiSize, &H81)
                End If
            End If
            If ComboBox1.SelectedIndex = 1 Then
                If Not SpiSize = 0 Then
                    BlanckCheckSpi(SpiSize, &H80)
                End If
            End If
            If RadioButton11.Checked And ComboBox1.SelectedIndex = 2 Then
                BlanckCheckRTD2120()
            End If
            ' The three MEC1609 choices differ only in the argument passed: &H2FF, &H3FF or &H47F.
            If RadioButton12.Checked And ComboBox1.SelectedIndex = 3 Then
                BlanckCheck_MEC1609(&H2FF)
            End If
            If RadioButton14.Checked And ComboBox1.SelectedIndex = 3 Then
                BlanckCheck_MEC1609(&H3FF)
            End If
            If RadioButton15.Checked And ComboBox1.SelectedIndex = 3 Then
                BlanckCheck_MEC1609(&H47F)
            End If
            If ComboBox1.SelectedIndex = 4 Then
                If IsIte8580 = True Then
                    BlankCheckITEint80()
                Else
                    BlankCheckITEint()
                End If
            End If
        Else
            PrintConsole(Messages.LogMessages.PleaseWaiteConnect)
        End If
100:
    End Sub
    ''' <summary>
    ''' Uses the same dispatch as BlankCheckClick, plus index 5, which calls thisdataiscompare. The
    ''' inline KB9012 loop also requires file_open and compares each block it reads with dataopen.
    ''' </summary>
    Private Sub VerifyClick(sender As Object, e As EventArgs) Handles Button12.Click
        If usbconnect = True Then
            Dim i As Byte
            Dim ii As Integer
            Dim iii As Byte
            Dim proc As Byte
            Dim dataps As Integer
            Dim databuffer() As Byte
            Dim stroka As String

            If (ComboBox1.SelectedIndex = 0 And RadioButton1.Checked) Or (ComboBox1.SelectedIndex = 0 And RadioButton3.Checked) Then
                If connect9012 = True Then
                    If file_open = True Then
                        proc = 0
                        dataps = 0
                        iii = 0
                        ReDim databuffer(127)
                        ToolStripProgressBar1.Maximum = 1023
                        ToolStripProgressBar1.ForeColor = Color.Green
                        stroka = "Verify start: " & Now
                        PrintConsole(stroka)
                        For ii = 0 To 1023
                            Application.DoEvents()
                            ' dataps is the offset of block ii in dataopen, so block 3 starts at
                            ' 384. The last byte checked is 128 * 1023 + 127 = 131071, so dataopen
                            ' must hold at least &H20000 bytes.
                            dataps = 128 * ii
                            Core.AppGlobals.SpiTransfer.USB_Setup_Read(&H91, databuffer, ii, 0)
                            ToolStripProgressBar1.Value = ii
                            proc = ii / 1023 * 100
                            ToolStripStatusLabel1.Text = proc & "%"
                            For i = 0 To 127
                                Application.DoEvents()
                                If databuffer(i) <> dataopen(dataps + i) Then
                                    PrintConsole(vbTab & "Verify ERROR: page - " & ii & " byte - " & i)
                                    PrintConsole("Try Again!")
                                    ' As in BlankCheckClick, the first mismatch ends the whole
                                    ' Sub, so no later branch runs.
                                    GoTo 100
                                End If
                            Next
                        Next
                        stroka = "Verify end: " & Now
                        PrintConsole(stroka)
                        PrintConsole("Verify successful!")
                    Else
                        PrintConsole("Please open a file!")
                    End If
                Else
                    PrintConsole(Messages.LogMessages.SelectDevice)
                End If
            End If
            If RadioButton2.Checked And ComboBox1.SelectedIndex = 0 Then
                VerifySpi(dataopen, &H81)
            End If
            If ComboBox1.SelectedIndex = 1 Then
                VerifySpi(dataopen, &H80)

            End If
            If RadioButton11.Checked And ComboBox1.SelectedIndex = 2 Then
                VerifyRTD2120(dataopen)
            End If

            If RadioButton12.Checked And ComboBox1.SelectedIndex = 3 Then
                Verify_MEC1609(&H2FF)
            End If
            If RadioButton14.Checked And ComboBox1.SelectedIndex = 3 Then
                Verify_MEC1609(&H3FF)
            End If
            If RadioButton15.Checked And ComboBox1.SelectedIndex = 3 Then
                Verify_MEC1609(&H47F)
            End If
            ' &H20000 equals 131072, the same span the KB9012 loop covers.
            If ComboBox1.SelectedIndex = 4 Then
                If IsIte8580 = True Then
                    VerifyITE80(&H20000UI)
                Else
                    VerifyITEext(&H20000UI)
                End If
            End If
            If ComboBox1.SelectedIndex = 5 Then
                thisdataiscompare(&H20000UI)
            End If
        Else
            PrintConsole(Messages.LogMessages.PleaseWaiteConnect)
        End If
100:
    End Sub

    ''' <summary>
    ''' KB9012 erase step of Write: &amp;H93 puts &amp;H00 (blank for this chip) into all 1024 blocks of &amp;H80 bytes.
    ''' </summary>
    Public Sub EraseKB9012()
        Dim ii As Integer
        Dim proc As Byte
        Dim databuffer(127) As Byte
        ' This step checks neither usbconnect nor connect9012 itself; it goes straight to writing.
        ToolStripProgressBar1.Maximum = 1023
        PrintConsole("Erase start: " & Now)
        For ii = 0 To 1023
            Application.DoEvents()
            ' databuffer is never assigned after allocation, so each write sends its default
            ' zeros. The block index takes the same argument position as in the &H91 reads.
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&H93, databuffer, ii, 0)
            ToolStripProgressBar1.Value = ii
            proc = ii / 1023 * 100
            ToolStripStatusLabel1.Text = proc & "%"
        Next
        PrintConsole("Erase end: " & Now)
    End Sub

    ''' <summary>
    ''' KB9012 blank step of Write: the loop of BlankCheckClick; errorrd tells the caller the chip is not blank.
    ''' </summary>
    Public Sub CheckErasedMemory()
        Dim i As Byte
        Dim ii As Integer
        Dim proc As Byte
        Dim databuffer(127) As Byte
        ' errorrd is reset first so a True left by an earlier run cannot make a blank chip look
        ' non-blank. It turns True only at the first nonzero byte, after which the Sub returns at
        ' once without the success messages.
        errorrd = False
        ToolStripProgressBar1.Maximum = 1023
        PrintConsole(Messages.LogMessages.StartBlanck & Now)
        For ii = 0 To 1023
            Application.DoEvents()
            Core.AppGlobals.SpiTransfer.USB_Setup_Read(&H91, databuffer, ii, 0)
            ToolStripProgressBar1.Value = ii
            proc = ii / 1023 * 100
            ToolStripStatusLabel1.Text = proc & "%"
            ' Unlike BlankCheckClick, the inner loop does not call DoEvents, so the UI is pumped
            ' once per block.
            For i = 0 To 127
                If databuffer(i) <> 0 Then
                    PrintConsole(vbTab & "Blank Check ERROR: page - " & ii & " byte - " & i)
                    errorrd = True
                    Exit Sub
                End If
            Next
        Next
        PrintConsole(Messages.LogMessages.BlanckOK & Now)
        PrintConsole(Messages.LogMessages.SuccsesBlank)
    End Sub

    ''' <summary>
    ''' KB9012 verify step of Write: the loop of VerifyClick against dataopen.
    ''' </summary>
    Public Sub VerifyAgainstFile()
        Dim i As Byte
        Dim ii As Integer
        Dim proc As Byte
        Dim databuffer(127) As Byte
        ToolStripProgressBar1.Maximum = 1023
        PrintConsole("Verify start: " & Now)
        For ii = 0 To 1023
            Application.DoEvents()
            ' The same &H91 block read as in CheckErasedMemory, but each byte is compared with the
            ' file data rather than with zero.
            Core.AppGlobals.SpiTransfer.USB_Setup_Read(&H91, databuffer, ii, 0)
            ToolStripProgressBar1.Value = ii
            proc = ii / 1023 * 100
            ToolStripStatusLabel1.Text = proc & "%"
            For i = 0 To 127
                ' dataopen is indexed up to 131071 with no file_open check here, so it must
                ' already hold at least &H20000 bytes. A mismatch is reported only on the console,
                ' and errorrd is left unchanged.
                If databuffer(i) <> dataopen(128 * ii + i) Then
                    PrintConsole(vbTab & "Verify ERROR: page - " & ii & " byte - " & i)
                    PrintConsole("Try Again!")
                    Exit Sub
                End If
            Next
        Next
        PrintConsole("Verify end: " & Now)
        PrintConsole("Verify successful!")
    End Sub

End Class
