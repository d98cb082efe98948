' Drives a USB programmer from the main form. Menu handlers open the other dialogs, and most of
' them only when usbconnect is set. Helpers fetch FTP listings and files, and a one-time converter
' splits an old database file into one file per record. The MEC1609 routines (erase, write, blank
' check, verify and read) all call Write_REG_MEC, which sends vendor requests through
' Core.AppGlobals.SpiTransfer, while page data moves with requests 154 and 155. Each routine reads
' CheckBox6 and CheckBox3 to pick its start address and whether 8 extra pages follow; ReadDeviceId
' probes the chip over JTAG, sets those checkboxes and enables Button8 to Button12.
Imports LibUsbDotNet
Imports LibUsbDotNet.Main
Imports System.Text
Imports Newtonsoft.Json
Imports System.Net
Imports System.IO
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Names cut from the FTP listing by Button3_Click_2, one per 77-character line; the array is
    ''' sized there.
    ''' </summary>
    Public fileserver() As String
    ''' <summary>
    ''' Whole old database as ConvertOldDatabase reads it, holding 101-byte records back to back.
    ''' </summary>
    Public oldbase() As Byte
    ''' <summary>
    ''' Indexes 0 to 120 give 121 bytes. Each converted record fills only the first 101, the last 20
    ''' are never assigned and stay zero, and all 121 bytes are written to each file.
    ''' </summary>
    Public newbase(120) As Byte
    ''' <summary>
    ''' Runs four framed transactions, each opened by request 129 with wValue 1 and closed by 129
    ''' with wValue 2. Bytes in between go out with request 130 and replies come back with 131. The
    ''' first two only send bytes ({6}, then {17, 4}); the last two send one byte each and read one
    ''' reply byte into rtw, which is printed in hex after each read.
    ''' </summary>
    Private Sub SpiReadStatus_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Dim rtw(0) As Byte

        Core.AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 1, 0)

        Core.AppGlobals.SpiTransfer.USB_Setup_Write(130, New Byte() {6}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 2, 0)

        Core.AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 1, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(130, New Byte() {17}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(130, New Byte() {4}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 2, 0)


        Core.AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 1, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(130, New Byte() {21}, 0, 0)
        ' rtw holds one byte, so only the first reply byte is kept, and the same array serves both
        ' reads.
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(131, rtw, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 2, 0)
        PrintConsole(Hex(rtw(0)))
        Core.AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 1, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(130, New Byte() {5}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(131, rtw, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 2, 0)
        PrintConsole(Hex(rtw(0)))
    End Sub

    Public Sub Button3_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim server As String
        server = ShowFtpDirInfo(Resources2.StringTable.GetString(31312), Resources2.StringTable.GetString(31358), Resources2.StringTable.GetString(31378))
        PrintConsole(server.Length)
        ' One name for each whole 77-character line of the listing.
        ReDim fileserver(server.Length \ 77 - 1)
        ' Name k is the 20 characters starting at column 56 of line k. With a 231-character
        ' listing three names are cut: the first from characters 56 to 75, the second from 133 to
        ' 152. The bound uses /, so a partial last line adds no name: 240 / 77 - 1 is about 2.12,
        ' so index stops at 2, matching the ReDim bound 240 \ 77 - 1 = 2.
        For index As Double = 0 To server.Length / 77 - 1
            fileserver(index) = New String(server.ToCharArray(index * 77 + 56, 20))
            PrintConsole(fileserver(index))
        Next
        ' Setting Proxy to Nothing sends this GET straight to the host instead of through a system
        ' proxy, and the response body replaces the listing text in server.
        Dim rq As HttpWebRequest = DirectCast(System.Net.WebRequest.Create(Resources2.StringTable.GetString(31406)), HttpWebRequest)
        rq.Proxy = Nothing
        rq.UserAgent = Resources2.StringTable.GetString(31470)
        Dim myHttpWebResponse As HttpWebResponse = DirectCast(rq.GetResponse(), HttpWebResponse)
        Dim streamRead As Stream = myHttpWebResponse.GetResponseStream()

        Dim myStreamReader As System.IO.StreamReader = New System.IO.StreamReader(streamRead)
        server = myStreamReader.ReadToEnd()
        myStreamReader.Close()
        Dim githubUrl = Resources2.StringTable.GetString(7474)

        Dim release() As String = Nothing
    End Sub
    ''' <summary>
    ''' Logs in with the given credentials, issues the FTP method from string 31482 and returns the
    ''' whole response body as one string; FtpWebRequest reports network or login errors by
    ''' throwing, and nothing here catches them.
    ''' </summary>
    Public Function ShowFtpDirInfo(ByVal url As String, ByVal login As String, ByVal password As String) As String
        Dim request As FtpWebRequest = DirectCast(FtpWebRequest.Create(url), FtpWebRequest)
        request.Credentials = New NetworkCredential(login, password)
        request.Method = Resources2.StringTable.GetString(31482)
        Dim response = request.GetResponse()

        Dim ftpLinesDetailed As String

        Using reader As New System.IO.StreamReader(response.GetResponseStream())
            ftpLinesDetailed = reader.ReadToEnd()
        End Using

        Return ftpLinesDetailed
    End Function
    ''' <summary>
    ''' This handler and those for Select template and Test keyboard open their dialog modally only
    ''' when usbconnect is set; otherwise the user only gets the not-connected console message.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IthernetDatabaseToolStripMenuItem.Click
        If (usbconnect) Then
            server.ShowDialog(Me)
        Else
            PrintConsole(Messages.LogMessages.DeviceNotConnected)
        End If
    End Sub

    Private Sub AddNewMotherBoardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddNewMotherBoardToolStripMenuItem.Click
        ' Each new template gets a file of its own in files\, where Select template lists it.
        System.IO.Directory.CreateDirectory(Application.StartupPath & "\files\")
        ' The name is 15 random letters under \files\, relative to the startup folder;
        ' OnResetClicked runs before ShowDialog, so its reset applies to the form as it is shown.
        ConfigForm.path_sys = "\files\" & Timing.HexFileTools.GenerateRandomLetters(15) & ".dat"
        ConfigForm.OnResetClicked(sender, e)
        ConfigForm.ShowDialog(Me)
    End Sub

    Private Sub EditTheMotherboardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditTheMotherboardToolStripMenuItem.Click
        ' Browsing starts in files\, but the filter lets any file be picked; a cancelled dialog
        ' loads nothing and opens no editor.
        OpenFileDialog1.InitialDirectory = Application.StartupPath & "\files\"
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "(*.*)|*.*"
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            editmb.LoadTemplate(OpenFileDialog1.FileName)
            editmb.ShowDialog(Me)
        End If
    End Sub

    Private Sub SelectMotherBoardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectMotherBoardToolStripMenuItem.Click
        If (usbconnect) Then
            ' The folder is created before the writer form opens, so it exists even on a first run
            ' when no template has been added yet.
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\files\")
            DeviceWriterForm.ShowDialog(Me)
        Else
            PrintConsole(Messages.LogMessages.DeviceNotConnected)
        End If
    End Sub

    Private Sub TestKeyboardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestKeyboardToolStripMenuItem.Click
        If (usbconnect) Then
            testkb.ShowDialog(Me)
        Else
            PrintConsole(Messages.LogMessages.DeviceNotConnected)
        End If
    End Sub

    Private Sub NewDatabaseBetaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewDatabaseBetaToolStripMenuItem.Click
        ' The oldbase field of this form hides the oldbase form's default instance.
        My.Forms.oldbase.ShowDialog(Me)
    End Sub

    Private Sub OnNoOpClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Downloads the whole file at the FTP URL into an array sized exactly to the data.
    ''' </summary>
    Public Function FtpDownload(ByVal FtpFile As String) As Byte()
        Try
            Dim request As FtpWebRequest = DirectCast(System.Net.WebRequest.Create(FtpFile), FtpWebRequest)

            'Anonymous login - no need to set credentials.
            Using response As FtpWebResponse = DirectCast(request.GetResponse(), FtpWebResponse)
                Dim responseStream As Stream = response.GetResponseStream()
                Dim ByteBuffer() As Byte
                ' Indexes 0 to 100000 make room for 100001 bytes; a full buffer doubles.
                ReDim ByteBuffer(100000)
                Dim LeftToRead As Integer = ByteBuffer.Length
                Dim FillPosition As Integer = 0
                ' Read returns 0 only at end of stream, which ends the loop, while short reads
                ' just advance FillPosition. For a 250000-byte file the buffer grows from 100001
                ' to 200002 and then to 400004 bytes, and the final ReDim trims it to 250000.
                While LeftToRead > 0
                    Dim Read As Integer
                    Read = responseStream.Read(ByteBuffer, FillPosition, LeftToRead)
                    If Read = 0 Then Exit While
                    FillPosition = FillPosition + Read
                    LeftToRead = LeftToRead - Read
                    If LeftToRead = 0 Then
                        ReDim Preserve ByteBuffer(2 * ByteBuffer.Length - 1)
                        LeftToRead = ByteBuffer.Length - FillPosition
                    End If
                End While
                ' An empty file leaves FillPosition at 0, so this yields a zero-length array
                ' rather than Nothing.
                ReDim Preserve ByteBuffer(FillPosition - 1)

                Return ByteBuffer
            End Using
        Catch ex As Exception
            ' On any failure the message is left in LastError and the function returns Nothing, so
            ' callers must check for Nothing.
            Timing.HexFileTools.LastError = ex.Message
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Runs only when the folder from string 5678 under the startup folder is missing, and creates
    ''' that folder first, so once it exists later calls do nothing.
    ''' </summary>
    Public Sub ConvertOldDatabase()
        If Not System.IO.Directory.Exists(Application.StartupPath + Resources2.StringTable.GetString(5678)) Then
            System.IO.Directory.CreateDirectory(Application.StartupPath + Resources2.StringTable.GetString(5678))
            PrintConsole(Resources2.StringTable.GetString(31494))
            Dim recordStart As Integer
            Dim NAME As String = ""

            NAME = Application.StartupPath + Resources2.StringTable.GetString(31538)
            Core.AppGlobals.GetFileApi().readfilebin(NAME, oldbase)
            Dim recordCount As Integer = 0
            recordStart = 0
            Dim D As String = ""

            ' Only whole 101-byte records count: a 1050-byte file gives 10 records and 40 ignored
            ' bytes, and an empty one gives none. Record jd starts at jd * 101, so record 3 starts
            ' at byte 303.
            recordCount = oldbase.Length \ 101
            For jd As Integer = 0 To recordCount - 1
                recordStart = jd * 101

                For ks As Integer = 0 To 100
                    newbase(ks) = oldbase(ks + recordStart)
                Next
                ' Each record gets its own file, named with 15 random letters between strings 4872
                ' and 4896; FileMode.Create replaces any file that already has that name.
                NAME = Application.StartupPath + Resources2.StringTable.GetString(4872) + Timing.HexFileTools.GenerateRandomLetters(15) + Resources2.StringTable.GetString(4896)
                Dim aFile As New System.IO.FileStream(NAME, System.IO.FileMode.Create)
                Dim W As New System.IO.BinaryWriter(aFile)
                W.Write(newbase)
                W.Close()
                aFile.Close()
            Next
            PrintConsole(Resources2.StringTable.GetString(31556) + Application.StartupPath + Resources2.StringTable.GetString(4872))
        End If
    End Sub
    ''' <summary>
    ''' Loads instruction value 8 as 4 bits, then shifts 4 data bits with an all-ones fill and
    ''' prints the returned bits in hex.
    ''' </summary>
    Private Sub JtagProbe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        SIR_TDI(4, 8)
        PrintConsole(Hex(SDR_TDI(4, 255)))
    End Sub
    ''' <summary>
    ''' Probes the chip over JTAG and sets up the controls from the answer; it returns 0 on every
    ''' path, so callers learn the outcome only from the console and the enabled controls.
    ''' </summary>
    Public Function ReadDeviceId() As Byte
        Dim data As UInt32 = 0
        Dim datar As UInt32 = 0
        Dim rid As UInt64 = 0
        RESET_Jtag()
        SIR_TDI(4, 12)
        ' rid receives a 32-bit SDR result, so the two tests below accept any value except 0 and
        ' all ones (4294967295), and both of those lead to the disabled state.
        rid = SDR_TDI(32, 65535)
        PrintConsole(Resources2.StringTable.GetString(31604) & Hex(rid))
        If (rid > 0) Then
            If (rid < 4294967295L) Then
                ' The low byte and the remaining bits of register 16776992 are printed separately.
                data = Read_REG_MEC(16776992, 255)
                PrintConsole(Resources2.StringTable.GetString(31624) & Hex(data And 255))
                PrintConsole(Resources2.StringTable.GetString(31650) & Hex(data >> 8))
                PrintConsole(Resources2.StringTable.GetString(31688))
                Button8.Enabled = True
                Button9.Enabled = True
                Button10.Enabled = True
                Button11.Enabled = True
                Button12.Enabled = True
                GroupBox3.Visible = True
                ' Writes 1 to 16726288 and 256 to 16726280, then writes back the value just read
                ' from 16726284, the same read-then-write Write_MEC1609 does before it starts.
                Write_REG_MEC(16726288, 1)
                Write_REG_MEC(16726280, 256)
                datar = Read_REG_MEC(16726284, 255)
                Write_REG_MEC(16726284, datar)
                ' Bit value 8 of 16726284 decides the mode. When it is set, CheckBox6 and
                ' CheckBox3 are disabled and keep their current state. When it is clear, both are
                ' enabled and checked, so the flash routines start at page 0 and also cover the
                ' range reached through address 262145.
                If ((Read_REG_MEC(16726284, 255) And 8) = 8) Then
                    PrintConsole(Resources2.StringTable.GetString(31736))
                    CheckBox6.Enabled = False
                    CheckBox3.Enabled = False
                Else
                    PrintConsole(Resources2.StringTable.GetString(31796))
                    CheckBox6.Enabled = True
                    CheckBox3.Enabled = True
                    CheckBox6.Checked = True
                    CheckBox3.Checked = True
                End If
            Else
                PrintConsole(Resources2.StringTable.GetString(31864))
                Button8.Enabled = False
                Button9.Enabled = False
                Button10.Enabled = False
                Button11.Enabled = False
                Button12.Enabled = False
                GroupBox3.Visible = False
            End If
        Else
            PrintConsole(Resources2.StringTable.GetString(31864))
            Button8.Enabled = False
            Button9.Enabled = False
            Button10.Enabled = False
            Button11.Enabled = False
            Button12.Enabled = False
            GroupBox3.Visible = False

        End If
        Return 0
    End Function
    ''' <summary>
    ''' Erases in 2048-byte steps from start 0 or 4096, writing each address to 16726276 in mode
    ''' 263, and runs page + 1 steps. With page = 95 from 0 it writes 0, 2048 and so on up to
    ''' 194560, waiting about 120 ms after each step while pumping UI events.
    ''' </summary>
    Public Function Erase_MEC1609(ByVal page As UInt32) As Byte
        Dim stopwatch = New Stopwatch()
        Dim ij As UInt32 = 0
        Dim address As UInt32 = 0
        Dim CountP As Byte = 0
        Dim rig As Byte = 0
        Dim percent As Byte = 0
        If (CheckBox6.Checked) Then
            address = 0
            CountP = page
        Else
            address = 4096
            CountP = page
        End If
        ' With CheckBox3, address 262144 is written once in mode 263 before the main loop; the
        ' other routines reach that range with 262145 after their last main page.
        If (CheckBox3.Checked) Then
            Write_REG_MEC(16726280, 263)
            Write_REG_MEC(16726276, 262144)
            Write_REG_MEC(16726280, 256)
        End If
        Write_REG_MEC(16726280, 263)
        ToolStripProgressBar1.Maximum = CountP
        ToolStripProgressBar1.ForeColor = Color.Green
        PrintConsole(Resources2.StringTable.GetString(30714) + Now)
        For ij = 0 To CountP
            Application.DoEvents()
            stopwatch.Reset()
            stopwatch.Start()
            Write_REG_MEC(16726276, address)
            address = address + 2048
            ToolStripProgressBar1.Value = ij
            ' The division is floating point and the result is rounded into a Byte: ij = 48 with
            ' CountP = 96 gives 50.
            percent = (ij / CountP) * 100
            ToolStripStatusLabel1.Text = percent & Resources2.StringTable.GetString(27086)
            While stopwatch.Elapsed.Milliseconds < 120
                Application.DoEvents()
            End While
            stopwatch.Stop()
            Application.DoEvents()
            If (rig = 20) Then
                PrintConsole(Resources2.StringTable.GetString(31920) & Hex(Read_REG_MEC(16726284, 255)))
                PrintConsole(Resources2.StringTable.GetString(30750))
                GoTo EraseEnd
            End If
        Next
        Call Timing.HexFileTools.Delay(40)
        PrintConsole(Resources2.StringTable.GetString(30776) + Now)
        PrintConsole(Resources2.StringTable.GetString(27128))
' Both the normal end and the GoTo reach this label, so 256 is written to 16726280 on every exit.
EraseEnd:
        Write_REG_MEC(16726280, 256)
        Return 0
    End Function
    ''' <summary>
    ''' Writes the start address once in mode 262, then sends dataopen 256 bytes per page with
    ''' request 155, taking page i from offset 256 * i and running from firstPage to countp
    ''' inclusive. Starting at page 16 matches start address 4096, since 16 * 256 = 4096.
    ''' </summary>
    Public Function Write_MEC1609(ByVal page As UInt32) As Byte
        Dim datafirm() As Byte
        Dim offset As UInt32
        Dim countp As UInt16
        Dim rig As Byte = 0
        Dim i As UInt32 = 0
        Dim percent As Byte
        Dim status As UInt32
        Dim stopwatch = New Stopwatch()
        ReDim datafirm(255)
        countp = 0
        Dim firstPage As Byte = 0

        status = Read_REG_MEC(16726284, 255)
        Write_REG_MEC(16726284, status)
        If (CheckBox6.Checked) Then
            firstPage = 0
            countp = page
            Write_REG_MEC(16726280, 262)
            Write_REG_MEC(16726276, 0)
        Else
            firstPage = 16
            countp = page
            Write_REG_MEC(16726280, 262)
            Write_REG_MEC(16726276, 4096)
        End If
        ' With CheckBox3, 8 more pages are sent unless dataopen is exactly 196608 bytes. For page
        ' = 255 that means pages up to 263, read from dataopen up to byte 67583, so dataopen must
        ' be at least that long.
        If (CheckBox3.Checked) Then
            If (dataopen.Length = 196608) Then
                countp = page
            Else
                countp = page + 8
            End If
        End If

        ToolStripProgressBar1.Maximum = countp

        PrintConsole(Resources2.StringTable.GetString(28054) & Now)
        For i = firstPage To countp
            Application.DoEvents()
            stopwatch.Reset()
            stopwatch.Start()

            offset = 256 * i
            Array.Copy(dataopen, offset, datafirm, 0, 256)
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(155, datafirm, 0, 0)

            ToolStripProgressBar1.Value = i
            percent = (i / countp) * 100
            ToolStripStatusLabel1.Text = percent & Resources2.StringTable.GetString(27086)
            While stopwatch.Elapsed.Milliseconds < 80
                Application.DoEvents()
            End While
            stopwatch.Stop()


            ' After the page numbered page, 256 and then 262 are written to 16726280 and address
            ' 262145 is set, so the remaining pages follow that address.
            If (CheckBox3.Checked) Then
                If (i = page) Then
                    Write_REG_MEC(16726280, 256)
                    Write_REG_MEC(16726280, 262)
                    Write_REG_MEC(16726276, 262145)
                End If
            End If
            Application.DoEvents()

            If (rig = 20) Then

                PrintConsole(Resources2.StringTable.GetString(31920) & Hex(Read_REG_MEC(16726284, 255)))
                PrintConsole(Resources2.StringTable.GetString(31936))
                GoTo WriteEnd
            End If
        Next

        Call Timing.HexFileTools.Delay(40)
        ' After a 40 ms delay, bit value 1024 of 16726284 is the only result test: set prints the
        ' failure messages, clear prints the done messages.
        If ((Read_REG_MEC(16726284, 255) And 1024) = 1024) Then
            PrintConsole(Resources2.StringTable.GetString(31920) & Hex(Read_REG_MEC(16726284, 255)))
            PrintConsole(Resources2.StringTable.GetString(31936))
        Else
            PrintConsole(Resources2.StringTable.GetString(28094) & Now)
            PrintConsole(Resources2.StringTable.GetString(28130))
        End If
WriteEnd:
        Write_REG_MEC(16726280, 256)
        Return 0
    End Function
    ''' <summary>
    ''' Reads pages with request 154 in mode 261 and stops at the first byte that is not 255. The
    ''' start address is 1 or 4097, matching firstPage 0 or 16. CheckBox3 always adds 8 pages here,
    ''' unlike Write and Verify, which skip them for a 196608-byte image.
    ''' </summary>
    Public Function BlanckCheck_MEC1609(ByVal page As UInt32) As Byte
        Dim address As UInt32
        Dim i As UInt32 = 0
        Dim firstPage As Byte = 0
        Dim countp As UInt16 = 0
        Dim rig As Integer
        Dim percent As Byte = 0
        Dim data() As Byte = New Byte(255) {}

        Write_REG_MEC(16726280, 261)
        If (CheckBox6.Checked) Then
            firstPage = 0
            countp = page
            Write_REG_MEC(16726276, 1)
        Else
            firstPage = 16
            countp = page
            Write_REG_MEC(16726276, 4097)
        End If
        If (CheckBox3.Checked) Then
            countp = page + 8
        End If

        ToolStripProgressBar1.Maximum = countp
        ToolStripProgressBar1.ForeColor = Color.Green
        PrintConsole(Resources2.StringTable.GetString(31962) & Now)
        For i = firstPage To countp
            Application.DoEvents()
            address = 256 * i
            Core.AppGlobals.SpiTransfer.USB_Setup_Read(154, data, 0, 0)
            ToolStripProgressBar1.Value = i
            percent = (i / countp) * 100
            ToolStripStatusLabel1.Text = percent & Resources2.StringTable.GetString(27086)

            ' A non-blank byte at page 20, byte 5 reports address 256 * 20 + 5 = 5125, printed as
            ' 1405 in hex.
            For rig = 0 To 255
                Application.DoEvents()
                If (data(rig) <> 255) Then
                    PrintConsole(Resources2.StringTable.GetString(32012) & (i) & Resources2.StringTable.GetString(28668) & (rig) & Resources2.StringTable.GetString(32072) & Hex(256 * i + rig) & Resources2.StringTable.GetString(32090))
                    PrintConsole(Resources2.StringTable.GetString(32096))
                    GoTo BlankCheckEnd
                End If
            Next
            If (CheckBox3.Checked) Then
                If (i = page) Then
                    Write_REG_MEC(16726280, 256)
                    Write_REG_MEC(16726280, 261)
                    Write_REG_MEC(16726276, 262145)
                End If
            End If
        Next
        PrintConsole(Resources2.StringTable.GetString(32138) & Now)
        PrintConsole(Resources2.StringTable.GetString(32184))
BlankCheckEnd:
        Write_REG_MEC(16726280, 256)
        Return 0
    End Function
    ''' <summary>
    ''' Reads each page as the blank check does but compares it with dataopen, stopping at the first
    ''' mismatch. The page range and the 8-page rule match Write_MEC1609, so dataopen must cover
    ''' every page that is verified.
    ''' </summary>
    Public Function Verify_MEC1609(ByVal page As UInt32) As Byte
        Dim address As UInt32
        Dim countp As UInt16 = page
        Dim firstPage As Byte = 0
        Dim i As UInt32 = 0
        Dim percent As Byte = 0
        Dim data() As Byte = New Byte(255) {}
        Dim fadata() As Byte = New Byte(3) {}
        fadata(0) = 0
        fadata(1) = 57
        fadata(2) = 255
        fadata(3) = 0
        If (CheckBox6.Checked) Then
            firstPage = 0
            countp = page
            Write_REG_MEC(16726280, 261)
            Write_REG_MEC(16726276, 1)
        Else
            firstPage = 16
            countp = page
            Write_REG_MEC(16726280, 261)
            Write_REG_MEC(16726276, 4097)
        End If
        If (CheckBox3.Checked) Then
            If (dataopen.Length = 196608) Then
                countp = page
            Else
                countp = page + 8
            End If
        End If


        ToolStripProgressBar1.Maximum = countp
        ToolStripProgressBar1.ForeColor = Color.Green
        PrintConsole(Resources2.StringTable.GetString(28684) & Now)
        For i = firstPage To countp
            Application.DoEvents()
            address = 256 * i
            Core.AppGlobals.SpiTransfer.USB_Setup_Read(154, data, 0, 0)
            ToolStripProgressBar1.Value = i
            percent = (i / countp) * 100
            ToolStripStatusLabel1.Text = percent & Resources2.StringTable.GetString(27086)

            For ks As Integer = 0 To 255
                Application.DoEvents()
                ' Page 17, byte 3 is compared with dataopen(4355), since 17 * 256 + 3 = 4355.
                If (data(ks) <> dataopen(address + ks)) Then
                    PrintConsole(Resources2.StringTable.GetString(28722) & (i) & Resources2.StringTable.GetString(28668) & (ks) & Resources2.StringTable.GetString(32072) & Hex(256 * i + ks) & Resources2.StringTable.GetString(32090))
                    PrintConsole(Resources2.StringTable.GetString(28770))
                    GoTo VerifyEnd
                End If
            Next
            If (CheckBox3.Checked) Then
                If (i = page) Then
                    Write_REG_MEC(16726280, 256)
                    Write_REG_MEC(16726280, 261)
                    Write_REG_MEC(16726276, 262145)
                End If
            End If
        Next
        PrintConsole(Resources2.StringTable.GetString(28798) & Now)
        PrintConsole(Resources2.StringTable.GetString(28832))
VerifyEnd:
        Write_REG_MEC(16726280, 256)
        Return 0
    End Function
    Public Function Read_MEC1609(ByVal page As UInt32) As Byte()
        Dim i As UInt32 = 0
        Dim firstPage As Byte = 0
        Dim countp As UInt16 = page
        Dim percent As Byte = 0
        Dim data() As Byte = New Byte(255) {}
        ' Read uses mode 261 and the page window of the blank check: start 1 or 4097, 8 extra pages
        ' at 262145 with CheckBox3. Page i lands at 256 * i, so pages below 16 stay 0 from 4097.
        Write_REG_MEC(16726280, 261)
        If (CheckBox6.Checked) Then
            Write_REG_MEC(16726276, 1)
        Else
            firstPage = 16
            Write_REG_MEC(16726276, 4097)
        End If
        If (CheckBox3.Checked) Then
            countp = page + 8
        End If
        ' The buffer covers pages 0 to countp. With page = 255 and CheckBox3, countp is 263 and
        ' the buffer is 256 * 264 = 67584 bytes, with the extra pages landing from offset 65536
        ' onward.
        Dim dataread() As Byte = New Byte(256 * (countp + 1) - 1) {}

        ToolStripProgressBar1.Maximum = countp
        ToolStripProgressBar1.ForeColor = Color.Green
        PrintConsole(Messages.LogMessages.OperationStart & Now)
        For i = firstPage To countp
            Application.DoEvents()
            Core.AppGlobals.SpiTransfer.USB_Setup_Read(154, data, 0, 0)
            Array.Copy(data, 0, dataread, 256 * i, 256)
            ToolStripProgressBar1.Value = i
            percent = (i / countp) * 100
            ToolStripStatusLabel1.Text = percent & Resources2.StringTable.GetString(27086)
            If (CheckBox3.Checked) Then
                If (i = page) Then
                    Write_REG_MEC(16726280, 256)
                    Write_REG_MEC(16726280, 261)
                    Write_REG_MEC(16726276, 262145)
                End If
            End If
        Next
        PrintConsole(Messages.LogMessages.ReadEnd & Now)
        PrintConsole(Messages.LogMessages.ReadDone)
        Write_REG_MEC(16726280, 256)
        Return dataread
    End Function
    ' Request 152 (0x98), no data: the programmer takes the JTAG TAP to Test-Logic-Reset.
    Public Sub RESET_Jtag()
        Core.AppGlobals.SpiTransfer.USB_Setup_Write_CMD(152, 0, 0)
    End Sub
    ' Request 153 (0x99), no data: shifts value into the instruction register, nbits in wValue, value in wIndex.
    Public Sub SIR_TDI(ByVal nbits As Byte, ByVal value As UInt16)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write_CMD(153, nbits, value)
    End Sub
    ' Request 156 (0x9C): OUT shifts tdi (4 bytes, LSB first) through the data register, nbits in wValue; IN returns what came out on TDO.
    Public Function SDR_TDI(ByVal nbits As Byte, ByVal tdi As UInt32) As UInt32
        ' BitConverter uses the machine byte order, which is little-endian on x86 and x64, giving
        ' the LSB-first layout the requests carry.
        Dim tdo() As Byte = New Byte(3) {}
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(156, BitConverter.GetBytes(tdi), nbits, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(156, tdo, nbits, 0)
        Return BitConverter.ToUInt32(tdo, 0)
    End Function
    ' Request 158 (0x9E): OUT the register address (4 bytes, LSB first) with the TDI fill in wValue; IN returns its 4-byte value.
    Public Function Read_REG_MEC(ByVal addr As UInt32, ByVal fill As UInt16) As UInt32
        Dim value() As Byte = New Byte(3) {}
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(158, BitConverter.GetBytes(addr), fill, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(158, value, 0, 0)
        Return BitConverter.ToUInt32(value, 0)
    End Function
    ' Request 157 (0x9D): OUT 8 bytes, the register address then the value, each LSB first.
    Public Sub Write_REG_MEC(ByVal addr As UInt32, ByVal value As UInt32)
        Dim data() As Byte = New Byte(7) {}
        BitConverter.GetBytes(addr).CopyTo(data, 0)
        BitConverter.GetBytes(value).CopyTo(data, 4)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(157, data, 0, 0)
    End Sub



End Class
