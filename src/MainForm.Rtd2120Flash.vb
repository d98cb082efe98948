' Erases, programs, verifies, blank-checks and reads back a 98304-byte image on a device reached
' through SpiTransfer, where every setup read and write uses request &H89, plus a few small
' handlers that send or dump single bytes. Program, verify, blank check and read share one layout:
' 256 blocks of 256 bytes for image offsets 0 to 65535, then a {&H90, &H60} write to index &H4A00
' and 128 more blocks for offsets 65536 to 98303. Each block is chosen by writing {&H92, block, 0}
' to index &H4B00, and its data then moves through index &H4A94. Progress and messages go to the
' status strip and PrintConsole.
Imports Newtonsoft.Json
Imports Resources2
Imports Messages
Imports Core.AppGlobals
Partial Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' Runs a fixed command sequence and then judges success only by the byte left in in_buf after
    ''' the final polling loop.
    ''' </summary>
    Public Sub EraseRTD2120()
        Dim in_buf(0) As Byte
        Dim start_addr As Integer = 0
        Dim checksum As Byte = 0
        Dim data(255) As Byte
        Dim str As String = CStr(0)
        str = StringTable.GetString(30714) & Now
        PrintConsole(str)

        ' The same {&H90, &H40} write is sent twice before the rest of the sequence, and
        ' WriteRTD2120 opens with the identical preamble.
        SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H90, &H40}, &H4A00, 0)

        SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H90, &H40}, &H4A00, 0)

        SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H36, &H0}, &H4A00, 0)

        SpiTransfer.USB_Setup_Read(&H89, in_buf, &H4A90, 256)
        SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H38, &H80}, &H4A00, 0)

        SpiTransfer.USB_Setup_Read(&H89, in_buf, &H4A38, 256)

        SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H10, &HC1}, &H4A00, 0)
        SpiTransfer.USB_Setup_Read(&H89, in_buf, &H4A10, 256)

        Dim i As Integer
        ' Reads index &H4A10 eleven times, overwriting in_buf each time, so only the last read's
        ' value is still held afterwards.
        For i = 0 To 10
            SpiTransfer.USB_Setup_Read(&H89, in_buf, &H4A10, 256)
        Next
        SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H12, &H10}, &H4A00, 0)
        SpiTransfer.USB_Setup_Read(&H89, in_buf, &H4A12, 256)
        SpiTransfer.USB_Setup_Write(&H89, New Byte() {&HB0, &H44, &H59, &H44, &H13, &H22}, &H4B00, 0)

        SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H90, &HC0}, &H4A00, 0)

        Dim j As Integer
        For j = 0 To 10
            SpiTransfer.USB_Setup_Read(&H89, in_buf, &H4A90, 256)
        Next

        ' A value of 64 from the last of the eleven &H4A90 reads prints the two success lines. Any
        ' other value prints a single message, and the method returns without signalling the
        ' outcome to its caller.
        If in_buf(0) = 64 Then
            str = StringTable.GetString(30776) & Now
            PrintConsole(str)
            PrintConsole(StringTable.GetString(27128))
        Else
            PrintConsole(StringTable.GetString(30750))
        End If

    End Sub

    ''' <summary>
    ''' Repeats the erase preamble without checking its result, then programs all 384 blocks. The
    ''' image must hold at least 98304 bytes, or Array.Copy throws partway through the programming
    ''' loop.
    ''' </summary>
    Public Function WriteRTD2120(datawritertd As Byte()) As Byte
        Dim in_buf(0) As Byte
        Dim start_addr As Integer = 0
        Dim percent As Byte = 0
        Dim data(255) As Byte
        Dim str As String = CStr(0)

        SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H90, &H40}, &H4A00, 0)

        SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H90, &H40}, &H4A00, 0)

        SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H36, &H0}, &H4A00, 0)

        SpiTransfer.USB_Setup_Read(&H89, in_buf, &H4A90, 256)
        SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H38, &H80}, &H4A00, 0)

        SpiTransfer.USB_Setup_Read(&H89, in_buf, &H4A38, 256)

        SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H10, &HC1}, &H4A00, 0)
        SpiTransfer.USB_Setup_Read(&H89, in_buf, &H4A10, 256)

        Dim i As Integer
        For i = 0 To 10
            SpiTransfer.USB_Setup_Read(&H89, in_buf, &H4A10, 256)
        Next

        SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H12, &H10}, &H4A00, 0)

        SpiTransfer.USB_Setup_Read(&H89, in_buf, &H4A12, 256)
        SpiTransfer.USB_Setup_Write(&H89, New Byte() {&HB0, &H44, &H59, &H44, &H13, &H22}, &H4B00, 0)

        SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H90, &HC0}, &H4A00, 0)

        Dim x As Integer
        For x = 0 To 10
            SpiTransfer.USB_Setup_Read(&H89, in_buf, &H4A90, 256)
        Next

        ' The maximum is 383, not 384, because the second pass reports k + 255. Block 255 of the
        ' first pass and block 0 of the second therefore both show 255.
        ToolStripProgressBar1.Maximum = 383
        ToolStripProgressBar1.ForeColor = Color.Green
        str = StringTable.GetString(28054) & Now
        PrintConsole(str)

        Dim start_bank As Double = 0

        For start_bank = 0 To 255 Step 1
            Application.DoEvents()
            ' Block n of the first pass covers image offsets 256 * n to 256 * n + 255; for
            ' example, block 3 covers 768 to 1023.
            start_addr = 256 * start_bank
            Application.DoEvents()
            Array.Copy(datawritertd, start_addr, data, 0, 256)

            ' start_bank is a Double, and its value is narrowed to a Byte here. Its 0 to 255 range
            ' is exactly what a Byte can hold.
            SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H92, start_bank, &H0}, &H4B00, 0)

            SpiTransfer.USB_Setup_Write(&H89, data, &H4A94, 256)

            ToolStripProgressBar1.Value = start_bank
            ' The division is done in Double, and the result is narrowed to Byte on assignment.
            ' For example, block 100 gives 100 / 383 * 100 = 26.1, which is stored as 26.
            percent = (start_bank / 383) * 100
            ToolStripStatusLabel1.Text = percent & StringTable.GetString(27086)

        Next
        ' Switches to the second region before block numbers restart at 0, so the same {&H92, k,
        ' 0} selectors now address the upper image part.
        SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H90, &H60}, &H4A00, 0)

        Dim k As Double = 0
        For k = 0 To 127 Step 1
            Application.DoEvents()
            start_addr = 256 * k
            Application.DoEvents()
            ' The 65536 offset maps block k of the second pass to image bytes 65536 + 256 * k;
            ' block 127 ends at 98303, the last byte of the image.
            Array.Copy(datawritertd, start_addr + 65536, data, 0, 256)

            SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H92, k, &H0}, &H4B00, 0)

            SpiTransfer.USB_Setup_Write(&H89, data, &H4A94, 256)
            ' At k = 127 this gives 382 and a percentage of 382 / 383 * 100 = 99.7, which is
            ' stored as 100.
            ToolStripProgressBar1.Value = k + 255
            percent = ((k + 255) / 383) * 100
            ToolStripStatusLabel1.Text = percent & StringTable.GetString(27086)

        Next

        str = StringTable.GetString(28094) & Now
        PrintConsole(str)

        PrintConsole(StringTable.GetString(28130))
        ' Returns 1 regardless of how the device responded, since no transfer result is checked.
        Return 1
    End Function

    ''' <summary>
    ''' Reads back each block and compares it byte by byte with the image at the same offset. The
    ''' first difference ends the whole check, so later blocks are never read.
    ''' </summary>
    Public Sub VerifyRTD2120(ByVal dataVerifyRtd2120() As Byte)
        Dim buff As Byte()
        Dim addr_high As Integer
        Dim i As Integer = 0
        Dim percent As Byte
        Dim verify_data As Byte()
        Dim str As String = CStr(0)
        Dim start_bank As Integer = 0
        verify_data = New Byte(98303) {}
        addr_high = 0
        Dim flag As Boolean = True
        percent = 0
        Dim bufs As String = ""
        Dim binaryData As Byte()
        Dim hex As String = ""
        Dim j As Integer
        Dim n As Integer
        Dim m As Integer
        Dim buf(0) As Byte
        ToolStripProgressBar1.Maximum = 383
        ToolStripProgressBar1.ForeColor = Color.Green
        Dim buf_ As Byte()
        buf_ = New Byte(255) {}
        Dim bufi As Byte() = New Byte(255) {}

        str = StringTable.GetString(28684) & Now
        PrintConsole(str)
        SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H90, &H40}, &H4A00, 0)
        For j = 0 To 255 Step 1
            Application.DoEvents()

            SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H92, j, &H0}, &H4B00, 0)
            SpiTransfer.USB_Setup_Read(&H89, buf_, &H4A94, 256)

            addr_high = 256 * j

            Array.Copy(dataVerifyRtd2120, addr_high, bufi, 0, 256)
            For n = 0 To 255 Step 1
                If bufi(n) <> buf_(n) Then
                    PrintConsole(StringTable.GetString(31230))
                    ' Jumping to exitEVF skips the completion messages and leaves the progress bar
                    ' at the last block that matched.
                    GoTo exitEVF
                End If
            Next

            ToolStripProgressBar1.Value = j
            percent = (j / 383) * 100
            ToolStripStatusLabel1.Text = percent & StringTable.GetString(27086)
        Next
        ' Uses the same region switch and offset mapping as the second write pass, so a block read
        ' back here lines up with the one written there.
        SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H90, &H60}, &H4A00, 0)
        For m = 0 To 127 Step 1
            Application.DoEvents()

            SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H92, m, &H0}, &H4B00, 0)
            SpiTransfer.USB_Setup_Read(&H89, buf_, &H4A94, 256)

            addr_high = 256 * m

            Array.Copy(dataVerifyRtd2120, addr_high + 65536, bufi, 0, 256)

            For n = 0 To 255 Step 1
                If bufi(n) <> buf_(n) Then
                    PrintConsole(StringTable.GetString(31230))
                    GoTo exitEVF
                End If
            Next

            ToolStripProgressBar1.Value = m + 255
            percent = ((m + 255) / 383) * 100
            ToolStripStatusLabel1.Text = percent & StringTable.GetString(27086)
        Next

        str = StringTable.GetString(28798) & Now
        PrintConsole(str)

        PrintConsole(StringTable.GetString(28832))
exitEVF:

    End Sub

    ''' <summary>
    ''' Passes only if every one of the 98304 bytes read back equals &amp;HFF. It stops at the first
    ''' other value.
    ''' </summary>
    Public Sub BlanckCheckRTD2120()
        Dim buff As Byte()
        Dim j As Integer
        Dim blankCheck As Integer
        Dim addr_high As Integer
        Dim i As Integer = 0
        Dim percent As Byte
        Dim blank_check As Byte()
        Dim str As String = CStr(0)
        Dim start_bank As Integer = 0
        blank_check = New Byte(98303) {}
        addr_high = 0
        Dim flag As Boolean = True
        percent = 0
        Dim bufs As String = ""
        Dim binaryData As Byte()
        Dim hex As String = ""
        Dim k As Integer
        Dim m As Integer
        Dim buf(0) As Byte
        ToolStripProgressBar1.Maximum = 383
        ToolStripProgressBar1.ForeColor = Color.Green
        Dim buf_ As Byte()
        buf_ = New Byte(255) {}
        str = LogMessages.BlankCheckStart & Now
        PrintConsole(str)
        SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H90, &H40}, &H4A00, 0)
        For k = 0 To 255 Step 1
            Application.DoEvents()

            SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H92, k, &H0}, &H4B00, 0)
            SpiTransfer.USB_Setup_Read(&H89, buf_, &H4A94, 256)

            ' j is computed but nothing reads it; the check depends only on buf_, not on any image
            ' offset.
            j = 256 * k

            For m = 0 To 255 Step 1
                If buf_(m) <> &HFF Then
                    PrintConsole(LogMessages.BlankCheckFailed)
                    GoTo exitBCH
                End If
            Next

            ToolStripProgressBar1.Value = k
            percent = (k / 383) * 100
            ToolStripStatusLabel1.Text = percent & StringTable.GetString(27086)
        Next
        SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H90, &H60}, &H4A00, 0)
        For k = 0 To 127 Step 1
            Application.DoEvents()

            SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H92, k, &H0}, &H4B00, 0)
            SpiTransfer.USB_Setup_Read(&H89, buf_, &H4A94, 256)

            j = 256 * k

            For m = 0 To 255 Step 1
                If buf_(m) <> &HFF Then
                    PrintConsole(LogMessages.BlankCheckFailed)
                    GoTo exitBCH
                End If
            Next

            ToolStripProgressBar1.Value = k + 255
            percent = ((k + 255) / 383) * 100
            ToolStripStatusLabel1.Text = percent & StringTable.GetString(27086)
        Next

        str = LogMessages.BlankCheckDone & Now
        PrintConsole(str)

        PrintConsole(LogMessages.BlankCheckPassed)
' Reached both after a full pass and after a failure jump, and ends the method without a return
' value either way.
exitBCH:

    End Sub

    ''' <summary>
    ''' Reads all 384 blocks into a new array laid out like the image that WriteRTD2120 accepts,
    ''' with no checks on the data. The count_read_spi argument does not affect how much is read.
    ''' </summary>
    Public Function readrtd2120(count_read_spi As Integer) As Byte()
        Dim percent As Byte
        Dim bankloop As Integer = 0
        Dim start_addr As Integer = 0
        Dim checksum As Byte = 0
        Dim readingdata(98303) As Byte
        Dim str As String = CStr(0)
        Dim countreadcheck As Integer = 0
        Dim bufRtd2120 As Byte()
        Dim hex As String = ""
        Dim i As Integer = 0
        Dim kumpul As Integer = 0
        Dim count As Integer = 0
        Dim buf_read_rtd2120(0) As Byte
        Dim addr_high As Integer = 0
        ToolStripProgressBar1.Maximum = 383
        ToolStripProgressBar1.ForeColor = Color.Green
        Dim buf_ As Byte()

        buf_ = New Byte(255) {}
        str = LogMessages.ReadStart & Now
        PrintConsole(str)
        SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H90, &H40}, &H4A00, 0)

        For i = 0 To 255 Step 1
            Application.DoEvents()
            SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H92, i, &H0}, &H4B00, 0)
            SpiTransfer.USB_Setup_Read(&H89, buf_, &H4A94, 256)
            addr_high = 256 * i

            ' Each 256-byte block is copied into readingdata at 256 * i before buf_ is reused for
            ' the next transfer.
            Array.Copy(buf_, 0, readingdata, addr_high, 256)
            ToolStripProgressBar1.Value = i
            percent = (i / 383) * 100
            ToolStripStatusLabel1.Text = percent & StringTable.GetString(27086)

        Next
        SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H90, &H60}, &H4A00, 0)
        For i = 0 To 127 Step 1
            Application.DoEvents()

            SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H92, i, &H0}, &H4B00, 0)
            SpiTransfer.USB_Setup_Read(&H89, buf_, &H4A94, 256)

            addr_high = 256 * i
            ' Places second-region block i at 65536 + 256 * i, mirroring the offset used when
            ' writing.
            Array.Copy(buf_, 0, readingdata, addr_high + 65536, 256)

            ToolStripProgressBar1.Value = i + 255
            percent = ((i + 255) / 383) * 100
            ToolStripStatusLabel1.Text = percent & StringTable.GetString(27086)
        Next
        str = LogMessages.ReadDone & Now
        PrintConsole(str)

        PrintConsole(LogMessages.ReadPassed)
        ' The returned array is always 98304 bytes, whatever the device returned.
        Return readingdata

    End Function

    ''' <summary>
    ''' Sends the same block-select write used before every transfer, with block 0 as the value.
    ''' </summary>
    Private Sub ResetOutputs(sender As Object, e As EventArgs)

        SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H92, &H0, &H0}, &H4B00, 0)
    End Sub

    ''' <summary>
    ''' Writes the single byte &amp;H94 to index &amp;H4A00 and reads nothing back.
    ''' </summary>
    Private Sub SendStatusQuery(sender As Object, e As EventArgs)

        SpiTransfer.USB_Setup_Write(&H89, New Byte() {&H94}, &H4A00, 0)

    End Sub

    ''' <summary>
    ''' Reads indexes &amp;H4A00 through &amp;H4A04 one at a time, printing the first byte of each
    ''' read as hex, so the console shows five values in index order.
    ''' </summary>
    Private Sub DumpStatusBytes(sender As Object, e As EventArgs)
        Dim in_buff(0) As Byte
        SpiTransfer.USB_Setup_Read(&H89, in_buff, &H4A00, 256)
        PrintConsole(Hex(in_buff(0)))
        SpiTransfer.USB_Setup_Read(&H89, in_buff, &H4A01, 256)
        PrintConsole(Hex(in_buff(0)))
        SpiTransfer.USB_Setup_Read(&H89, in_buff, &H4A02, 256)
        PrintConsole(Hex(in_buff(0)))
        SpiTransfer.USB_Setup_Read(&H89, in_buff, &H4A03, 256)
        PrintConsole(Hex(in_buff(0)))
        SpiTransfer.USB_Setup_Read(&H89, in_buff, &H4A04, 256)
        PrintConsole(Hex(in_buff(0)))

    End Sub

    ''' <summary>
    ''' Only the change to checked acts: it prints a message, renames Button13 and enables it.
    ''' Unchecking leaves the button as it was.
    ''' </summary>
    Private Sub RadioButton11_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton11.CheckedChanged
        If (RadioButton11.Checked) Then
            PrintConsole(StringTable.GetString(31258))
            Button13.Text = StringTable.GetString(27938)
            Button13.Enabled = True
        End If
    End Sub
End Class
