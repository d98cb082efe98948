Imports garrilin
Namespace Global.Core
Module AppGlobals

    ''' <summary>
    ''' Set by Main once the form has closed and again by Shutdown. Xtick checks it before each poll
    ''' pass, and PollDevice checks it before calling back into the form.
    ''' </summary>
    Public IsShuttingDown As Boolean = False
    Public IsReconnectPending As Boolean = False

    Public Enum ConnectionState
        worker_state_disconnected = 0
        DFU = 3
        SPI = 2
        ADC = 1
    End Enum

    ''' <summary>
    ''' Written by PollDevice on the Xtick thread and by Disconnect, and read by Shutdown.
    ''' PollDevice only moves it between worker_state_disconnected, DFU and SPI.
    ''' </summary>
    Public CurrentMode As ConnectionState = ConnectionState.worker_state_disconnected

    Public MainForm As garrilin.MainForm
    Public TemplateIndex As Integer = 0

    Public SelectedTemplate As String = ""

    Public IsDeviceBusy As Boolean = False

    ''' <summary>
    ''' The DFU and file objects sit behind Get/Set pairs, so callers can swap in other instances.
    ''' SpiTransfer is exposed directly and declared WithEvents, so its events can be bound with
    ''' Handles clauses.
    ''' </summary>
    Private dfuApi As New garrilin.dfu_api
    Public WithEvents SpiTransfer As New garrilin.SPI_API
    Private fileApi As New garrilin.file_api

    Public Function GetDfuApi() As garrilin.dfu_api
        Return dfuApi
    End Function

    Public Sub SetDfuApi(ByVal value As garrilin.dfu_api)
        dfuApi = value
    End Sub

    Public Function GetFileApi() As garrilin.file_api
        Return fileApi
    End Function

    Public Sub SetFileApi(ByVal value As garrilin.file_api)
        fileApi = value
    End Sub

    ''' <summary>
    ''' STAThread is required because Windows Forms runs on this thread. Application.Run blocks
    ''' until MainForm closes, while the poll thread works alongside it.
    ''' </summary>
    <STAThread()> _
    Public Sub Main(ByVal args As String())

        MainForm = New garrilin.MainForm

        Dim thread As New Threading.Thread(AddressOf Xtick)
        thread.Start()

        System.Windows.Forms.Application.Run(MainForm)

        ' The poll thread ends before the connection is shut down.
        IsShuttingDown = True
        ' Join can wait up to one 500 ms sleep plus one PollDevice call before Xtick notices the
        ' flag.
        thread.Join()
        Shutdown()
    End Sub

    ''' <summary>
    ''' Only an SPI connection is closed here. In DFU mode the state is left as it is.
    ''' </summary>
    Public Sub Shutdown()
        IsShuttingDown = True

        If (CurrentMode = ConnectionState.SPI) Then
            SpiTransfer.Disconnect()
        End If
    End Sub

    Public IsStartupComplete As Boolean = False


    ''' <summary>
    ''' Sleeps in 50 ms steps until the form reports it has loaded, so the connect and disconnect
    ''' callbacks never reach a form that is not ready. After that it polls every 500 ms until
    ''' shutdown.
    ''' </summary>
    Private Sub Xtick()
        System.Threading.Thread.CurrentThread.Name = "Xtick"

        If MainForm IsNot Nothing Then
            While (Not MainForm.FormIsLoaded)
                System.Threading.Thread.Sleep(50)
            End While
        End If

        While (Not IsShuttingDown)

            System.Windows.Forms.Application.DoEvents()
            Call PollDevice()

            System.Threading.Thread.Sleep(500)


        End While
    End Sub

    ''' <summary>
    ''' A state machine over CurrentMode. It returns False when no device is found or a connected
    ''' device has disappeared.
    ''' </summary>
    Private Function PollDevice() As Boolean

        If (CurrentMode = ConnectionState.worker_state_disconnected) Then
            ' DFU is checked before SPI, so if both report a device, DFU mode wins. The mode
            ' changes only when Connect returns True; otherwise the next pass tries again.
            If (GetDfuApi().IsConnected()) Then
                If (GetDfuApi().Connect()) Then
                    CurrentMode = ConnectionState.DFU

                    If ((MainForm IsNot Nothing) AndAlso (Not IsShuttingDown)) Then
                        MainForm.garrilin_connect_dfu_mode()

                    End If
                End If
            ElseIf (SpiTransfer.IsConnected()) Then
                If (SpiTransfer.Connect()) Then
                    CurrentMode = ConnectionState.SPI
                    If ((MainForm IsNot Nothing) AndAlso (Not IsShuttingDown)) Then
                        MainForm.garrilin_connect_normal_mode()

                    End If
                End If
            Else
                Return False
            End If
        ElseIf (CurrentMode = ConnectionState.DFU) Then
            ' In DFU mode a lost device goes straight to Disconnect. In SPI mode
            ' SpiTransfer.Disconnect is called first.
            If (Not GetDfuApi().IsConnected()) Then
                GoTo DeviceLost
            End If
        ElseIf (CurrentMode = ConnectionState.SPI) Then
            If (Not SpiTransfer.IsConnected()) Then
                SpiTransfer.Disconnect()
                GoTo DeviceLost
            End If
        End If


        Return True
' Shared exit for a lost device. Resetting to disconnected makes the next pass search again.
DeviceLost:
        Disconnect(False)

        Return False
    End Function

    Public Sub Disconnect(Optional ByVal Reconnect As Boolean = False)

        ' Resets the mode and clears the DFU API before the form is told, so the next poll starts
        ' from a clean disconnected state.
        CurrentMode = ConnectionState.worker_state_disconnected
        GetDfuApi().Clear()

        If (MainForm IsNot Nothing) Then
            MainForm.garrilin_disconnect_normal_mode()
        End If

    End Sub
End Module
End Namespace
