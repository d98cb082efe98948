' Programmer stand-in part: the key map that Select template sends. 0x95 OUT takes the 16-byte key
' table (32 key slots, two 4-bit slots a byte), 0xA0 OUT the 12-byte keyboard function table. The
' unit keeps the last of each; another length stalls.

Namespace Global.LibUsbDotNet.StandIn

    Partial Public Class Programmer
        Public KeyTable As Byte()
        Public KeyboardTable As Byte()

        Private Sub AddKeyTable()
            handlers.Add(AddressOf KeyTableRequest)
        End Sub

        Private Function KeyTableRequest(request As Byte, value As Integer, index As Integer, isIn As Boolean, data As Byte()) As Integer
            If isIn OrElse (request <> &H95 AndAlso request <> &HA0) Then Return NotMine
            If data.Length <> If(request = &H95, 16, 12) Then Return -1
            If request = &H95 Then KeyTable = CType(data.Clone(), Byte()) Else KeyboardTable = CType(data.Clone(), Byte())
            Return data.Length
        End Function
    End Class

End Namespace
