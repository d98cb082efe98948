Imports System.Threading
Imports System.Windows.Forms

Public Class StartTests

    ''' <summary>Starts the program as its Sub Main does; the tests of this class run it in turn.</summary>
    Private Shared Function StartProgram() As Thread
        Core.AppGlobals.IsShuttingDown = False
        Dim main As New Thread(Sub() Core.AppGlobals.Main(Nothing))
        main.SetApartmentState(ApartmentState.STA)
        main.Start()
        Return main
    End Function

    Private Shared Sub CloseProgram(form As garrilin.MainForm, main As Thread)
        form.Invoke(Sub() form.Close())
        Assert.True(main.Join(10000))
        Assert.False(form.FormIsLoaded)
    End Sub

    <Fact>
    Public Sub StartsConnectsAsUnactivatedAndDisconnects()
        Dim request As String = Path.Combine(Application.StartupPath, "mbser.bin")
        File.Delete(request)
        Attach(New Byte(&HFFFF) {})
        Dim main As Thread = StartProgram()
        Assert.True(SpinWait.SpinUntil(Function() File.Exists(request), 20000))
        Dim form = Core.AppGlobals.MainForm
        Assert.True(form.FormIsLoaded)
        Assert.Contains("GARRILIN v", ConsoleText(form.ConsoleBox))
        Assert.True(SpinWait.SpinUntil(Function() form.RequestRestoreSerialToolStripMenuItem.Available, 5000))
        Assert.False(form.usbconnect)
        Assert.False(form.Button13.Enabled Or form.Button8.Enabled)

        Environment.SetEnvironmentVariable("GARRILIN_CHIP", Nothing)
        Assert.True(SpinWait.SpinUntil(Function() ConsoleText(form.ConsoleBox).Contains(Messages.LogMessages.DisconnectDevice), 5000))
        CloseProgram(form, main)
    End Sub

    <Fact>
    Public Sub ConnectsInDfuModeAndErasesTheFirmwareFlash()
        Attach(New Byte(&HFFFF) {})
        Environment.SetEnvironmentVariable("GARRILIN_DFU", "1")
        Dim main As Thread = StartProgram()
        Assert.True(SpinWait.SpinUntil(Function() Core.AppGlobals.MainForm IsNot Nothing AndAlso Core.AppGlobals.MainForm.IsUsbDfuConnected, 20000))
        Dim form = Core.AppGlobals.MainForm
        Assert.Contains(Messages.LogMessages.WaitDFUmode, ConsoleText(form.ConsoleBox))
        Assert.False(form.Button13.Enabled Or form.Button8.Enabled)

        Dim panel As New garrilin.Registers
        panel.Show()
        panel.Button9.PerformClick()
        panel.Close()
        Assert.True(LibUsbDotNet.StandIn.Programmer.Attached().FirmwareErased)

        Environment.SetEnvironmentVariable("GARRILIN_DFU", Nothing)
        Environment.SetEnvironmentVariable("GARRILIN_CHIP", Nothing)
        Assert.True(SpinWait.SpinUntil(Function() ConsoleText(form.ConsoleBox).Contains(Messages.LogMessages.DisconnectDevice), 5000))
        CloseProgram(form, main)
    End Sub

End Class
