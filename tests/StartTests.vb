Imports System.Threading
Imports System.Windows.Forms

Public Class StartTests

    <Fact>
    Public Sub StartsConnectsAsUnactivatedAndDisconnects()
        Dim request As String = Path.Combine(Application.StartupPath, "mbser.bin")
        File.Delete(request)
        Attach(New Byte(&HFFFF) {})
        Dim main As New Thread(Sub() Core.AppGlobals.Main(Nothing))
        main.SetApartmentState(ApartmentState.STA)
        main.Start()
        Assert.True(SpinWait.SpinUntil(Function() File.Exists(request), 20000))
        Dim form = Core.AppGlobals.MainForm
        Assert.True(form.FormIsLoaded)
        Assert.Contains("GARRILIN v", ConsoleText(form.ConsoleBox))
        Assert.True(SpinWait.SpinUntil(Function() form.RequestRestoreSerialToolStripMenuItem.Available, 5000))
        Assert.False(form.usbconnect)
        Assert.False(form.Button13.Enabled Or form.Button8.Enabled)

        Environment.SetEnvironmentVariable("GARRILIN_CHIP", Nothing)
        Assert.True(SpinWait.SpinUntil(Function() ConsoleText(form.ConsoleBox).Contains(Messages.LogMessages.DisconnectDevice), 5000))
        form.Invoke(Sub() form.Close())
        Assert.True(main.Join(10000))
        Assert.False(form.FormIsLoaded)
    End Sub

End Class
