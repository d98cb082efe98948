Imports System.Reflection
Imports System.Windows.Forms

Public Class FileMenuTests

    ''' <summary>Presses Open/Save on the file dialog the next click shows, as a user would.</summary>
    Private Sub AcceptDialog()
        ' The timer ticks on the UI thread and keeps ticking inside the dialog's modal loop while
        ' the click is blocked. It polls every 100 ms for the first open form with an
        ' AcceptButton, then stops so that it presses only once.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim d = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.AcceptButton IsNot Nothing)
                               If d Is Nothing Then Return
                               t.Stop()
                               d.AcceptButton.PerformClick()
                           End Sub
        t.Start()
    End Sub

    ''' <summary>Writes bytes to a file of this name in a new temporary folder.</summary>
    Private Function TempFile(name As String, bytes As Byte()) As String
        ' A new GUID-named folder lets tests reuse a file name without clashing, and leaves the
        ' file alone in its folder for a dialog that opens there.
        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName
        File.WriteAllBytes(Path.Combine(folder, name), bytes)
        Return Path.Combine(folder, name)
    End Function

    Private Sub OpenFile(form As garrilin.MainForm, bytes As Byte())
        form.OpenFileDialog1.FileName = TempFile("rom.bin", bytes)
        AcceptDialog()
        form.OpenToolStripMenuItem.PerformClick()
    End Sub

    Private Sub ScrollTo(form As garrilin.MainForm, row As Integer)
        ' OnScroll is protected, so it is reached by reflection; a ThumbPosition event at row acts
        ' as if the user had dragged the thumb there.
        GetType(ScrollBar).GetMethod("OnScroll", BindingFlags.NonPublic Or BindingFlags.Instance).
            Invoke(form.VScrollBar1, {New ScrollEventArgs(ScrollEventType.ThumbPosition, row)})
    End Sub

    <Fact>
    Public Sub OpenShowsTheFileAsHexAndTheBarScrollsIt()
        ' 4096 bytes running 00 to FF sixteen times over, so every offset's byte equals the offset
        ' mod 256.
        Dim bytes = Enumerable.Range(0, 4096).Select(Function(i) CByte(i Mod 256)).ToArray()
        Using form = OpenMainForm(New Byte(&HFFFF) {})
            OpenFile(form, bytes)
            Assert.Equal(bytes, form.dataopen)
            Assert.EndsWith("[" & form.OpenFileDialog1.FileName & "]", form.Text)
            ' Only 16 rows of the 256 in the file are drawn at a time.
            Assert.Equal(16, form.RichTextBox1.Lines.Count(Function(l) l <> ""))
            Assert.StartsWith("00000000: 00 01 02", form.RichTextBox1.Text)
            Assert.Equal(249, form.VScrollBar1.Maximum)
            ScrollTo(form, 240)
            ' Row 240 starts at 240 × 16 = 0xF00, whose byte is 0xF00 mod 256 = 00; sixteen rows
            ' on, the last shown row is 0xFF0, the file's final row, starting with F0.
            Assert.StartsWith("00000F00: 00 01", form.RichTextBox1.Text)
            Assert.Contains("00000FF0: F0 F1", form.RichTextBox1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ShortAndEmptyFilesOpenAndScrollWithoutFault()
        Using form = OpenMainForm(New Byte(&HFFFF) {})
            ' 40 bytes fill rows at 0x00 and 0x10 and half of the row at 0x20, hence three lines,
            ' the last holding eight AB bytes.
            OpenFile(form, Filled(40, &HAB))
            Assert.Equal(3, form.RichTextBox1.Lines.Count(Function(l) l <> ""))
            Assert.Equal(0, form.VScrollBar1.Minimum)
            ' Scrolling to the current value of a file shorter than one screen must still redraw
            ' without error.
            ScrollTo(form, form.VScrollBar1.Value)
            Assert.Contains("00000020: AB AB AB AB AB AB AB AB ", form.RichTextBox1.Text)
            ' Opening an empty file must clear the view rather than keep the previous file's text.
            OpenFile(form, New Byte() {})
            Assert.Equal("", form.RichTextBox1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SaveWritesTheBufferUnchanged()
        ' Appending .new gives a path that does not exist yet, so the save has to create the file.
        Dim target As String = TempFile("saved.bin", {}) & ".new"
        Using form = OpenMainForm(New Byte(&HFFFF) {})
            ' The buffer is set directly, so the save is tested without opening a file first.
            form.dataopen = Filled(300, &H5A)
            form.SaveFileDialog1.FileName = target
            AcceptDialog()
            form.SafeToolStripMenuItem.PerformClick()
        End Using
        ' The file is read after the form is disposed, so this checks what the save left on disk.
        Assert.Equal(Filled(300, &H5A), File.ReadAllBytes(target))
    End Sub

    <Fact>
    Public Sub ExitClosesTheWindow()
        Dim form = OpenMainForm(New Byte(&HFFFF) {})
        form.ExitToolStripMenuItem.PerformClick()
        Assert.False(form.FormIsLoaded)
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub ArabicAndPortugueseRelabelTheFormAndAreStored()
        ' The language choice is stored in a file in the program's startup folder, whose name
        ' comes from the string table.
        Dim stored As String = Application.StartupPath & Resources2.StringTable.GetString(29936)
        Using form = OpenMainForm(New Byte(&HFFFF) {})
            form.العربيةToolStripMenuItem.PerformClick()
            Assert.Equal("قراءة", form.Button8.Text)
            Assert.Equal(RightToLeft.Yes, form.ConsoleBox.RightToLeft)
            ' The stored choice is four bytes with the language number in the first: 3 after
            ' Arabic, 4 after Portuguese.
            Assert.Equal({3, 0, 0, 0}, File.ReadAllBytes(stored))
            form.РortuguêsToolStripMenuItem.PerformClick()
            Assert.Equal("Ler", form.Button8.Text)
            Assert.Equal(RightToLeft.No, form.ConsoleBox.RightToLeft)
            Assert.Equal({4, 0, 0, 0}, File.ReadAllBytes(stored))
        End Using
        ' Deleting the stored file keeps later tests from starting in the last language chosen.
        File.Delete(stored)
    End Sub

    ''' <summary>Shows "Request restore serial" as connecting an unactivated unit does, then picks the file.</summary>
    Private Function RequestRestore(form As garrilin.MainForm, file As Byte()) As Byte()
        form.garrilin_connect_normal_mode()
        Dim before(31) As Byte
        ' Serial slot 0 is read before the request so that the caller can check that the refused
        ' restore wrote nothing.
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HFC, before, 0, 0)
        ' The dialog starts in a folder that holds only the request file.
        form.OpenFileDialog1.InitialDirectory = Path.GetDirectoryName(TempFile("crp.hex", file))
        Assert.True(form.RequestRestoreSerialToolStripMenuItem.Available)
        AcceptDialog()
        form.RequestRestoreSerialToolStripMenuItem.PerformClick()
        ' The item is hidden once the request has been handled, whatever its outcome.
        Assert.False(form.RequestRestoreSerialToolStripMenuItem.Available)
        Return before
    End Function

    <Fact>
    Public Sub RestoreRequestIsRefusedAndNothingIsWritten()
        Using form = OpenMainForm(New Byte(&HFFFF) {})
            ' The request file is the bytes 1 to 32 encrypted under the same key the form decrypts
            ' with, so it decrypts and reaches the licence server, which answers Nothing.
            Dim request = New garrilin.Simple3Des("23321563").EncryptData(Enumerable.Range(1, 32).Select(Function(i) CByte(i)).ToArray())
            Dim before = RequestRestore(form, request)
            Dim after(31) As Byte
            Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HFC, after, 0, 0)
            ' The 32 bytes of slot 0 match their earlier values, so the refusal left the slot
            ' untouched.
            Assert.Equal(before, after)
            Assert.EndsWith("СЕРИЙНЫЙ НОМЕР УЖЕ ЗАПИСАН!", ConsoleText(form.ConsoleBox))
        End Using
    End Sub

    <Fact>
    Public Sub RestoreFileThatDoesNotDecryptPrintsKeyMismatch()
        Using form = OpenMainForm(New Byte(&HFFFF) {})
            ' Forty bytes of 7 do not decrypt under the key, so the request stops with the
            ' key-mismatch message before any server call.
            RequestRestore(form, Filled(40, 7))
            Assert.Contains("Не соответствует текущий ключ", ConsoleText(form.ConsoleBox))
        End Using
    End Sub

End Class
