Imports System.Windows.Forms

' The tests share one programmer stand-in and one SPI_API instance: they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module TestRig

    ' The program looks for LibUsbDotNet.dll beside its start-up path, which here is the test host's.
    Sub New()
        Dim library As String = Path.Combine(Application.StartupPath, "LibUsbDotNet.dll")
        If Not File.Exists(library) Then File.Copy(GetType(LibUsbDotNet.UsbDevice).Assembly.Location, library)
    End Sub

    ''' <summary>Attaches the programmer stand-in with a chip image of these bytes.</summary>
    Public Function Attach(image As Byte()) As String
        Dim path As String = IO.Path.GetTempFileName()
        File.WriteAllBytes(path, image)
        Environment.SetEnvironmentVariable("GARRILIN_CHIP", path)
        Return path
    End Function

    ''' <summary>
    ''' The main window, loaded, with the stand-in attached and connected as PollDevice connects it.
    ''' The unit is unactivated, so usbconnect is set here: tests begin behind the licence gate.
    ''' </summary>
    Public Function OpenMainForm(image As Byte()) As garrilin.MainForm
        Attach(image)
        Dim form As New garrilin.MainForm
        Core.AppGlobals.MainForm = form
        form.Show()
        Assert.True(Core.AppGlobals.SpiTransfer.Connect())
        form.usbconnect = True
        Return form
    End Function

    Public Function ConsoleText(console As ListBox) As String
        Return String.Join(vbLf, console.Items.Cast(Of Object))
    End Function

    Public Function Filled(length As Integer, value As Byte) As Byte()
        Dim bytes(length - 1) As Byte
        For i As Integer = 0 To length - 1
            bytes(i) = value
        Next
        Return bytes
    End Function

End Module
