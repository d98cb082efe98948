''' <summary>
''' Tests KB9012 support in mode 0 with RadioButton1. Detected brings the window to the detected
''' state. The tests then click Read (Button8), Erase (Button9), Blank Check (Button10), Write
''' (Button11) and Verify (Button12), and check the last console line or the whole console. Chip
''' images are 128 KiB of random bytes from a fixed seed, so one seed always gives the same image.
''' Errors are reported as a page and a byte within 128-byte pages.
''' </summary>
Public Class Kb9012Tests

    Private Shared Function Chip(seed As Integer) As Byte()
        Dim bytes(&H1FFFF) As Byte
        Call New Random(seed).NextBytes(bytes)
        Return bytes
    End Function

    ''' <summary>Main window in mode 0 with RadioButton1 after Detect.</summary>
    Private Shared Function Detected(image As Byte()) As garrilin.MainForm
        Dim form = OpenMainForm(image)
        form.NotifyUsbConnection(3)
        form.RadioButton1.Checked = True
        form.Button13.PerformClick()
        Return form
    End Function

    ''' <summary>What Open does: the file's bytes in dataopen, file_open set.</summary>
    Private Shared Sub OpenFile(form As garrilin.MainForm, bytes As Byte())
        form.dataopen = bytes
        form.file_open = True
    End Sub

    Private Shared Function LastLine(form As garrilin.MainForm) As String
        Return form.ConsoleBox.Items(form.ConsoleBox.Items.Count - 1).ToString()
    End Function

    <Fact>
    Public Sub DetectsAndReadsTheChip()
        Dim image = Chip(1)
        Dim form = Detected(image)
        Assert.Contains("KB9012 connected", ConsoleText(form.ConsoleBox))
        form.Button8.PerformClick()
        Assert.Equal(image, form.dataopen)
        Assert.StartsWith("00000000: " & Hex(image(0)).PadLeft(2, "0"c) & " " & Hex(image(1)).PadLeft(2, "0"c), form.RichTextBox1.Text)
    End Sub

    <Fact>
    Public Sub ErasedChipIsBlank()
        Dim image(&H1FFFF) As Byte
        ' Offset 647 is page 5, byte 7 with 128-byte pages; the blank-check error is expected to
        ' name exactly that position.
        image(128 * 5 + 7) = 1
        Dim form = Detected(image)
        form.Button10.PerformClick()
        Assert.Equal(vbTab & "Blank Check ERROR: page - 5 byte - 7", LastLine(form))
        form.Button9.PerformClick()
        form.Button10.PerformClick()
        Assert.Equal(Messages.LogMessages.SuccsesBlank, LastLine(form))
    End Sub

    <Fact>
    Public Sub WritesAFileWithEraseBlankAndVerify()
        Dim form = Detected(Chip(2))
        ' With no file open, Write only logs a request to open one; OpenFile then sets the same
        ' state that Open would.
        form.Button11.PerformClick()
        Assert.Equal("Open Bin file", LastLine(form))
        OpenFile(form, Chip(3))
        form.Button11.PerformClick()
        Assert.Contains(Messages.LogMessages.SuccsesBlank, ConsoleText(form.ConsoleBox))
        Assert.Equal("Verify successful!", LastLine(form))
    End Sub

    <Fact>
    Public Sub VerifiesAndReportsAChangedByte()
        Dim image = Chip(4)
        Dim form = Detected(image)
        ' The clone gives dataopen an array of its own, so the later flip changes only the file
        ' side and not the image array.
        OpenFile(form, image.Clone())
        form.Button12.PerformClick()
        Assert.Equal("Verify successful!", LastLine(form))
        ' 128*3 + 5 = 389, which is page 3, byte 5, the position the Verify error must name.
        form.dataopen(128 * 3 + 5) = form.dataopen(128 * 3 + 5) Xor CByte(1)
        form.Button12.PerformClick()
        Assert.Contains(vbTab & "Verify ERROR: page - 3 byte - 5", ConsoleText(form.ConsoleBox))
    End Sub

    <Fact>
    Public Sub WriteStopsOnANonBlankChipUntilErased()
        Dim form = Detected(Chip(5))
        OpenFile(form, Chip(6))
        ' With CheckBox1 off, Write stops at the blank check on the non-blank chip. Ticking
        ' CheckBox1 lets the same click go on to a successful verify.
        form.CheckBox1.Checked = False
        form.CheckBox2.Checked = True
        form.Button11.PerformClick()
        Assert.StartsWith(vbTab & "Blank Check ERROR", LastLine(form))
        form.CheckBox1.Checked = True
        form.Button11.PerformClick()
        Assert.Equal("Verify successful!", LastLine(form))
    End Sub

End Class
