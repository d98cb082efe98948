' Runs the main window's startup, its log list and the open/save file menu. Background code
' reports through PrintConsole, NotifyUsbConnection and ReqSerNum, and each of these re-invokes
' itself on the UI thread before it touches controls. Loading reads the saved language and buffer
' files, checks for the USB library beside the executable and sets FormIsLoaded, which closing
' clears again. An opened file is kept in dataopen, shown 256 bytes at a time through hex_viwer as
' the scroll bar moves, and written back as is by the save item.
Imports System.IO

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Public Sub PrintConsole(ByVal Msg As String)
        ' When called from another thread, the call is marshalled to the form's thread with the
        ' same message and blocks until it finishes.
        If Me.InvokeRequired Then
            Dim d As New cbPrintConsole(AddressOf PrintConsole)
            Me.Invoke(d, New Object() {Msg})
        Else
            ConsoleBox.BeginUpdate()
            ConsoleBox.Items.Add(Msg)
            ' Trims in bulk: the 751st item removes the 250 oldest and leaves 501, so the list
            ' stays bounded without trimming on every add.
            If ConsoleBox.Items.Count > 750 Then
                Dim i As Integer
                For i = 0 To 249 Step 1
                    ConsoleBox.Items.RemoveAt(0)
                Next i

            End If
            ' Selecting the last item keeps the newest message in view.
            ConsoleBox.SelectedIndex = (ConsoleBox.Items.Count - 1)
            ConsoleBox.EndUpdate()
        End If
    End Sub

    Public Sub NotifyUsbConnection(ByVal rev As Byte)

        If Me.InvokeRequired Then
            Dim d As New cbtest(AddressOf NotifyUsbConnection)
            Me.Invoke(d, New Object() {rev})

        Else
            ' The rev argument is not used here, and the state comes from usbconnect. Button13 is
            ' enabled only while the first combo entry is chosen, and a disconnect puts the combo
            ' back on that entry.
            If usbconnect = True Then
                If ComboBox1.SelectedIndex = 0 Then
                    Button13.Enabled = True
                End If
                RadioButton1.Enabled = True
                RadioButton2.Enabled = True
                RadioButton3.Enabled = True
            Else
                Button13.Enabled = False
                RadioButton1.Enabled = False
                RadioButton2.Enabled = False
                RadioButton3.Enabled = False
                ComboBox1.SelectedIndex = 0
            End If
        End If
    End Sub

    Public Sub ReqSerNum(ByVal rev As Byte)
        If Me.InvokeRequired Then
            Dim d As New cbtest(AddressOf ReqSerNum)
            Me.Invoke(d, New Object() {rev})

        Else
            RequestRestoreSerialToolStripMenuItem.Visible = True
            ' Only revision &H4 hides the serial menu item, and any other value leaves it visible.
            If rev = &H4 Then
                RequestRestoreSerialToolStripMenuItem.Visible = False
            End If

        End If
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load



        Try
            ' config(0) selects the language. If the file can't be read, the error is logged and
            ' language 1 is used.
            Core.AppGlobals.GetFileApi().readfilebin("config.bin", config)
            SetLanguage(config(0))
        Catch ex As Exception
            PrintConsole(ex.Message)
            SetLanguage(1)

        End Try

        CheckBox1.Checked = True
        CheckBox2.Checked = True
        CheckBox4.Checked = True

        RichTextBox1.Text = ""
        RadioButton2.Enabled = False
        RadioButton3.Enabled = False
        RadioButton11.Enabled = False

        ComboBox1.SelectedIndex = 0
        Platform = My.Computer.Info.OSFullName
        file_open = False
        PrintConsole(Messages.LogMessages.Welcome & "GARRILIN v" & String.Format(My.Application.Info.Version.ToString) & Messages.LogMessages.WelcomeEnd)
        PrintConsole(Messages.LogMessages.OperatingSystem & Platform)
        PrintConsole(CStr(My.Computer.Registry.GetValue(sys_path_HKLM, "ProductName", "")))

        PrintConsole(Messages.LogMessages.ConnectProgrammer)

        RadioButton9.Checked = True
        Dim usbfile As New FileInfo(Application.StartupPath & "\LibUsbDotNet.dll")

        ' Without the library beside the executable, the form closes at once, before FormIsLoaded
        ' is set.
        If usbfile.Exists = False Then
            MsgBox(Messages.LogMessages.LibUsbNotFound, MsgBoxStyle.Critical, "Error!")
            Me.Close()
            Return
        End If
        Dim assemblyVersion As String = System.Reflection.AssemblyName.GetAssemblyName(usbfile.FullName).Version.ToString
        FormIsLoaded = True
        Try
            ' A missing or unreadable buffer file is only logged, so loading goes on.
            Core.AppGlobals.GetFileApi().readfilebin("mbbuffer.bin", mbbuffer)
        Catch ex As Exception
            PrintConsole(ex.Message)

        End Try


        ' Conversion failures are swallowed so they never stop the form from loading.
        Try
            ConvertOldDatabase()
        Catch ex As Exception

        End Try
    End Sub


    Private Sub MainForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Cleared on closing so that code checking FormIsLoaded stops treating the window as
        ' usable.
        FormIsLoaded = False
    End Sub

    Private Sub HandleNoOp(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub ExitClick(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub AboutClick(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        My.Forms.AboutBox1.ShowDialog(Me)
    End Sub

    Sub OpenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenToolStripMenuItem.Click
        Dim leninhex As Integer = 0
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            filepath = OpenFileDialog1.FileName
            Core.AppGlobals.GetFileApi().readfilebin(filepath, dataopen)
            file_open = True
            Me.Text = Application.ProductName & " " & "[" & filepath & "]"
            ' Files shorter than the view show all their bytes, so a 100-byte file is drawn from 0
            ' to 99. Longer files show their first 256 bytes.
            If dataopen.Length < 255 Then
                hex_viwer(dataopen, 0, dataopen.Length - 1)
            Else
                hex_viwer(dataopen, 0, 255)
            End If

            ' The bar has one step per 16-byte row, and CInt rounds half to even, so 1000 bytes
            ' give 62 rows and a maximum of 55. Files too small for that are clamped to 0.
            leninhex = CInt(dataopen.Length / 16)
            VScrollBar1.Maximum = Math.Max(leninhex - 7, 0)

        End If
    End Sub

    ' The bar's value is the first row shown; 16 rows of 16 bytes are drawn from there.
    Private Sub VScrollBar1_Scroll(sender As Object, e As ScrollEventArgs) Handles VScrollBar1.Scroll
        If dataopen IsNot Nothing Then hex_viwer(dataopen, e.NewValue * 16, e.NewValue * 16 + 255)
    End Sub


    Sub SafeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SafeToolStripMenuItem.Click
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' FileMode.Create overwrites an existing file. The loaded bytes are written unchanged.
            ' The file is closed even when the write throws.
            Using newFile As New FileStream(SaveFileDialog1.FileName, FileMode.Create)
                Dim writer As New BinaryWriter(newFile)
                writer.Write(dataopen)
                writer.Close()
            End Using
        End If
    End Sub

End Class
