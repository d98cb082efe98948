' Programmer stand-in part: the ENE KB9012 path, its flash being Memory in 1024 blocks of 128 bytes.
' 0x91 IN reads block wValue, 0x93 OUT writes it.

Namespace Global.LibUsbDotNet.StandIn

    Partial Public Class Programmer
        Private Const Kb9012Block As Integer = 128

        Private Sub AddKb9012()
            handlers.Add(AddressOf Kb9012Request)
        End Sub

        Private Function Kb9012Request(request As Byte, value As Integer, index As Integer, isIn As Boolean, data As Byte()) As Integer
            If request <> &H91 AndAlso request <> &H93 Then Return NotMine
            Dim address As Integer = value * Kb9012Block
            If value > 1023 OrElse address + Kb9012Block > Memory.Length Then Return -1
            Dim count As Integer = Math.Min(data.Length, Kb9012Block)
            If request = &H91 Then
                Array.Copy(Memory, address, data, 0, count)
            Else
                Array.Copy(data, 0, Memory, address, count)
            End If
            Return count
        End Function
    End Class

End Namespace
