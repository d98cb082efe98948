' ITE part of the programmer stand-in (requests 0xA1, 0xA2, 0xA3), not the real device: a plain model of
' an ITE 8580 behind the programmer. 0xA1 IN gives its ID bytes; 0xA1 OUT takes the setup bytes, selects
' (0xFD on value 5) and deselects (0xFE) its flash and shifts command bytes out (value 8); 0xA2 streams
' bytes in; 0xA3 programs pages. The flash is Memory. 0xA1 values 46-48 are a register window: 47 and 46
' take the register address's high and low bytes, 48 reads or writes that register.
Namespace Global.LibUsbDotNet.StandIn

    Partial Public Class Programmer
        ''' <summary>0xA1 IN values 0, 1, 2: ID byte 1, ID byte 2, report byte.</summary>
        Public ReadOnly IteId As Byte() = {&H85, &H80, 0}
        ''' <summary>The flash's answer to 0x9F.</summary>
        Public ReadOnly IteJedec As Byte() = {&HFF, &HFF, &HFE}
        Private iteSelected As Boolean
        Private iteWriteEnabled As Boolean
        ''' <summary>Bytes shifted out since the flash was selected.</summary>
        Private ReadOnly iteFrame As New List(Of Byte)
        ''' <summary>Flash address (or ID position) of the next byte streamed in or programmed.</summary>
        Private iteAddress As Integer
        Private ReadOnly iteRegisters(&HFFFF) As Byte
        Private iteRegister As Integer

        Private Sub AddIte()
            handlers.Add(AddressOf IteRequest)
        End Sub

        Private Function IteRequest(request As Byte, value As Integer, index As Integer, isIn As Boolean, data As Byte()) As Integer
            Select Case request
                Case &HA1
                    If isIn AndAlso value = 48 Then Return CopyOut({iteRegisters(iteRegister)}, data)
                    If isIn Then Return If(value > 2, NotMine, CopyOut({IteId(value)}, data))
                    Select Case value
                        Case 4, 6, 7, 39
                        Case 5
                            If iteSelected AndAlso data(0) = &HFE Then IteDeselect()
                            iteSelected = data(0) = &HFD
                            iteFrame.Clear()
                            iteAddress = 0
                        Case 8
                            If iteSelected Then iteFrame.Add(data(0))
                            ' Command byte and three address bytes, high byte first.
                            If iteFrame.Count = 4 Then iteAddress = (CInt(iteFrame(1)) << 16) Or (CInt(iteFrame(2)) << 8) Or iteFrame(3)
                        Case 46
                            iteRegister = (iteRegister And &HFF00) Or data(0)
                        Case 47
                            iteRegister = (iteRegister And &HFF) Or (CInt(data(0)) << 8)
                        Case 48
                            iteRegisters(iteRegister) = data(0)
                        Case Else
                            Return NotMine
                    End Select
                    Return data.Length
                Case &HA2
                    For i As Integer = 0 To data.Length - 1
                        data(i) = IteIn()
                    Next
                    Return data.Length
                Case &HA3
                    ' Value 5 starts at the address in its first three bytes; value 0 goes on from there.
                    Dim first As Integer = 0
                    If value = 5 Then
                        iteAddress = (CInt(data(0)) << 16) Or (CInt(data(1)) << 8) Or data(2)
                        first = 3
                    End If
                    For i As Integer = first To data.Length - 1
                        ' Programming only clears bits.
                        If iteWriteEnabled Then Memory(iteAddress Mod Memory.Length) = Memory(iteAddress Mod Memory.Length) And data(i)
                        iteAddress += 1
                    Next
                    Return data.Length
            End Select
            Return NotMine
        End Function

        ''' <summary>The next byte on the flash's output, by the command in the frame; 0xFF when it drives none.</summary>
        Private Function IteIn() As Byte
            Dim position As Integer = iteAddress
            Select Case If(iteSelected AndAlso iteFrame.Count > 0, iteFrame(0), -1)
                Case &H9F
                    iteAddress += 1
                    If position < IteJedec.Length Then Return IteJedec(position)
                Case &H5
                    Return If(iteWriteEnabled, 2, 0)
                Case &HB
                    ' After the three address bytes and one dummy byte.
                    If iteFrame.Count >= 5 Then
                        iteAddress += 1
                        Return Memory(position Mod Memory.Length)
                    End If
            End Select
            Return &HFF
        End Function

        ''' <summary>Deselecting runs write enable (0x06), write disable (0x04) and the 1 KiB erase (0xD7).</summary>
        Private Sub IteDeselect()
            If iteFrame.Count = 0 Then Return
            Select Case iteFrame(0)
                Case &H6
                    iteWriteEnabled = True
                Case &H4
                    iteWriteEnabled = False
                Case &HD7
                    If iteWriteEnabled AndAlso iteFrame.Count >= 4 Then
                        Dim block As Integer = iteAddress And Not &H3FF
                        For a As Integer = block To Math.Min(block + &H3FF, Memory.Length - 1)
                            Memory(a) = &HFF
                        Next
                    End If
            End Select
        End Sub
    End Class

End Namespace
