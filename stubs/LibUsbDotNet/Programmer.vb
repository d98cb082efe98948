' Plain stand-in for the USB chip programmer (vendor 0x2828, product 0x2013, 0x2014 in DFU mode), not the real device.
' It is attached only while the environment variable GARRILIN_CHIP names a chip-image file; its chip
' memory is that file's bytes, loaded once and kept in memory. It answers as an unactivated unit:
' no serial slot, no USB serial string and no feature record holds a valid activation.
' Each chip family's requests, and DFU mode, live in a Programmer.*.vb part of this class.
Imports LibUsbDotNet.Main

Namespace Global.LibUsbDotNet.StandIn

    Partial Public Class Programmer
        Public Const VendorId As Integer = &H2828
        Public Const ProductId As Integer = &H2013
        ''' <summary>What a request handler returns for a request that is not its own.</summary>
        Private Const NotMine As Integer = -2

        Private Shared current As Programmer
        Private Shared ReadOnly attachLock As New Object

        Public ReadOnly ImagePath As String
        ''' <summary>The chip behind the programmer.</summary>
        Public Memory As Byte()
        ''' <summary>0xFE: revision, ..., [6] chip protect, [7] firmware mode.</summary>
        Public ReadOnly Status As Byte() = {6, 0, 0, 0, 0, 0, 0, 1}
        ''' <summary>0xFC slots 0-3: erased, so no activation record.</summary>
        Public ReadOnly SerialSlots As Byte()() = {Erased(32), Erased(32), Erased(32), Erased(32)}
        ''' <summary>0xFD records 1-2 (index 0 unused): no feature enabled.</summary>
        Public ReadOnly FeatureRecords As Byte()() = {New Byte(7) {}, New Byte(7) {}, New Byte(7) {}}
        Public ReadOnly SerialString As String = "0001"

        ''' <summary>Bytes queued for bulk IN (endpoint 0x81).</summary>
        Private ReadOnly bulkInQueue As New Queue(Of Byte)
        ''' <summary>Takes the next bulk OUT transfer (endpoint 0x01), when a request has announced one.</summary>
        Private bulkOutTarget As Action(Of Byte())

        Private ReadOnly handlers As New List(Of Func(Of Byte, Integer, Integer, Boolean, Byte(), Integer))

        Private Sub New(path As String)
            ImagePath = path
            Memory = If(IO.File.Exists(path), IO.File.ReadAllBytes(path), New Byte() {})
            handlers.Add(AddressOf ConnectRequest)
            AddSpiFlash()
            AddKb9012()
            AddRtd2120()
            AddMec1609()
            AddIte()
            AddOpStream()
            AddKeyTable()
        End Sub

        ' Each chip family's part adds its request handler to handlers.
        Partial Private Sub AddSpiFlash()
        End Sub
        Partial Private Sub AddKb9012()
        End Sub
        Partial Private Sub AddRtd2120()
        End Sub
        Partial Private Sub AddMec1609()
        End Sub
        Partial Private Sub AddIte()
        End Sub
        Partial Private Sub AddOpStream()
        End Sub
        Partial Private Sub AddKeyTable()
        End Sub

        ''' <summary>The attached programmer, or Nothing when GARRILIN_CHIP is unset.</summary>
        Public Shared Function Attached() As Programmer
            SyncLock attachLock
                Dim path As String = Environment.GetEnvironmentVariable("GARRILIN_CHIP")
                If String.IsNullOrEmpty(path) Then
                    current = Nothing
                ElseIf current Is Nothing OrElse current.ImagePath <> path Then
                    current = New Programmer(path)
                End If
                Return current
            End SyncLock
        End Function

        Private Shared Function Erased(length As Integer) As Byte()
            Dim bytes(length - 1) As Byte
            For i As Integer = 0 To length - 1
                bytes(i) = &HFF
            Next
            Return bytes
        End Function

        ''' <summary>
        ''' One control request. For IN requests the reply is written into data; returns the byte count
        ''' of the data stage, or -1 for a stall (a request the device does not know).
        ''' </summary>
        Friend Function Control(setup As UsbSetupPacket, data As Byte()) As Integer
            SyncLock Me
                Dim value As Integer = setup.Value And &HFFFF
                Dim index As Integer = setup.Index And &HFFFF
                Dim isIn As Boolean = (setup.RequestType And &H80) <> 0
                If InDfuMode Then Return DfuRequest(setup, data)
                For Each handler In handlers
                    Dim count As Integer = handler(setup.Request, value, index, isIn, data)
                    If count <> NotMine Then Return count
                Next
                Return -1
            End SyncLock
        End Function

        Friend Function BulkIn(buffer As Byte(), offset As Integer, count As Integer) As Integer
            SyncLock Me
                Dim n As Integer = 0
                While n < count AndAlso bulkInQueue.Count > 0
                    buffer(offset + n) = bulkInQueue.Dequeue()
                    n += 1
                End While
                Return n
            End SyncLock
        End Function

        Friend Function BulkOut(buffer As Byte(), offset As Integer, count As Integer) As Integer
            SyncLock Me
                If bulkOutTarget Is Nothing Then Return 0
                Dim bytes(count - 1) As Byte
                Array.Copy(buffer, offset, bytes, 0, count)
                Dim target = bulkOutTarget
                bulkOutTarget = Nothing
                target(bytes)
                Return count
            End SyncLock
        End Function

        ''' <summary>Connect, status and licence records: 0x80, 0xFE, 0xFC, 0xFD.</summary>
        Private Function ConnectRequest(request As Byte, value As Integer, index As Integer, isIn As Boolean, data As Byte()) As Integer
            Select Case request
                Case &H80
                    ' Echo of the setup packet, 16-bit fields low byte first.
                    Dim echo As Byte() = {&HC0, &H80, CByte(value And &HFF), CByte(value >> 8), CByte(index And &HFF), CByte(index >> 8), CByte(data.Length And &HFF), CByte(data.Length >> 8)}
                    Return CopyOut(echo, data)
                Case &HFE
                    Return CopyOut(Status, data)
                Case &HFC
                    If value > 3 Then Return -1
                    Return Record(SerialSlots(value), isIn, data)
                Case &HFD
                    If value < 1 OrElse value > 2 Then Return -1
                    Return Record(FeatureRecords(value), isIn, data)
            End Select
            Return NotMine
        End Function

        ''' <summary>A stored record: an IN request reads it whole, an OUT request stores its data.</summary>
        Private Shared Function Record(stored As Byte(), isIn As Boolean, data As Byte()) As Integer
            If Not isIn Then
                Array.Copy(data, stored, Math.Min(data.Length, stored.Length))
                Return data.Length
            End If
            Return CopyOut(stored, data)
        End Function

        Private Shared Function CopyOut(reply As Byte(), data As Byte()) As Integer
            Dim count As Integer = Math.Min(reply.Length, data.Length)
            Array.Copy(reply, data, count)
            Return count
        End Function
    End Class

End Namespace
