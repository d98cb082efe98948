' Stand-in for the LibUsbDotNet library: only the members that src/ calls (SPI_API.vb, dfu_api.vb).
' It is not the published library. The one device it finds is the programmer stand-in in
' Programmer.vb, attached only while the environment variable GARRILIN_CHIP names a chip image.
Imports LibUsbDotNet.Info
Imports LibUsbDotNet.Main

Namespace Global.LibUsbDotNet.Main

    Public Enum ErrorCode
        Success = 0
        IoTimedOut = -5
        DeviceNotFound = -9
    End Enum

    Public Enum EndpointType As Byte
        Control = 0
        Isochronous = 1
        Bulk = 2
        Interrupt = 3
    End Enum

    Public Enum ReadEndpointID As Byte
        Ep01 = &H81
    End Enum

    Public Enum WriteEndpointID As Byte
        Ep01 = &H1
    End Enum

    Public Structure UsbSetupPacket
        Public RequestType As Byte
        Public Request As Byte
        Public Value As Short
        Public Index As Short
        Public Length As Short

        Public Sub New(requestType As Byte, request As Byte, value As Short, index As Short, length As Short)
            Me.RequestType = requestType
            Me.Request = request
            Me.Value = value
            Me.Index = index
            Me.Length = length
        End Sub
    End Structure

    Public Class UsbDeviceFinder
        Public ReadOnly Vid As Integer
        Public ReadOnly Pid As Integer

        Public Sub New(vid As Integer, pid As Integer)
            Me.Vid = vid
            Me.Pid = pid
        End Sub
    End Class

    ''' <summary>An enumerated device: here only the programmer stand-in, when it is attached.</summary>
    Public Class UsbRegistry
        Public ReadOnly Vid As Integer = StandIn.Programmer.VendorId
        Public ReadOnly Pid As Integer

        Friend Sub New(unit As StandIn.Programmer)
            Pid = unit.CurrentProductId
        End Sub
    End Class

    Public Class UsbRegDeviceList
        Public Function Find(finder As UsbDeviceFinder) As UsbRegistry
            Dim unit As StandIn.Programmer = StandIn.Programmer.Attached()
            If unit Is Nothing Then Return Nothing
            If finder.Vid <> StandIn.Programmer.VendorId OrElse finder.Pid <> unit.CurrentProductId Then Return Nothing
            Return New UsbRegistry(unit)
        End Function
    End Class

End Namespace

Namespace Global.LibUsbDotNet.Info
    Public Class UsbDeviceInfo
        Public ReadOnly SerialString As String

        Public Sub New(serial As String)
            SerialString = serial
        End Sub
    End Class
End Namespace

Namespace Global.LibUsbDotNet

    Public Interface IUsbDevice
        ReadOnly Property Info As UsbDeviceInfo
        Function SetConfiguration(config As Byte) As Boolean
        Function ClaimInterface(interfaceID As Integer) As Boolean
        Function ReleaseInterface(interfaceID As Integer) As Boolean
    End Interface

    ''' <summary>An open handle on the programmer stand-in.</summary>
    Public Class UsbDevice
        Implements IUsbDevice

        Private device As StandIn.Programmer

        Public Shared ReadOnly Property AllDevices As UsbRegDeviceList
            Get
                Return New UsbRegDeviceList()
            End Get
        End Property

        Public Shared Function OpenUsbDevice(finder As UsbDeviceFinder) As UsbDevice
            If AllDevices.Find(finder) Is Nothing Then Return Nothing
            Return New UsbDevice With {.device = StandIn.Programmer.Attached()}
        End Function

        ''' <summary>True until Close, and while the device it was opened on is still attached.</summary>
        Public ReadOnly Property IsOpen As Boolean
            Get
                Return device IsNot Nothing AndAlso device Is StandIn.Programmer.Attached()
            End Get
        End Property

        Public Sub Close()
            device = Nothing
        End Sub

        Public ReadOnly Property Info As UsbDeviceInfo Implements IUsbDevice.Info
            Get
                Return New UsbDeviceInfo(device.SerialString)
            End Get
        End Property

        Public Function SetConfiguration(config As Byte) As Boolean Implements IUsbDevice.SetConfiguration
            Return IsOpen AndAlso config = 1
        End Function

        Public Function ClaimInterface(interfaceID As Integer) As Boolean Implements IUsbDevice.ClaimInterface
            Return IsOpen AndAlso interfaceID = 0
        End Function

        Public Function ReleaseInterface(interfaceID As Integer) As Boolean Implements IUsbDevice.ReleaseInterface
            Return IsOpen AndAlso interfaceID = 0
        End Function

        ''' <summary>Sends a control request; the data stage is buffer (Nothing for none).</summary>
        Public Function ControlTransfer(ByRef setupPacket As UsbSetupPacket, buffer As Object, bufferLength As Integer, ByRef lengthTransferred As Integer) As Boolean
            lengthTransferred = 0
            If Not IsOpen Then Return False
            Dim data As Byte() = TryCast(buffer, Byte())
            If data Is Nothing Then data = New Byte() {}
            Dim length As Integer = Math.Min(bufferLength, data.Length)
            Dim stage(length - 1) As Byte
            Array.Copy(data, stage, length)
            Dim count As Integer = device.Control(setupPacket, stage)
            If count < 0 Then Return False
            If (setupPacket.RequestType And &H80) <> 0 Then Array.Copy(stage, data, count)
            lengthTransferred = count
            Return True
        End Function

        ''' <summary>
        ''' This stub ignores the endpoint, buffer size and type: every reader drains the
        ''' programmer's one bulk IN queue, while LibUsbDotNet opens the endpoint it is given.
        ''' </summary>
        Public Function OpenEndpointReader(endpoint As ReadEndpointID, readBufferSize As Integer, type As EndpointType) As UsbEndpointReader
            Return New UsbEndpointReader(device)
        End Function

        ''' <summary>
        ''' Likewise, every writer feeds the one announced bulk OUT target, whatever endpoint is
        ''' named.
        ''' </summary>
        Public Function OpenEndpointWriter(endpoint As WriteEndpointID, type As EndpointType) As UsbEndpointWriter
            Return New UsbEndpointWriter(device)
        End Function
    End Class

    Public Class UsbEndpointReader
        Private ReadOnly device As StandIn.Programmer

        Friend Sub New(device As StandIn.Programmer)
            Me.device = device
        End Sub

        ''' <summary>Bulk IN: takes what the device has queued, up to count bytes.</summary>
        Public Function Read(buffer As Byte(), offset As Integer, count As Integer, timeout As Integer, ByRef transferLength As Integer) As ErrorCode
            transferLength = 0
            If device Is Nothing OrElse device IsNot StandIn.Programmer.Attached() Then Return ErrorCode.DeviceNotFound
            transferLength = device.BulkIn(buffer, offset, count)
            ' The timeout is never waited on here: with fewer than count bytes queued, the read
            ' returns at once with IoTimedOut, where the library would wait up to timeout for
            ' more.
            If transferLength < count Then Return ErrorCode.IoTimedOut
            Return ErrorCode.Success
        End Function
    End Class

    Public Class UsbEndpointWriter
        Private ReadOnly device As StandIn.Programmer

        Friend Sub New(device As StandIn.Programmer)
            Me.device = device
        End Sub

        ''' <summary>Bulk OUT: hands the bytes to the device.</summary>
        Public Function Write(buffer As Byte(), offset As Integer, count As Integer, timeout As Integer, ByRef transferLength As Integer) As ErrorCode
            transferLength = 0
            If device Is Nothing OrElse device IsNot StandIn.Programmer.Attached() Then Return ErrorCode.DeviceNotFound
            transferLength = device.BulkOut(buffer, offset, count)
            ' A write that no request has announced is taken as zero bytes and reported at once as
            ' IoTimedOut, with no wait for the timeout.
            If transferLength < count Then Return ErrorCode.IoTimedOut
            Return ErrorCode.Success
        End Function
    End Class

End Namespace
