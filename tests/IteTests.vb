Public Class IteTests

    ''' <summary>
    ''' The image is 0x20000 bytes, since &amp;H1FFFF is the upper bound. Each byte is i*7 plus its
    ''' 256-byte page number, keeping the low byte. For example, i = 257 gives 1799 + 1 = 1800, and
    ''' 1800 And 255 is 8. Adding the page number keeps each page from repeating the one before it.
    ''' </summary>
    Private Shared Function Pattern() As Byte()
        Dim image(&H1FFFF) As Byte
        For i As Integer = 0 To image.Length - 1
            image(i) = CByte((i * 7 + i \ 256) And &HFF)
        Next
        Return image
    End Function

    <Fact>
    Public Sub DetectNamesTheChipAndEnablesReadToVerify()
        Dim form = OpenMainForm(Pattern())
        ' Read and Verify stay disabled until Detect has named the chip.
        Assert.False(form.Button8.Enabled Or form.Button12.Enabled)
        form.ReadChipId()
        Assert.Contains("ID    HI:8580", ConsoleText(form.ConsoleBox))
        Assert.Contains("SN    HI:FFFFFE", ConsoleText(form.ConsoleBox))
        Assert.True(form.Button8.Enabled And form.Button9.Enabled And form.Button10.Enabled And form.Button11.Enabled And form.Button12.Enabled)
        form.Close()
    End Sub

    ' Mode 4 stays refused for this unit; the Read button runs behind that gate once Detect has run.
    <Fact>
    Public Sub ReadButtonReadsTheWhole128KiB()
        Dim form = OpenMainForm(Pattern())
        form.ComboBox1.SelectedIndex = 4
        form.ReadChipId()
        form.Button8.PerformClick()
        Assert.Equal(Pattern(), form.dataopen)
        form.Close()
    End Sub

    <Fact>
    Public Sub EraseLeavesTheChipBlank()
        Dim form = OpenMainForm(Pattern())
        ' The patterned chip is not empty, so the first blank check must not log the empty-check
        ' message.
        form.BlankCheckITEint()
        Assert.Contains(Messages.LogMessages.T_LineSTR & "0 ByteTr:0", ConsoleText(form.ConsoleBox))
        Assert.DoesNotContain(Messages.LogMessages.T_BlankEmptyCheckITE, ConsoleText(form.ConsoleBox))
        form.EraseITEint()
        form.BlankCheckITEint()
        Assert.Contains(Messages.LogMessages.T_BlankEmptyCheckITE, ConsoleText(form.ConsoleBox))
        form.Close()
    End Sub

    <Fact>
    Public Sub WritesAnOpenedFileThatVerifies()
        ' The chip starts fully erased (0xFF), so the write is the only thing that can put the
        ' pattern there.
        Dim form = OpenMainForm(Filled(&H20000, &HFF))
        Dim file As String = Path.GetTempFileName()
        IO.File.WriteAllBytes(file, Pattern())
        Core.AppGlobals.GetFileApi().readfilebin(file, form.dataopen)
        form.WriteITEint()
        Assert.True(form.VerifyITEext(&H20000))
        form.dataopen(&H1234) = form.dataopen(&H1234) Xor 1
        Assert.False(form.VerifyITEext(&H20000))
        Assert.Contains(Messages.LogMessages.T_LineSTR & "18 ByteTr:52", ConsoleText(form.ConsoleBox))
        form.Close()
        IO.File.Delete(file)
    End Sub

    ' The 8580 routines run the same jobs after their own setup.
    <Fact>
    Public Sub Ite8580RoutinesEraseWriteAndVerify()
        Dim form = OpenMainForm(Pattern())
        form.EraseITEint80()
        form.BlankCheckITEint80()
        Assert.Contains(Messages.LogMessages.T_BlankEmptyCheckITE, ConsoleText(form.ConsoleBox))
        ' dataopen is set to the pattern again so the 8580 write has a known source for
        ' VerifyITE80 to compare against.
        form.dataopen = Pattern()
        form.WriteITEint80()
        Assert.True(form.VerifyITE80(&H20000))
        form.Close()
    End Sub

End Class
