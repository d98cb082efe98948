Imports LibUsbDotNet.StandIn

' MEC1609, mode 3 with RadioButton12 (pages &H2FF, erase &H5F). Texts are string-table numbers.
Public Class Mec1609Tests

    Private Shared Function Chip() As Byte()
        Dim bytes(&H47FFF) As Byte
        Call New Random(9).NextBytes(bytes)
        Return bytes
    End Function

    ''' <summary>The main window in mode 3 after Detect, the chip's status register set first.</summary>
    Private Shared Function Detected(image As Byte(), Optional status As UInteger = 0) As garrilin.MainForm
        Dim form = OpenMainForm(image)
        ' The register has to be set before Button13 runs Detect; 0 gives the unlocked case and 8
        ' the locked one.
        Programmer.Attached().MecRegisters(&HFF390C) = status
        form.ComboBox1.SelectedIndex = 3
        form.Button13.PerformClick()
        Return form
    End Function

    <Fact>
    Public Sub DetectFindsUnlockedChip()
        Dim form = Detected(Chip())
        Assert.Contains("31604" & "1609047", ConsoleText(form.ConsoleBox))
        Assert.Contains("31796", ConsoleText(form.ConsoleBox))
        Assert.True(form.Button8.Enabled And form.CheckBox6.Checked And form.CheckBox3.Checked)
    End Sub

    <Fact>
    Public Sub StatusShowsLockOfLockedChip()
        Dim form = Detected(Chip(), 8)
        Assert.Contains("31736", ConsoleText(form.ConsoleBox))
        Assert.False(form.CheckBox6.Enabled Or form.CheckBox3.Enabled)
        form.Button15.PerformClick()
        ' Button15 prints the status register, so the console ends with the 8 that was set.
        Assert.EndsWith(vbLf & "8", ConsoleText(form.ConsoleBox))
    End Sub

    <Fact>
    Public Sub ReadGivesMainPagesThenInfoBlock()
        Dim image = Chip()
        Dim form = Detected(image)
        form.Button8.PerformClick()
        ' Expected read: bytes 0 to 0x2FFFF, then the 0x800 bytes at 0x40000. The area from
        ' 0x30000 to 0x3FFFF is skipped.
        Assert.Equal(image.Take(&H30000).Concat(image.Skip(&H40000).Take(&H800)).ToArray(), form.dataopen)
    End Sub

    <Fact>
    Public Sub BlankCheckFailsUntilErased()
        Dim form = Detected(Chip())
        form.Button10.PerformClick()
        Assert.Contains("32012", ConsoleText(form.ConsoleBox))
        form.Button9.PerformClick()
        form.Button10.PerformClick()
        Assert.Contains("32184", ConsoleText(form.ConsoleBox))
    End Sub

    <Fact>
    Public Sub WriteThenVerifyCatchesChangedByte()
        Dim form = Detected(Filled(&H48000, &HFF))
        ' 0x2800 bytes of the seeded image go onto a chip that is all 0xFF, so the write and
        ' verify messages must both appear.
        form.dataopen = Chip().Take(&H2800).ToArray()
        form.Write_MEC1609(&H1F)
        form.Verify_MEC1609(&H1F)
        Assert.Contains("28130", ConsoleText(form.ConsoleBox))
        Assert.Contains("28832", ConsoleText(form.ConsoleBox))
        ' 0x2700 is 9984, which is 39*256 + 0, so the verify error carries 39 and 0.
        form.dataopen(&H2700) = form.dataopen(&H2700) Xor 1
        form.Verify_MEC1609(&H1F)
        Assert.Contains("28722" & 39 & "28668" & 0, ConsoleText(form.ConsoleBox))
    End Sub

    <Fact>
    Public Sub WriteOverUnerasedChipFails()
        Dim form = Detected(Chip())
        ' The chip is not erased, so even all-0xFF data must make the write report its failure
        ' message.
        form.dataopen = Filled(&H2800, &HFF)
        form.Write_MEC1609(&H1F)
        Assert.Contains("31936", ConsoleText(form.ConsoleBox))
    End Sub

End Class
