#Region "Imports"

Imports System
Imports LibUsbDotNet
Imports LibUsbDotNet.Main
Imports System.Threading.Thread

#End Region

Public Class SPI_API

#Region "Enums"
    Enum Status
        NotDetected = 0
        Supported = 1
        NotSupported = 2
    End Enum

    Enum SPI_CLOCK As Byte
        SPI_CLOCK_FOSC_2 = &H80 'FOSC/2
        SPI_CLOCK_FOSC_4 = &H0  'FOSC/4
        SPI_CLOCK_FOSC_8 = &H81 'FOSC/8
        SPI_CLOCK_FOSC_16 = &H1 'FOSC/16
        SPI_CLOCK_FOSC_32 = &H82    'FOSC/32
        SPI_CLOCK_FOSC_64 = &H2 'FOSC/64
        SPI_CLOCK_FOSC_128 = &H3    'FOSC/128
        SPI_UNSPECIFIED = &HFF  'Use this to indicate that CLOCK is unspecified.
    End Enum

    Enum SPI_MODE As Byte
        SPI_MODE_0 = &H0    '(0,0) SCK idles as a logic low and data is transmited onto the bus on falling and sampled on rising edges
        SPI_MODE_1 = &H4    '(0,1) SCK idles as a logic low and data is transmited onto the bus on rising and sampled on falling edges
        SPI_MODE_2 = &H8    '(1,0) SCK idles as a logic high and data is transmited onto the bus on rising and sampled on falling edges
        SPI_MODE_3 = &HC    '(1,1) SCK idles as a logic high and data is transmited onto the bus on falling and sampled on rising edges
        SPI_UNSPECIFIED = &HFF  'Use this to indicate that MODE is unspecified.
    End Enum

    Enum SPI_ORDER As Byte
        SPI_ORDER_MSB_FIRST = &H0   'When transfering bytes to and from physical bus they are transfered MSB LSB order (bit7...bit0)
        SPI_ORDER_LSB_FIRST = &H20  'When transfering bytes to and from physical bus they are transfered LSB MSB order (bit0...bit7)
        SPI_UNSPECIFIED = &HFF  'Use this to indicate that ORDER is unspecified.
    End Enum

#End Region

#Region "Variables"
    Private DeviceStatus As Status = Status.NotDetected 'Connection status
    Private MyUsbDevice As UsbDevice
    Private MyUsbFinder As New UsbDeviceFinder(&H2828, &H2013)

#Region "SPI Variables and Structures"
    ' Frequency Divisor, to be set by SPI_ClockSet
    Private s_frequencyDivisor As Integer = 2
#End Region

#End Region

#Region "Functions"

#Region "Connection/ Disconnection Functions"

    Public Function IsConnected() As Boolean
        ' This only checks that a device matching the ID filter is present. It does not show
        ' whether this instance has it open.
        If UsbDevice.AllDevices.Find(MyUsbFinder) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Function Connect() As Boolean
        If Me.IsConnected = True Then
            If Me.OpenDevice Then
                If CheckMyDevice() Then
                    Return True
                Else
                    ' A device that opens but fails the echo check is closed again, so Connect
                    ' returns False with no handle left open.
                    CloseDevice()
                End If
            End If
        End If
        Return False
    End Function

    Private Function CheckMyDevice() As Boolean
        Try
            If Me.IsOpened = False Then
                Return False
            End If
            Dim buff(7) As Byte
            Dim usbSetup As New UsbSetupPacket(&HC0, &H80, &H1234, &H5678, 8)
            Dim leng As Integer = 0
            ' The device must echo the 8 setup bytes back, with the 16-bit fields low byte first.
            ' Value &H1234 comes back as &H34,&H12, index &H5678 as &H78,&H56, and length 8 as
            ' &H08,&H00. Any other reply is treated as a different device.
            If MyUsbDevice.ControlTransfer(usbSetup, buff, 8, leng) Then
                If buff(0) <> &HC0 Then Return False
                If buff(1) <> &H80 Then Return False
                If buff(2) <> &H34 Then Return False
                If buff(3) <> &H12 Then Return False
                If buff(4) <> &H78 Then Return False
                If buff(5) <> &H56 Then Return False
                If buff(6) <> &H8 Then Return False
                If buff(7) <> &H0 Then Return False
                Return True
            End If
            Return False

        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub Disconnect()
        ' Status reads NotDetected before DoEvents runs queued UI messages, so handlers running
        ' during that pump already see the disconnect before the handle closes.
        DeviceStatus = Status.NotDetected 'Set status not detected
        Windows.Forms.Application.DoEvents()
        CloseDevice()
    End Sub

#End Region

#Region "USB Open/Close Routines"

    Public Function OpenDevice() As Boolean
        Dim strerror As String = ""
        ' Any earlier handle is released first, so reopening does not leave a claimed interface
        ' behind.
        CloseDevice()
        If Me.IsConnected = False Then Return False
        MyUsbDevice = UsbDevice.OpenUsbDevice(MyUsbFinder)
        ' If the device is open and ready
        If MyUsbDevice Is Nothing = False Then
            ' If this is a "whole" usb device (libusb-win32, linux libusb-1.0)
            ' it exposes an IUsbDevice interface. If not (WinUSB) the 
            ' 'wholeUsbDevice' variable will be null indicating this is 
            ' an interface of a device; it does not require or support 
            ' configuration and interface selection.
            Dim wholeUsbDevice As IUsbDevice = TryCast(MyUsbDevice, IUsbDevice)
            If Not wholeUsbDevice Is Nothing Then
                ' This is a "whole" USB device. Before it can be used, 
                ' the desired configuration and interface must be selected.
                ' Select config #1
                wholeUsbDevice.SetConfiguration(1)
                ' Claim interface #0.
                wholeUsbDevice.ClaimInterface(0)
            End If
            Return True
        End If
        Return False
    End Function

    Public Sub CloseDevice()
        If Me.IsOpened Then
            Dim wholeUsbDevice As IUsbDevice = TryCast(MyUsbDevice, IUsbDevice)
            If Not ReferenceEquals(wholeUsbDevice, Nothing) Then ' release interface
                wholeUsbDevice.ReleaseInterface(0) 'Set interface (release interface) 
            End If
            MyUsbDevice.Close() 'Close Device
            MyUsbDevice = Nothing 'Set to Nothing
        End If
    End Sub

    Public Function IsOpened() As Boolean
        If MyUsbDevice Is Nothing Then Return False 'If device is nothing -> return

        If MyUsbDevice.IsOpen Then 'If the device is open and ready -> 
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#Region "PIC Command Functions"

    Private Sub SPIBUS_SetFrequencyDivisor(ByVal clock As SPI_CLOCK)
        Select Case (clock)
            Case SPI_API.SPI_CLOCK.SPI_CLOCK_FOSC_2
                s_frequencyDivisor = 2
                Exit Select
            Case SPI_API.SPI_CLOCK.SPI_CLOCK_FOSC_4
                s_frequencyDivisor = 4
                Exit Select
            Case SPI_API.SPI_CLOCK.SPI_CLOCK_FOSC_8
                s_frequencyDivisor = 8
                Exit Select
            Case SPI_API.SPI_CLOCK.SPI_CLOCK_FOSC_16
                s_frequencyDivisor = 16
                Exit Select
            Case SPI_API.SPI_CLOCK.SPI_CLOCK_FOSC_32
                s_frequencyDivisor = 32
                Exit Select
            Case SPI_API.SPI_CLOCK.SPI_CLOCK_FOSC_64
                s_frequencyDivisor = 64
                Exit Select
            Case SPI_API.SPI_CLOCK.SPI_CLOCK_FOSC_128
                s_frequencyDivisor = 128
                Exit Select
            ' SPI_UNSPECIFIED and any unlisted value fall back to 2, the same as the field's
            ' initial value.
            Case Else
                s_frequencyDivisor = 2
                Exit Select
        End Select
    End Sub

    Public Function SetDeviceConfig(ByVal clock As SPI_CLOCK, ByVal mode As SPI_MODE, Optional ByVal order As SPI_ORDER = SPI_ORDER.SPI_ORDER_MSB_FIRST) As Boolean
        If Me.IsOpened = False Then Return False

        Dim Length As Integer
        ' The three enums use separate bits, so OR-ing them packs all settings into one value
        ' field. Clock uses bits 0-1 and 7, mode bits 2-3, and order bit 5. For example, FOSC_8
        ' (&H81) Or MODE_1 (&H4) Or LSB_FIRST (&H20) gives &HA5. An unspecified mode or order adds
        ' no bits.
        Dim sends As Short = clock Or If(mode = SPI_MODE.SPI_UNSPECIFIED, 0, mode) Or If(order = SPI_ORDER.SPI_UNSPECIFIED, 0, order)
        Dim usbSetupPacketWriteConfig As New UsbSetupPacket(&H40, &H8F, sends, 0S, 0S)

        If MyUsbDevice.ControlTransfer(usbSetupPacketWriteConfig, Nothing, 0, Length) Then
            ' Successfully sent USB command

            ' Set the Frequency divisor
            SPIBUS_SetFrequencyDivisor(clock)
            Return True ' Success!
        Else
            Return False ' Failure.
        End If
    End Function

#Region "SPI Write-Read Functions"

    Public Function SPIBUS_WriteRead(ByVal WriteBuffer() As Byte, ByRef ReadBuffer() As Byte) As UInteger
        Dim IsSuccess As Boolean
        Dim TotalBytesTransfered As UInteger = 0

        If (WriteBuffer Is Nothing = True And ReadBuffer Is Nothing = True) Then Return 0 ' Nothing to do here!
        ' Either buffer over 64 bytes makes the call return 0 with no USB traffic at all.
        If (WriteBuffer Is Nothing = False) AndAlso (WriteBuffer.Length > 64) Then Return 0 ' We can only buffer 64 bytes typically, so this is unsuited for large transactions to SPI.
        If (ReadBuffer Is Nothing = False) AndAlso (ReadBuffer.Length > 64) Then Return 0

        If (WriteBuffer Is Nothing = False) Then
            Dim usbSetupPacket As New UsbSetupPacket(&H40, &H87, 0, 0, CShort(WriteBuffer.Length))
            Dim bytesTransfered As Integer = 0
            IsSuccess = MyUsbDevice.ControlTransfer(usbSetupPacket, WriteBuffer, WriteBuffer.Length, bytesTransfered)
            If IsSuccess Then
                TotalBytesTransfered += bytesTransfered
            End If
        Else
            ' With no write phase, slave select is asserted here so the following read runs with
            ' the slave selected.
            SlaveSelect_Enable()
        End If

        If (ReadBuffer Is Nothing = False) Then
            Dim usbSetupPacket As New UsbSetupPacket(&HC0, &H88, 0, 0, CShort(ReadBuffer.Length))
            Dim bytesTransfered As Integer = 0
            ' Do the USB stuff (send generic packet and fetch results into buffer)
            IsSuccess = MyUsbDevice.ControlTransfer(usbSetupPacket, ReadBuffer, ReadBuffer.Length, bytesTransfered)
            If IsSuccess Then
                TotalBytesTransfered += bytesTransfered
            End If
        Else
            ' With no read phase, slave select is released right after the write. When both
            ' buffers are given, neither call is made here.
            If (WriteBuffer Is Nothing = False) Then SlaveSelect_Disable()
        End If
        ' This is the sum of bytes moved in both phases. A phase that failed adds 0, so a short
        ' count means a partial or failed transfer.
        Return TotalBytesTransfered
    End Function
#End Region

    Public Function WriteSpi(ByVal data() As Byte) As Boolean

        Dim ec As ErrorCode
        Dim transfered As Integer = 0
        Dim writer As UsbEndpointWriter
        writer = MyUsbDevice.OpenEndpointWriter(WriteEndpointID.Ep01, EndpointType.Bulk) 'Open endpoint
        ' The bulk write to endpoint 1 waits up to 5000 ms. Success depends only on the error
        ' code, not on whether all bytes were transferred.
        ec = writer.Write(data, 0, data.Length, 5000, transfered)
        If ec = ErrorCode.Success Then 'Send data has been successful
            Return True
        Else 'Unsuccessful data transmition
            Return False
        End If


    End Function

    Public Sub SlaveSelect_Enable()

        Dim isSuccess As Boolean
        Dim bytesTransferred As Integer = 0

        Dim usbSetupPacket0 As New UsbSetupPacket(&H40, &H89, 0, 0, 0)
        isSuccess = MyUsbDevice.ControlTransfer(usbSetupPacket0, Nothing, 0, bytesTransferred)

    End Sub
    Public Sub SlaveSelect_Disable()

        Dim isSuccess As Boolean
        Dim bytesTransferred As Integer = 0

        Dim usbSetupPacket0 As New UsbSetupPacket(&H40, &H8A, 0, 0, 0)
        isSuccess = MyUsbDevice.ControlTransfer(usbSetupPacket0, Nothing, 0, bytesTransferred)

    End Sub
#Region "PIC Read/ Write Buffer Functions"

    ''' <summary>The setup fields are Short: a UShort above 32767 goes as the Short of the same 16 bits.</summary>
    Private Shared Function ToSetupWord(ByVal value As UShort) As Short
        Return CShort(CInt(value) << 16 >> 16)
    End Function

    Public Function USB_Setup_Write(ByVal CMD As Byte, ByVal WriteBuffer() As Byte, Optional ByVal Param1 As UShort = 0, Optional ByVal Param2 As UShort = 0) As Integer
        Dim IsWritten As Boolean
        Dim BytesWritten As Integer
        Dim usbSetupPacket As New UsbSetupPacket(&H40, CMD, ToSetupWord(Param1), ToSetupWord(Param2), CShort(WriteBuffer.Length))
        BytesWritten = 0
        IsWritten = MyUsbDevice.ControlTransfer(usbSetupPacket, WriteBuffer, WriteBuffer.Length, BytesWritten)
        ' This returns the byte count of the data stage, not a success flag, so 0 is returned both
        ' for a failed transfer and for an empty buffer.
        Return BytesWritten
    End Function

    Public Function USB_Setup_Read(ByVal CMD As Byte, ByVal ReadBuffer() As Byte, Optional ByVal Param1 As Short = 0, Optional ByVal Param2 As Short = 0) As Integer
        Dim IsRead As Boolean
        Dim BytesRead As Integer
        Dim usbSetupPacket As New UsbSetupPacket(&HC0, CMD, Param1, Param2, CShort(ReadBuffer.Length))
        BytesRead = 0
        IsRead = MyUsbDevice.ControlTransfer(usbSetupPacket, ReadBuffer, ReadBuffer.Length, BytesRead)
        Return BytesRead
    End Function
#End Region

#Region "PIC Commands with Return/ ACK Functions"

    Public Function USB_Setup_Write_CMD(ByVal CMD As Byte, Optional ByVal Param1 As UShort = 0, Optional ByVal Param2 As UShort = 0) As Byte
        Dim IsAck As Boolean
        Dim BytesRead As Integer
        Dim usbSetupPacket As New UsbSetupPacket(&H40, CMD, ToSetupWord(Param1), ToSetupWord(Param2), CShort(0))
        BytesRead = 0
        IsAck = MyUsbDevice.ControlTransfer(usbSetupPacket, Nothing, 0, BytesRead)
        Return CByte(BytesRead)
    End Function

#End Region

#Region "EEPROM Read/ Write Functions"

    Public Function ReadData(ByVal Offset As UInteger, ByVal ByteCount As UInteger) As Byte()
        ' ByteCount is split across the value and index fields as high and low 16-bit halves. For
        ' example, &H00012000 sends Param1 = &H0001 and Param2 = &H2000.
        Dim Param1 As UShort = CUShort((ByteCount And &HFFFF0000UI) >> 16)
        Dim Param2 As UShort = CUShort(ByteCount And &HFFFFUI)
        Dim ReadDataBuffer(3) As Byte

        ReadDataBuffer(0) = 0
        ReadDataBuffer(1) = 0
        ReadDataBuffer(2) = 0
        ReadDataBuffer(3) = 0

        Dim IsWritten As Boolean
        Dim BytesWritten As Integer
        Dim usbSetupPacketWrite As New UsbSetupPacket(&H40, &H8B, ToSetupWord(Param1), ToSetupWord(Param2), CShort(ReadDataBuffer.Length))
        ' The four zero bytes are the data stage of this request. The result of the transfer is
        ' not checked before the bulk read starts.
        MyUsbDevice.ControlTransfer(usbSetupPacketWrite, ReadDataBuffer, ReadDataBuffer.Length, BytesWritten)

        Dim myUsbEndpointReader As UsbEndpointReader
        myUsbEndpointReader = MyUsbDevice.OpenEndpointReader(ReadEndpointID.Ep01, ByteCount, EndpointType.Bulk)

        ' The returned array is always ByteCount long. Bytes the 500 ms bulk read did not fill
        ' stay zero, and BytesRead is not passed back to the caller.
        Dim readBuffer(ByteCount - 1) As Byte

        ' Get the answer from the peripherate device
        Dim BytesRead As Integer
        myUsbEndpointReader.Read(readBuffer, 0, Convert.ToInt32(ByteCount), 500, BytesRead)
        Return readBuffer
    End Function
#End Region

#Region "SPI Data Transfer Input Output Functions"

    Public Function ReadSpi(ByVal ByteCount As Integer) As Byte()
        Dim myUsbEndpointReader As UsbEndpointReader
        Dim ErrorResult As String = ""

        myUsbEndpointReader = MyUsbDevice.OpenEndpointReader(ReadEndpointID.Ep01, ByteCount, EndpointType.Bulk)

        Dim readBuffer(ByteCount - 1) As Byte

        ' Get the answer from the peripherate device
        Dim BytesRead As Integer
        ' The 500 ms bulk read may fill fewer than ByteCount bytes. The buffer is returned
        ' regardless, with any unfilled tail left zero.
        ErrorResult = myUsbEndpointReader.Read(readBuffer, 0, ByteCount, 500, BytesRead)
        Return readBuffer
    End Function

#End Region

#Region "Properties/Variables"

    Public Function ReadSerial() As Byte()
        Dim t As IUsbDevice
        Dim serial() As Byte
        Dim data() As Byte = {}

        MyUsbDevice = UsbDevice.OpenUsbDevice(MyUsbFinder)
        t = TryCast(MyUsbDevice, IUsbDevice)
        Dim unicode As New System.Text.UnicodeEncoding()
        ' This reads the serial string from the device descriptor of a newly opened handle, which
        ' replaces MyUsbDevice.
        serial = unicode.GetBytes(t.Info.SerialString)

        ReDim data(31)
        Dim c As Byte = 0
        ' UTF-16 stores each character as two bytes, low byte first, so taking every other byte
        ' keeps the low byte of each character. For example, "AB" encodes as 41 00 42 00 and
        ' becomes 41 42, with the rest of the 32-byte result left zero.
        For i As Double = 0 To ((serial.Length / 2) - 1)
            data(i) = serial(c)
            c += CByte(2)
        Next
        Return data
    End Function

#End Region

#End Region

#End Region

End Class
