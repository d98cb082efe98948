' Programmer stand-in part: the Realtek RTD2120 on the programmer's register bus, its flash being Memory
' (98304 bytes). Request 0x89: wValue's high byte is the target (0x4A the ISP registers, 0x4B the bank
' registers), its low byte the register when wIndex is 0x0100; with wIndex 0 an OUT names the register in its
' first byte and an IN reads the register named last. Further bytes go to the registers that follow.
' 0x8D IN reads the status of the last 0x89 transfer: 0 when the chip took it, 1 when nothing answered.
' ISP register 0x94 is the data port of the 256-byte bank that bank register 0x92 selects, in the region
' that bit 5 of ISP register 0x90 selects (0x40: bytes 0-65535, 0x60: from 65536).
' Writing 0x90 with bit 7 set runs the command: 0x91 drops bit 7 (the ISP request is taken) and, with the
' key 44 59 44 13 22 in bank registers 0xB0-0xB4, the flash is erased and the key used up; bit 7 of 0x90
' then reads clear.

Namespace Global.LibUsbDotNet.StandIn

    Partial Public Class Programmer
        Private Const Rtd2120Size As Integer = 98304
        Private ReadOnly rtdIsp(255) As Byte
        Private ReadOnly rtdBank(255) As Byte
        Private rtdPointer As Integer
        Private rtdStatus As Byte

        Private Sub AddRtd2120()
            handlers.Add(AddressOf Rtd2120Request)
        End Sub

        Private Function Rtd2120Request(request As Byte, value As Integer, index As Integer, isIn As Boolean, data As Byte()) As Integer
            If request = &H8D Then Return CopyOut({rtdStatus}, data)
            If request <> &H89 Then Return NotMine
            Dim target As Integer = value >> 8
            Dim regs As Byte() = If(target = &H4A, rtdIsp, rtdBank)
            Dim first As Integer = If(index = &H100 OrElse isIn, 0, 1)
            Dim register As Integer = If(index = &H100, value And &HFF, If(isIn, rtdPointer, data(0)))
            If first = 1 Then rtdPointer = register
            Dim address As Integer = If((rtdIsp(&H90) And &H20) <> 0, 65536, 0) + 256 * rtdBank(&H92)
            Dim count As Integer = data.Length - first
            Dim isPort As Boolean = target = &H4A AndAlso register = &H94
            ' The chip answers at its two addresses only, and only when the image is its size.
            rtdStatus = If((target = &H4A OrElse target = &H4B) AndAlso Memory.Length = Rtd2120Size AndAlso
                           Not (isPort AndAlso address + count > Rtd2120Size), CByte(0), CByte(1))
            If rtdStatus <> 0 Then Return 0
            If isPort Then
                If isIn Then Array.Copy(Memory, address, data, 0, count) Else Array.Copy(data, first, Memory, address, count)
                Return data.Length
            End If
            For i As Integer = first To data.Length - 1
                Dim r As Integer = (register + i - first) And &HFF
                If isIn Then
                    data(i) = regs(r)
                Else
                    regs(r) = data(i)
                    If target = &H4A AndAlso r = &H90 AndAlso (data(i) And &H80) <> 0 Then RunRtdCommand()
                End If
            Next
            Return data.Length
        End Function

        Private Sub RunRtdCommand()
            rtdIsp(&H91) = CByte(rtdIsp(&H91) And &H7F)
            If BitConverter.ToString(rtdBank, &HB0, 5) = "44-59-44-13-22" Then
                For i As Integer = 0 To Memory.Length - 1
                    Memory(i) = &HFF
                Next
                Array.Clear(rtdBank, &HB0, 5)
            End If
            rtdIsp(&H90) = CByte(rtdIsp(&H90) And &H7F)
        End Sub
    End Class

End Namespace
