' Programmer stand-in part (not the real device): an MEC1609 on the programmer's JTAG port, a plain
' model over Memory (the chip image). 0x98 TAP reset, 0x99 shift IR, 0x9C shift DR (OUT) / TDO (IN),
' 0x9D register write, 0x9E register address (OUT) / value (IN), 0x9A / 0x9B one page read / program
' at the flash address register 0xFF3904, which then advances by itself.
Namespace Global.LibUsbDotNet.StandIn

    Partial Public Class Programmer
        Private Const MecIdCode As UInteger = &H1609047, MecAddress As UInteger = &HFF3904
        Private Const MecMode As UInteger = &HFF3908, MecStatus As UInteger = &HFF390C
        ''' <summary>MEC registers: 0xFF3908 mode (0x100 idle, 0x105 read, 0x106 program, 0x107 erase),
        ''' 0xFF390C status (0x08 locked, 0x400 write failed), 0xFFFF20 device id and revision.</summary>
        Public ReadOnly MecRegisters As New Dictionary(Of UInteger, UInteger) From {{MecMode, &H100}, {MecStatus, 0}, {&HFFFF20, &H216}}
        Private mecIr As Integer = 12, mecTdo As UInteger, mecReadAddress As UInteger

        Private Sub AddMec1609()
            handlers.Add(AddressOf MecRequest)
        End Sub

        Private Function MecRequest(request As Byte, value As Integer, index As Integer, isIn As Boolean, data As Byte()) As Integer
            Select Case request
                Case &H98
                    mecIr = 12
                Case &H99
                    mecIr = index And ((1 << value) - 1)
                Case &H9C
                    If isIn Then Return CopyOut(BitConverter.GetBytes(mecTdo), data)
                    ' IDCODE (12) and status (8) shift out what they capture; any other instruction is the one-bit bypass.
                    Dim tdo As ULong = If(mecIr = 12, MecIdCode, If(mecIr = 8, MecReg(MecStatus) And &HF, CULng(BitConverter.ToUInt32(data, 0)) << 1))
                    mecTdo = CUInt(tdo And ((1UL << value) - 1))
                Case &H9D
                    MecWrite(BitConverter.ToUInt32(data, 0), BitConverter.ToUInt32(data, 4))
                Case &H9E
                    If isIn Then Return CopyOut(BitConverter.GetBytes(MecReg(mecReadAddress)), data)
                    mecReadAddress = BitConverter.ToUInt32(data, 0)
                Case &H9A
                    If MecReg(MecMode) <> &H105 Then Return -1
                    Dim address As UInteger = MecReg(MecAddress)
                    For i As Integer = 0 To data.Length - 1
                        data(i) = If(address + i < Memory.Length, Memory(address + i), CByte(&HFF))
                    Next
                    MecRegisters(MecAddress) = address + data.Length
                Case &H9B
                    If MecReg(MecMode) <> &H106 Then Return -1
                    Dim address As UInteger = MecReg(MecAddress)
                    For i As Integer = 0 To data.Length - 1
                        ' Programming only clears bits; a byte that does not come out as sent fails the write.
                        If MecWritable(address + i) Then Memory(address + i) = Memory(address + i) And data(i)
                        If Not MecWritable(address + i) OrElse Memory(address + i) <> data(i) Then MecRegisters(MecStatus) = MecReg(MecStatus) Or &H400UI
                    Next
                    MecRegisters(MecAddress) = address + data.Length
                Case Else
                    Return NotMine
            End Select
            Return data.Length
        End Function

        Private Function MecReg(address As UInteger) As UInteger
            Dim value As UInteger = 0
            MecRegisters.TryGetValue(address, value)
            Return value
        End Function

        ''' <summary>A locked chip keeps its first 4096 bytes.</summary>
        Private Function MecWritable(address As UInteger) As Boolean
            Return address < Memory.Length AndAlso ((MecReg(MecStatus) And 8) = 0 OrElse address >= &H1000)
        End Function

        Private Sub MecWrite(address As UInteger, value As UInteger)
            If address = MecStatus Then
                ' Status bits written as 1 are cleared, except the lock.
                MecRegisters(MecStatus) = MecReg(MecStatus) And (Not value Or 8UI)
            ElseIf address = MecAddress Then
                ' The low two bits are flags; in erase mode the 2048-byte block holding the address is erased.
                MecRegisters(MecAddress) = value And Not 3UI
                If MecReg(MecMode) <> &H107 Then Return
                For a As UInteger = value And Not 2047UI To (value Or 2047UI)
                    If MecWritable(a) Then Memory(a) = &HFF
                Next
            Else
                MecRegisters(address) = value
            End If
        End Sub
    End Class

End Namespace
