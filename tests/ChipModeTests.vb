''' <summary>
''' Checks that with no programmer attached, clicking the two buttons logs the connect-first message
''' exactly twice in all. It also checks that the connection flag, the SPI size and the Button8 and
''' Button10 states stay as they were.
''' </summary>
Public Class ChipModeTests

    ' With no programmer connected, Detect and Erase say so and change nothing.
    <Fact>
    Public Sub DetectAndEraseSayNotConnected()
        ' With the variable cleared, Programmer.Attached returns Nothing, so no device can be
        ' found.
        Environment.SetEnvironmentVariable("GARRILIN_CHIP", Nothing)
        Dim form As New garrilin.MainForm
        form.Show()
        ' PerformClick does nothing on a disabled button, so both are enabled by hand to make the
        ' clicks reach their handlers.
        form.Button13.Enabled = True
        form.Button9.Enabled = True
        form.Button13.PerformClick()
        form.Button9.PerformClick()
        Assert.Equal(2, ConsoleText(form.ConsoleBox).Split(CChar(vbLf)).Count(Function(line) line = Messages.LogMessages.ConnectProgrammerFirst))
        Assert.False(form.connect9012)
        Assert.Equal(0, form.SpiSize)
        Assert.False(form.Button8.Enabled Or form.Button10.Enabled)
        form.Close()
    End Sub

End Class
