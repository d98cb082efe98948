' Handles the mode combo box and a set of device actions that talk to a USB-attached device
' through AppGlobals.SpiTransfer, using setup reads, setup writes and bare commands selected by
' request numbers. Mode selection checks the usbconnect field first. For two modes it reconciles
' two stored copies of a byte against the serial field before enabling the main action button.
' Several handlers move 64 KiB between the shared dataopen buffer and the device in fixed blocks,
' and the encrypt handler replaces that same buffer. BlanckCheckSpi and readspi share one bracket
' of commands around 16 KiB chunk reads.
Imports System.Text
Imports System.IO.Ports
Imports Core
Imports Timing
Imports Resources2
Imports Messages

Partial Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' Runs whenever the selected index changes, including when this method resets it to 0 without
    ''' a connection. That reset raises the event once more, which takes the same branch again and
    ''' stops because the index no longer changes. The index checks are separate Ifs, but an index
    ''' matches at most one.
    ''' </summary>
    Private Sub ApplyModeSelection(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim array1(7) As Byte

        If usbconnect = True Then

            ' Index 5 needs byte 0 of request 254 to be at least 6. Below that, string 30204 is
            ' printed and every action control is disabled.
            If ComboBox1.SelectedIndex = 5 Then
                AppGlobals.SpiTransfer.USB_Setup_Read(254, array1, 0, 0)

                If array1(0) >= 6 Then
                    Dim array2(7) As Byte
                    Dim array3(7) As Byte
                    Dim array4(7) As Byte
                    Dim array5(7) As Byte

                    ' Reads two copies of request 253 (values 1 and 2) plus the serial field; byte
                    ' 1 of each copy is compared with serial(4).
                    AppGlobals.SpiTransfer.USB_Setup_Read(253, array2, 1, 0)
                    AppGlobals.SpiTransfer.USB_Setup_Read(253, array3, 2, 0)
                    AppGlobals.SpiTransfer.USB_Setup_Read(252, serial, 0, 0)

                    ' When copy 1 matches and copy 2 differs, copy 1 is written to slot 2. When
                    ' only copy 2 matches, it is written to slot 1. When neither matches, nothing
                    ' is written.
                    If array2(1) = serial(4) Then

                        If array2(1) <> array3(1) Then
                            AppGlobals.SpiTransfer.USB_Setup_Write(253, array2, 2, 0)
                        End If
                    ElseIf array3(1) = serial(4) Then
                        AppGlobals.SpiTransfer.USB_Setup_Write(253, array3, 1, 0)
                    End If

                    ' Both slots are read again after the repair, so the check below sees the
                    ' device's state, not the local arrays. If the copies still disagree, neither
                    ' branch below runs, nothing is printed and the controls keep their earlier
                    ' state.
                    AppGlobals.SpiTransfer.USB_Setup_Read(253, array2, 1, 0)
                    AppGlobals.SpiTransfer.USB_Setup_Read(253, array3, 2, 0)

                    If array2(1) = array3(1) Then
                        AppGlobals.SpiTransfer.USB_Setup_Read(252, serial, 0, 0)

                        If array2(1) = serial(4) Then
                            ' Accepted path: command 143 with value 0 is sent, Button13 becomes
                            ' the only enabled action, and SendDeviceConfig runs only after the
                            ' controls are locked.
                            AppGlobals.SpiTransfer.USB_Setup_Write_CMD(143, 0, 0)
                            PrintConsole(StringTable.GetString(29962))
                            Button13.Text = StringTable.GetString(30014)
                            RadioButton1.Enabled = False
                            RadioButton2.Enabled = False
                            RadioButton3.Enabled = False
                            RadioButton11.Enabled = False
                            RadioButton12.Enabled = False
                            RadioButton13.Enabled = False
                            RadioButton14.Enabled = False
                            Button8.Enabled = False
                            Button9.Enabled = False
                            Button10.Enabled = False
                            Button11.Enabled = False
                            Button12.Enabled = False
                            Button13.Enabled = True
                            Button52.Visible = False

                            SendDeviceConfig()
                            PrintConsole(StringTable.GetString(29476))
                            PrintConsole(StringTable.GetString(29546))
                        Else
                            ' Copies agree but do not match serial(4): three messages are printed
                            ' and every action control, Button13 included, is disabled.
                            PrintConsole(StringTable.GetString(30040))
                            PrintConsole(StringTable.GetString(30096))
                            PrintConsole(StringTable.GetString(30172))
                            RadioButton1.Enabled = False
                            RadioButton2.Enabled = False
                            RadioButton3.Enabled = False
                            RadioButton11.Enabled = False
                            RadioButton12.Enabled = False
                            RadioButton13.Enabled = False
                            RadioButton14.Enabled = False
                            Button8.Enabled = False
                            Button9.Enabled = False
                            Button10.Enabled = False
                            Button11.Enabled = False
                            Button12.Enabled = False
                            Button13.Enabled = False
                            Button52.Visible = False
                            Button13.Text = StringTable.GetString(30014)

                        End If

                    End If
                Else
                    PrintConsole(StringTable.GetString(30204))

                    RadioButton1.Enabled = False
                    RadioButton2.Enabled = False
                    RadioButton3.Enabled = False
                    RadioButton11.Enabled = False
                    RadioButton12.Enabled = False
                    RadioButton13.Enabled = False
                    RadioButton14.Enabled = False
                    Button8.Enabled = False
                    Button9.Enabled = False
                    Button10.Enabled = False
                    Button11.Enabled = False
                    Button12.Enabled = False
                    Button13.Enabled = False
                    Button52.Visible = False
                    Button13.Text = StringTable.GetString(30014)
                End If
            End If

            ' Index 4 repeats the index 5 reconciliation on byte 0 of the two copies instead of
            ' byte 1, without the request 254 check and without calling SendDeviceConfig. Example:
            ' copies starting 7 and 9 with serial(4) = 9 means copy 1 fails and copy 2 matches.
            ' Copy 2 is written to slot 1, both reads then return 9, and Button13 is enabled.
            If ComboBox1.SelectedIndex = 4 Then
                Dim array2(7) As Byte
                Dim array3(7) As Byte
                Dim array4(7) As Byte
                Dim array5(7) As Byte

                AppGlobals.SpiTransfer.USB_Setup_Read(253, array2, 1, 0)
                AppGlobals.SpiTransfer.USB_Setup_Read(253, array3, 2, 0)
                AppGlobals.SpiTransfer.USB_Setup_Read(252, serial, 0, 0)

                If array2(0) = serial(4) Then

                    If array2(0) <> array3(0) Then
                        AppGlobals.SpiTransfer.USB_Setup_Write(253, array2, 2, 0)
                    End If
                ElseIf array3(0) = serial(4) Then
                    AppGlobals.SpiTransfer.USB_Setup_Write(253, array3, 1, 0)

                End If
                AppGlobals.SpiTransfer.USB_Setup_Read(253, array2, 1, 0)
                AppGlobals.SpiTransfer.USB_Setup_Read(253, array3, 2, 0)

                If array2(0) = array3(0) Then
                    AppGlobals.SpiTransfer.USB_Setup_Read(252, serial, 0, 0)

                    If array2(0) = serial(4) Then
                        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(143, 0, 0)
                        PrintConsole(StringTable.GetString(30328))
                        Button13.Text = StringTable.GetString(30014)
                        RadioButton1.Enabled = False
                        RadioButton2.Enabled = False
                        RadioButton3.Enabled = False
                        RadioButton11.Enabled = False
                        RadioButton12.Enabled = False
                        RadioButton13.Enabled = False
                        RadioButton14.Enabled = False
                        Button8.Enabled = False
                        Button9.Enabled = False
                        Button10.Enabled = False
                        Button11.Enabled = False
                        Button12.Enabled = False
                        Button13.Enabled = True
                        Button52.Visible = False
                    Else
                        PrintConsole(StringTable.GetString(30372))
                        PrintConsole(StringTable.GetString(30096))
                        PrintConsole(StringTable.GetString(30172))
                        RadioButton1.Enabled = False
                        RadioButton2.Enabled = False
                        RadioButton3.Enabled = False
                        RadioButton11.Enabled = False
                        RadioButton12.Enabled = False
                        RadioButton13.Enabled = False
                        RadioButton14.Enabled = False
                        Button8.Enabled = False
                        Button9.Enabled = False
                        Button10.Enabled = False
                        Button11.Enabled = False
                        Button12.Enabled = False
                        Button13.Enabled = False
                        Button52.Visible = False
                        Button13.Text = StringTable.GetString(30014)
                    End If
                End If
            End If

            ' Indexes 0 to 3 each send command 143 with value 0 and then differ only in which
            ' controls they enable. None of them touches RadioButton13, and only index 0 hides
            ' Button52, so those controls keep the state left by earlier selections.
            If ComboBox1.SelectedIndex = 3 Then
                AppGlobals.SpiTransfer.USB_Setup_Write_CMD(143, 0, 0)
                PrintConsole(StringTable.GetString(30420))
                Button13.Text = StringTable.GetString(30014)
                RadioButton1.Enabled = False
                RadioButton2.Enabled = False
                RadioButton3.Enabled = False
                RadioButton11.Enabled = False
                RadioButton12.Enabled = True
                RadioButton14.Enabled = True
                ' Checking RadioButton12 gives mode 3 a default between the two radio buttons it
                ' enables.
                RadioButton12.Checked = True
                Button8.Enabled = False
                Button9.Enabled = False
                Button10.Enabled = False
                Button11.Enabled = False
                Button12.Enabled = False
                Button13.Enabled = True
            End If
            If ComboBox1.SelectedIndex = 2 Then
                AppGlobals.SpiTransfer.USB_Setup_Write_CMD(143, 0, 0)
                PrintConsole(StringTable.GetString(30464))
                ' Mode 2 clears and disables Button13, leaving RadioButton11 as its only enabled
                ' control.
                Button13.Text = ""
                RadioButton1.Enabled = False
                RadioButton2.Enabled = False
                RadioButton3.Enabled = False
                RadioButton11.Enabled = True
                RadioButton12.Enabled = False
                RadioButton14.Enabled = False
                Button8.Enabled = False
                Button9.Enabled = False
                Button10.Enabled = False
                Button11.Enabled = False
                Button12.Enabled = False
                Button13.Enabled = False
            End If
            If ComboBox1.SelectedIndex = 1 Then
                AppGlobals.SpiTransfer.USB_Setup_Write_CMD(143, 0, 0)
                PrintConsole(StringTable.GetString(30508))
                Button13.Text = LogMessages.Mode1ButtonText
                RadioButton1.Enabled = False
                RadioButton2.Enabled = False
                RadioButton3.Enabled = False
                RadioButton11.Enabled = False
                RadioButton12.Enabled = False
                RadioButton14.Enabled = False
                Button8.Enabled = False
                Button9.Enabled = False
                Button10.Enabled = False
                Button11.Enabled = False
                Button12.Enabled = False
                Button13.Enabled = True
            End If
            If ComboBox1.SelectedIndex = 0 Then
                AppGlobals.SpiTransfer.USB_Setup_Write_CMD(143, 0, 0)
                PrintConsole(StringTable.GetString(30552))
                Button13.Text = LogMessages.Mode0ButtonText
                RadioButton1.Enabled = True
                RadioButton2.Enabled = True
                RadioButton3.Enabled = True
                RadioButton12.Enabled = False
                RadioButton14.Enabled = False
                RadioButton11.Enabled = False
                Button52.Visible = False
                Button8.Enabled = False
                Button9.Enabled = False
                Button10.Enabled = False
                Button11.Enabled = False
                Button12.Enabled = False
                Button13.Enabled = True
            End If

        Else
            ' Without a connection, the selection is forced back to 0 and every action control is
            ' disabled, whatever index was picked.
            PrintConsole(LogMessages.DeviceNotConnected)
            ComboBox1.SelectedIndex = 0
            RadioButton1.Enabled = False
            RadioButton2.Enabled = False
            RadioButton3.Enabled = False
            RadioButton11.Enabled = False
            RadioButton12.Enabled = False
            RadioButton14.Enabled = False
            Button52.Visible = False
            Button8.Enabled = False
            Button9.Enabled = False
            Button10.Enabled = False
            Button11.Enabled = False
            Button12.Enabled = False
            Button13.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Reads 256 blocks of 256 bytes with request 137 into a fresh 65536-byte dataopen. Each block
    ''' address is split across the two 16-bit request fields: its low byte goes into the value with
    ''' high byte 80, and its high byte goes into the index with high byte 2.
    ''' </summary>
    Public Sub Button2_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim percent As Byte = 0
        dataopen = New Byte(65535) {}
        Dim data4(4) As Byte
        Dim buf_spi(1) As Byte
        Dim count2(0) As Byte
        Dim requestIndex As UInt16 = 0
        Dim requestValue As UInt16 = 0
        Dim indexBytes(1) As Byte
        Dim valueBytes(1) As Byte
        Dim blockAddress As UInt16 = 0
        Dim blockData(255) As Byte
        PrintConsole(LogMessages.OperationStart + Now())
        valueBytes(1) = 80
        indexBytes(1) = 2
        ToolStripProgressBar1.Maximum = 255
        ToolStripProgressBar1.ForeColor = Color.Green
        For i = 0 To 255
            ' DoEvents keeps the form repainting between blocks, but it also lets other handlers,
            ' including this one, run before the loop finishes.
            System.Windows.Forms.Application.DoEvents()
            ' Example: i = 3 gives 768 (&H0300), so requestValue is &H5000 (20480) and
            ' requestIndex is &H0203 (515). The largest address, 65280, still fits in UInt16, and
            ' both fields stay below 32768, so the Int16 results convert without overflow.
            blockAddress = 256 * i
            buf_spi = BitConverter.GetBytes(blockAddress)
            valueBytes(0) = buf_spi(0)
            indexBytes(0) = buf_spi(1)
            requestValue = BitConverter.ToInt16(valueBytes, 0)
            requestIndex = BitConverter.ToInt16(indexBytes, 0)
            AppGlobals.SpiTransfer.USB_Setup_Read(137, blockData, requestValue, requestIndex)
            ' blockData is reused for each block, so the copy must happen before the next read
            ' overwrites it.
            Array.Copy(blockData, 0, dataopen, blockAddress, 256)
            ToolStripProgressBar1.Value = i
            ' VB's / yields a Double, so the fraction is not truncated; i = 128 gives 50.196,
            ' which becomes 50 when stored in the Byte.
            percent = i / 255 * 100
            ToolStripStatusLabel1.Text = CStr(percent) + StringTable.GetString(27086)
        Next
        PrintConsole(StringTable.GetString(30596) + Now())
        hex_viwer(dataopen, 0, 255)
    End Sub

    Private Sub EncryptBufferWithPassword(ByVal sender As Object, ByVal e As EventArgs)

        ' InputBox returns an empty string when cancelled, and then nothing is encrypted.
        Dim text As String = InputBox(StringTable.GetString(30634), "", "")
        If text = "" Then Return

        Try
            ' Simple3Des is keyed by the entered text. Once dataopen is replaced, Button4_Click_1
            ' sends the encrypted bytes instead of the plain ones.
            Dim encod As New Simple3Des(text)

            ' dataopen is replaced only after EncryptData returns. If anything throws, the
            ' message is shown and the buffer keeps its previous contents.
            dataopen = encod.EncryptData(dataopen)

            text = StringTable.GetString(30680)
        Catch ex As Exception
            PrintConsole(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Sends dataopen to the device as 512 blocks of 128 bytes with request 137. dataopen must
    ''' therefore hold at least 65536 bytes, or Array.Copy throws on the first short block.
    ''' </summary>
    Public Sub Button4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim count2(0) As Byte
        Dim blockAddress As UInt16 = 0
        Dim buf_spi(1) As Byte
        Dim pv3 As Byte = 0
        Dim pv4 As Byte = 0
        Dim ind2 As Short = 0
        Dim blockData(127) As Byte
        Dim ind3(0) As Byte
        Dim requestIndex As UInt16 = 0
        Dim requestValue As UInt16 = 0
        Dim ind As Byte = 0
        Dim indexBytes(1) As Byte
        Dim valueBytes(1) As Byte
        blockData(0) = 127
        PrintConsole(LogMessages.OperationStart + Now())
        valueBytes(1) = 80
        indexBytes(1) = 2
        ind = 128
        For i = 0 To 511
            System.Windows.Forms.Application.DoEvents()
            ' Same address split as the read handler, with 128-byte steps: i = 3 gives 384
            ' (&H0180), so requestValue is &H5080 and requestIndex is &H0201. The last block
            ' starts at 65408.
            blockAddress = ind * i
            buf_spi = BitConverter.GetBytes(blockAddress)
            valueBytes(0) = buf_spi(0)
            indexBytes(0) = buf_spi(1)
            requestValue = BitConverter.ToInt16(valueBytes, 0)
            requestIndex = BitConverter.ToInt16(indexBytes, 0)
            Array.Copy(dataopen, blockAddress, blockData, 0, ind)
            AppGlobals.SpiTransfer.USB_Setup_Write(137, blockData, requestValue, requestIndex)
            ' Request 141 is read after every block into the same one-byte buffer, so only the
            ' value after the final block reaches the console.
            AppGlobals.SpiTransfer.USB_Setup_Read(141, count2, 0, 0)
        Next
        PrintConsole(StringTable.GetString(30596) + Now())

        PrintConsole(count2(0))
    End Sub

    ''' <summary>
    ''' Replaces dataopen with a 128-byte buffer filled by a single request 137 read at value
    ''' &amp;H5000 and index 256, then prints one byte from request 141.
    ''' </summary>
    Private Sub ReadSmallBlock(ByVal sender As Object, ByVal e As EventArgs)
        dataopen = New Byte(127) {}
        Dim cc(0) As Byte
        AppGlobals.SpiTransfer.USB_Setup_Read(137, dataopen, &H5000, 256)
        AppGlobals.SpiTransfer.USB_Setup_Read(141, cc, 0, 0)
        PrintConsole(cc(0))
        hex_viwer(dataopen, 0, 255)
    End Sub
    ''' <summary>
    ''' Sends command 134 with value 1. BlanckCheckSpi and readspi send the same command with 1
    ''' before their reads and with 0 after.
    ''' </summary>
    Private Sub ActivateSpiMode(ByVal sender As Object, ByVal e As EventArgs)
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(134, 1, 0)

    End Sub
    Private Sub DeactivateSpiMode(ByVal sender As Object, ByVal e As EventArgs)
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(134, 0, 0)
    End Sub
    ''' <summary>
    ''' Sends request 138 with two zero bytes at value &amp;H5000 and index 10. It then reads
    ''' request 138 back into a fresh 10-byte dataopen, replacing whatever buffer was there.
    ''' </summary>
    Private Sub WriteIdentifier(ByVal sender As Object, ByVal e As EventArgs)

        dataopen = New Byte(9) {}
        AppGlobals.SpiTransfer.USB_Setup_Write(138, New Byte(1) {}, &H5000, 10)
        AppGlobals.SpiTransfer.USB_Setup_Read(138, dataopen, 0, 0)
        PrintConsole(StringTable.GetString(7474))
    End Sub
    ''' <summary>
    ''' Sends command 139 with zero value and index; nothing is read back.
    ''' </summary>
    Private Sub ResetDevice(ByVal sender As Object, ByVal e As EventArgs)
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(139, 0, 0)
    End Sub
    ''' <summary>
    ''' Each dialog handler opens its form modally only while usbconnect is True. ShowDialog(Me)
    ''' blocks the handler until the dialog closes, and My.Forms returns the same default instance
    ''' on each call.
    ''' </summary>
    Private Sub ShowAddDeviceDialog(ByVal sender As Object, ByVal e As EventArgs)

        If usbconnect = True Then

            My.Forms.nuvoton.ShowDialog(Me)

        Else
            PrintConsole(LogMessages.DeviceNotConnected)
        End If

    End Sub

    Private Sub ShowDeviceDialog(ByVal sender As Object, ByVal e As EventArgs) Handles Button16.Click
        If usbconnect = True Then

            My.Forms.Registers.ShowDialog(Me)

        Else
            PrintConsole(LogMessages.DeviceNotConnected)
        End If
    End Sub

    Private Sub ShowLockDialog(ByVal sender As Object, ByVal e As EventArgs) Handles Button37.Click
        If usbconnect = True Then
            My.Forms.StatusRegisterForm.ShowDialog(Me)
        Else
            PrintConsole(LogMessages.DeviceNotConnected)
        End If
    End Sub

    Private Sub ShowMfrc522Dialog(ByVal sender As Object, ByVal e As EventArgs) Handles MFRC522ToolStripMenuItem.Click
        If usbconnect = True Then
            My.Forms.MFRC522.ShowDialog(Me)
        Else
            PrintConsole(LogMessages.DeviceNotConnected)
        End If
    End Sub

    ''' <summary>
    ''' Treats the chip as blank only if every byte read is &amp;HFF. SizeSpi should be a positive
    ''' multiple of 16384, since the chunk count is SizeSpi / 16384; for example, 1048576 gives 64
    ''' chunks and a progress maximum of 63.
    ''' </summary>
    Public Sub BlanckCheckSpi(ByVal SizeSpi As Integer, ByVal speed_spi As Byte)
        Dim percent As Byte = 0
        Dim buf As String = 0
        ToolStripProgressBar1.Maximum = (SizeSpi / 16384) - 1
        ToolStripProgressBar1.ForeColor = Color.Green

        Dim buff_flash(16383) As Byte

        ' The device is prepared in a fixed order before any chunk is read: command 134 with 1, a
        ' delay, command 143 with the speed, command 129 with 1, then request 130 with a four-byte
        ' payload. readspi uses the same sequence.
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(134, 1, 0)
        HexFileTools.Delay(250)
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(143, speed_spi, 0)

        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 1, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write(130, New Byte() {3, 0, 0, 0}, 0, 0)
        buf = LogMessages.BlankCheckStart + Now()
        PrintConsole(buf)

        For i As Double = 0 To (SizeSpi / 16384) - 1

            System.Windows.Forms.Application.DoEvents()

            ' Each chunk is requested with command 240 carrying the length 16384 and then
            ' collected with ReadSpi of the same length.
            AppGlobals.SpiTransfer.USB_Setup_Write_CMD(240, 16384, 0)

            buff_flash = AppGlobals.SpiTransfer.ReadSpi(16384)

            For m = 0 To 16383

                ' DoEvents runs for each of the 16384 bytes of every chunk, not only once per
                ' chunk.
                System.Windows.Forms.Application.DoEvents()

                If buff_flash(m) <> &HFF Then
                    PrintConsole(LogMessages.ChipNotBlank)
                    ' The first non-&HFF byte ends the check at once, skipping the end and blank
                    ' messages. The label still sends 129 with 2 and 134 with 0, so the device
                    ' gets the same closing commands as after a full pass.
                    GoTo finished
                End If

            Next

            ToolStripProgressBar1.Value = i
            ' Math.Max keeps the divisor at least 1. With SizeSpi = 16384 the bound is 0, and 0 /
            ' 0 would give NaN, which cannot be stored in the Byte.
            percent = i / Math.Max((SizeSpi / 16384) - 1, 1) * 100
            ToolStripStatusLabel1.Text = CStr(percent) + StringTable.GetString(27086)
        Next

        buf = LogMessages.BlankCheckEnd + Now()
        PrintConsole(buf)

        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 2, 0)
        PrintConsole(LogMessages.ChipBlank)

' Both the blank and the not-blank paths end here, so the closing commands run either way.
finished:

        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 2, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(134, 0, 0)
    End Sub

    ''' <summary>
    ''' Returns a new array of count_read_spi bytes, filled chunk by chunk, with chunk v landing at
    ''' 16384 * v. Example: 2097152 bytes gives 128 chunks, the last at offset 2080768, and the
    ''' progress bar runs from 0 to 127.
    ''' </summary>
    Public Function readspi(ByVal count_read_spi As Integer, ByVal speed_spi As Byte) As Byte()
        Dim p4 = 0
        Dim start_count = 0
        Dim tmp_array_flash() As Byte = New Byte(count_read_spi - 1) {}
        Dim v1 As Integer = 0
        Dim flg As Boolean = True
        Dim percent As Byte = 0
        Dim add As String = ""
        Dim buf As String = ""
        Dim ind As Integer = 0
        Dim ind2 As Integer = 0
        Dim count_i As Integer = 0
        Dim de(0) As Byte
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(134, 1, 0)
        HexFileTools.Delay(250)
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(143, speed_spi, 0)
        ToolStripProgressBar1.Maximum = (count_read_spi / 16384) - 1
        ToolStripProgressBar1.ForeColor = Color.Green
        Dim buff_flash(16383) As Byte
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 1, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write(130, New Byte() {3, 0, 0, 0}, 0, 0)
        buf = LogMessages.OperationStart + Now()
        PrintConsole(buf)
        ' The Double bound is rounded to Integer. A size of 20000 gives a bound of 0.22, which
        ' rounds to 0, so one chunk is read and the last 3616 bytes of the result stay zero.
        For v As Integer = 0 To (count_read_spi / 16384) - 1
            System.Windows.Forms.Application.DoEvents()
            AppGlobals.SpiTransfer.USB_Setup_Write_CMD(240, 16384, 0)
            buff_flash = AppGlobals.SpiTransfer.ReadSpi(16384)
            start_count = 16384 * v
            Array.Copy(buff_flash, 0, tmp_array_flash, start_count, 16384)
            ToolStripProgressBar1.Value = v
            percent = v / Math.Max((count_read_spi / 16384) - 1, 1) * 100
            ToolStripStatusLabel1.Text = CStr(percent) + StringTable.GetString(27086)
        Next
        buf = LogMessages.ReadEnd + Now()
        PrintConsole(buf)

        ' Command 129 with 2 and then command 134 with 0 close the sequence opened at the start,
        ' in reverse order.
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 2, 0)

        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(134, 0, 0)
        PrintConsole(LogMessages.ReadDone)
        Return tmp_array_flash
    End Function
End Class
