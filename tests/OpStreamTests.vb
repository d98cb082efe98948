Imports System.Reflection
Imports LibUsbDotNet.StandIn

' Mode 5 is licensed per unit and the stand-in is refused: Detect's handler is called behind that gate,
' then the buttons it enables are clicked (Verify, which it leaves disabled, through its handler).
Public Class OpStreamTests

    Private Shared Function Chip(seed As Integer, Optional length As Integer = &H20000) As Byte()
        Dim bytes(length - 1) As Byte
        Call New Random(seed).NextBytes(bytes)
        Return bytes
    End Function

    Private Shared Function Run(form As Object, name As String, ParamArray args As Object()) As Object
        ' GetMethod returns Nothing for an unknown name, so a misspelt handler ends in a
        ' NullReferenceException. It throws AmbiguousMatchException if the name is overloaded.
        Return form.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(form, args)
    End Function

    ''' <summary>Main window in mode 5, which the licence refuses, after Detect run behind that gate.</summary>
    Private Shared Function Detected(image As Byte()) As garrilin.MainForm
        Dim form = OpenMainForm(image)
        form.ComboBox1.SelectedIndex = 5
        ' The disabled button confirms that the gate holds; the handler is then called directly
        ' with the form as the sender.
        Assert.False(form.Button13.Enabled)
        Run(form, "Button13_Click", form, EventArgs.Empty)
        Return form
    End Function

    <Fact>
    Public Sub DetectsAndReadsTheTarget()
        Dim image = Chip(1)
        Dim form = Detected(image)
        Dim text = ConsoleText(form.ConsoleBox)
        Assert.Contains("ESPI ENABLE. ID=1F00 device code: 0", text)
        Assert.Contains("JEDEC ID 0 0 11", text)
        Assert.Contains("STATUS 94", text)
        form.Button8.PerformClick()
        Assert.Equal(image, form.dataopen)
        ' Load_Algorithm's setup reads the first flash word into the data registers 0xFF001D-0xFF001A.
        Run(form, "Load_Algorithm")
        Dim regs = Programmer.Attached().TargetBytes
        ' The bytes run in reverse order: image byte 0 sits at 0xFF001D and byte 3 at 0xFF001A.
        Assert.Equal(image.Take(4), {regs(&HFF001DUI), regs(&HFF001CUI), regs(&HFF001BUI), regs(&HFF001AUI)})
    End Sub

    <Fact>
    Public Sub ErasesWritesAndVerifies()
        Dim form = Detected(Chip(3))
        form.Button9.PerformClick()
        Assert.Contains("-----End Erase all---", ConsoleText(form.ConsoleBox))
        Assert.Equal(Filled(&H20000, &HFF), Programmer.Attached().Memory)

        form.dataopen = Chip(4)
        form.Button11.PerformClick()
        Assert.Contains(Resources2.StringTable.GetString(28094), ConsoleText(form.ConsoleBox))
        Assert.Equal(form.dataopen, Programmer.Attached().Memory)
        Run(form, "VerifyClick", form, EventArgs.Empty)
        Assert.DoesNotContain("file not corret", ConsoleText(form.ConsoleBox))
        ' 70000 is 273*256 + 112, so the verify error names 273 and 112.
        form.dataopen(70000) = form.dataopen(70000) Xor CByte(1)
        Run(form, "VerifyClick", form, EventArgs.Empty)
        Assert.Contains("error in 273 on 112 -- 11170", ConsoleText(form.ConsoleBox))
    End Sub

    <Fact>
    Public Sub RefusesToFlashAChipOfAnotherSize()
        Dim image = Chip(5, &H10000)
        Dim form = Detected(image)
        form.dataopen = Chip(6)
        form.CheckBox1.Checked = False
        form.Button11.PerformClick()
        Assert.Contains(Resources2.StringTable.GetString(33206), ConsoleText(form.ConsoleBox))
        Assert.Equal(image, Programmer.Attached().Memory)
    End Sub

    <Fact>
    Public Sub ServiceButtonsRunAndBootTableLandsWhole()
        ' No Detect here; the five handlers run in order on a freshly opened window.
        Dim form = OpenMainForm(Chip(7))
        For Each handler In {"RunSpiTestSequence", "SendRawCommand", "OnWriteBootClick", "OnReadBootClick", "OnSendConfigClick"}
            Run(form, handler, form, EventArgs.Empty)
        Next
        ' 346 words from 0x10000; Command_29 carries 0x1030C-0x10344, first word 0x58250110.
        Dim ram = Programmer.Attached().TargetBytes
        ' 346 words are 1384 bytes, and every address from 0x10000 to 0x10567 must have been
        ' written.
        Assert.All(Enumerable.Range(&H10000, 346 * 4), Sub(a) Assert.True(ram.ContainsKey(CUInt(a))))
        ' The word 0x58250110 is stored low byte first, so 0x1030C holds 0x10 and 0x1030F holds
        ' 0x58.
        Assert.Equal(New Byte() {&H10, &H1, &H25, &H58}, {ram(&H1030CUI), ram(&H1030DUI), ram(&H1030EUI), ram(&H1030FUI)})
        ' Cam2 out reads 345 of those words back into the buffer.
        Assert.Equal(Enumerable.Range(&H10000, 345 * 4).Select(Function(a) ram(CUInt(a))), form.dataopen)
    End Sub

    <Fact>
    Public Sub NuvotonShowsTheTargetAnswer()
        ' Opening the main window attaches the chip image; only the nuvoton panel is used after
        ' that.
        OpenMainForm(Chip(8))
        Using panel As New garrilin.nuvoton
            panel.Show()
            panel.Button38.PerformClick()
            Assert.Equal("1F 0 0 0", panel.ConsoleBox.Items(0))
            panel.Button14.PerformClick()
            ' Button14 empties the panel's console list.
            Assert.Equal(0, panel.ConsoleBox.Items.Count)
            panel.Button15.PerformClick()
            panel.Button37.PerformClick()
            ' After Button15 and Button37, Label11 shows the same four values as Button38 printed,
            ' joined by dashes.
            Assert.Equal("1F-0-0-0", panel.Label11.Text)
        End Using
    End Sub

End Class
