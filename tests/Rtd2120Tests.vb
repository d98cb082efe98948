' Tests RTD2120 support in mode 2 with RadioButton11. Detect selects that mode and clicks Detect.
' Image is 98304 bytes from seed 1, so every call returns an equal array. The tests check ISP
' entry and the refusal on a tiny image, then erase with blank check, and write with verify.
Imports Messages
Imports Resources2

Public Class Rtd2120Tests

    ''' <summary>The main window in mode 2 with RadioButton11 after Detect.</summary>
    Private Shared Function Detect(image As Byte()) As garrilin.MainForm
        Dim form = OpenMainForm(image)
        form.ComboBox1.SelectedIndex = 2
        form.RadioButton11.Checked = True
        form.Button13.PerformClick()
        Return form
    End Function

    Private Shared Function Image() As Byte()
        Dim bytes(98303) As Byte
        Call New Random(1).NextBytes(bytes)
        Return bytes
    End Function

    <Fact>
    Public Sub DetectEntersIspAndReadGetsTheImage()
        Dim form = Detect(Image())
        Assert.Contains("done isp mode 2120", ConsoleText(form.ConsoleBox))
        form.Button8.PerformClick()
        ' A second call to Image() is equal to the first because the seed is fixed.
        Assert.Equal(Image(), form.dataopen)
        form.Close()
    End Sub

    <Fact>
    Public Sub DetectWithoutAnAnswerAsksToUnplug()
        ' A 100-byte zero image gets no ISP answer, so Detect asks for the cable to be unplugged
        ' and Read stays disabled.
        Dim form = Detect(New Byte(99) {})
        Assert.Contains("please disconect cable usb in board", ConsoleText(form.ConsoleBox))
        Assert.False(form.Button8.Enabled)
        form.Close()
    End Sub

    <Fact>
    Public Sub EraseThenBlankCheckPasses()
        Dim form = Detect(Image())
        form.Button10.PerformClick()
        Assert.Contains(LogMessages.BlankCheckFailed, ConsoleText(form.ConsoleBox))
        form.Button9.PerformClick()
        form.Button10.PerformClick()
        Assert.Contains(StringTable.GetString(27128), ConsoleText(form.ConsoleBox))
        Assert.Contains(LogMessages.BlankCheckPassed, ConsoleText(form.ConsoleBox))
        form.Close()
    End Sub

    <Fact>
    Public Sub WriteWithVerifyThenVerifyFindsAChangedByte()
        ' The chip starts all zeros; ticking CheckBox4 makes Write verify, so the verify message
        ' must appear.
        Dim form = Detect(Filled(98304, 0))
        form.dataopen = Image()
        form.CheckBox4.Checked = True
        form.Button11.PerformClick()
        Assert.Contains(StringTable.GetString(28832), ConsoleText(form.ConsoleBox))
        ' One flipped bit at 70000 must make Verify report its error string.
        form.dataopen(70000) = form.dataopen(70000) Xor 1
        form.Button12.PerformClick()
        Assert.Contains(StringTable.GetString(31230), ConsoleText(form.ConsoleBox))
        form.Close()
    End Sub

End Class
