' Programmer stand-in part: the SPI pass-through (modes 0 and 1) to a plain SPI flash whose array is Memory,
' and the MFRC522 card reader of the service panel on the same bus.
' 0x86 (programming mode) and 0x8F (speed) are acknowledged; 0x81 value 1/2 selects/releases the chip; 0x82
' shifts bytes out; 0x83 clocks bytes in; 0xF0 value n streams the next n bytes on bulk IN; 0xFB takes the
' 12-byte programming block (byte 0 write enable, byte 1 page program, byte 8 the 8 MiB bank); 0xF1 value page
' takes the next bulk OUT and programs it from that page with the block's opcodes.
' The flash: JEDEC ID (9F) EF 40 log2(size); read 03; status registers 1-3 read by 05/35/15 and written by
' 01/31/11 after 06 or 50; page program 02 (clears bits only); chip erase C7/60 (to FF, refused while a
' block-protect bit is set). Write commands act when the chip is released, then clear the write enable.
' The reader answers the address bytes that are no flash command: reg << 1 writes, (reg << 1) Or 0x80 reads.

Namespace Global.LibUsbDotNet.StandIn

    Partial Public Class Programmer
        ''' <summary>Flash status registers 1-3 (register 1: bit 1 write enable, bits 2-4 block protect).</summary>
        Private ReadOnly statusRegisters As Byte() = {0, 0, 0}
        ''' <summary>MFRC522 registers 0x00-0x3F.</summary>
        Private ReadOnly readerRegisters(63) As Byte
        Private ReadOnly spiFrame As New List(Of Byte)
        Private spiSelected As Boolean
        Private spiClocked As Integer
        Private statusWriteEnabled As Boolean
        Private spiBlock As Byte() = New Byte(11) {}

        Private Sub AddSpiFlash()
            ' Reset values: TxControlReg 0x80, VersionReg 0x92.
            readerRegisters(&H14) = &H80
            readerRegisters(&H37) = &H92
            handlers.Add(AddressOf SpiRequest)
        End Sub

        Private Function SpiRequest(request As Byte, value As Integer, index As Integer, isIn As Boolean, data As Byte()) As Integer
            Select Case request
                Case &H86, &H8F
                    Return 0
                Case &H81
                    If value = 2 AndAlso spiSelected Then SpiExecute(spiFrame)
                    spiSelected = (value = 1)
                    spiFrame.Clear()
                    spiClocked = 0
                    Return 0
                Case &H82
                    If spiSelected Then spiFrame.AddRange(data)
                    Return data.Length
                Case &H83
                    For i As Integer = 0 To data.Length - 1
                        data(i) = SpiClockIn()
                    Next
                    Return data.Length
                Case &HF0
                    For i As Integer = 1 To value
                        bulkInQueue.Enqueue(SpiClockIn())
                    Next
                    Return 0
                Case &HFB
                    spiBlock = data
                    Return data.Length
                Case &HF1
                    Dim address As Integer = spiBlock(8) * &H800000 + value * 256
                    bulkOutTarget = Sub(bytes)
                                        For page As Integer = 0 To bytes.Length \ 256 - 1
                                            Dim a As Integer = address + page * 256
                                            SpiExecute({spiBlock(0)})
                                            Dim program As Byte() = {spiBlock(1), CByte((a >> 16) And &HFF), CByte((a >> 8) And &HFF), CByte(a And &HFF)}
                                            ReDim Preserve program(259)
                                            Array.Copy(bytes, page * 256, program, 4, 256)
                                            SpiExecute(program)
                                        Next
                                    End Sub
                    Return 0
            End Select
            Return NotMine
        End Function

        Private Shared Function SpiAddress(frame As IList(Of Byte)) As Integer
            Return (CInt(frame(1)) << 16) Or (CInt(frame(2)) << 8) Or frame(3)
        End Function

        ''' <summary>The next byte the selected chip shifts out for the command in spiFrame; FF on an idle bus.</summary>
        Private Function SpiClockIn() As Byte
            Dim k As Integer = spiClocked
            spiClocked += 1
            If Not spiSelected OrElse spiFrame.Count = 0 Then Return &HFF
            Select Case spiFrame(0)
                Case &H9F
                    Dim capacity As Byte = 0
                    While (2 << capacity) <= Memory.Length
                        capacity += 1
                    End While
                    Return New Byte() {&HEF, &H40, capacity}(k Mod 3)
                Case &H3
                    If spiFrame.Count < 4 OrElse Memory.Length = 0 Then Return &HFF
                    Return Memory((SpiAddress(spiFrame) + k) Mod Memory.Length)
                Case &H5
                    Return statusRegisters(0)
                Case &H35
                    Return statusRegisters(1)
                Case &H15
                    Return statusRegisters(2)
                Case Else
                    If (spiFrame(0) And &H81) = &H80 Then Return readerRegisters((spiFrame(0) >> 1) And &H3F)
            End Select
            Return &HFF
        End Function

        ''' <summary>Runs the write command of a frame when the chip is released.</summary>
        Private Sub SpiExecute(frame As IList(Of Byte))
            If frame.Count = 0 Then Return
            Dim op As Byte = frame(0)
            Dim enabled As Boolean = (statusRegisters(0) And 2) <> 0
            Select Case op
                Case &H6
                    statusRegisters(0) = statusRegisters(0) Or CByte(2)
                    Return
                Case &H50
                    statusWriteEnabled = True
                    Return
                Case &H1, &H31, &H11
                    If frame.Count < 2 OrElse Not (enabled OrElse statusWriteEnabled) Then Return
                    Dim reg As Integer = Array.IndexOf(New Byte() {&H1, &H31, &H11}, op)
                    statusRegisters(reg) = If(reg = 0, frame(1) And CByte(&HFC), frame(1))
                Case &H2
                    If Not enabled OrElse Memory.Length = 0 Then Return
                    Dim address As Integer = SpiAddress(frame)
                    For i As Integer = 4 To frame.Count - 1
                        Dim a As Integer = (address + i - 4) Mod Memory.Length
                        Memory(a) = Memory(a) And frame(i)
                    Next
                Case &HC7, &H60
                    If Not enabled Then Return
                    If (statusRegisters(0) And &H1C) = 0 Then Memory = Erased(Memory.Length)
                Case Else
                    If (op And &H81) = 0 AndAlso frame.Count > 1 Then readerRegisters(op >> 1) = frame(1)
                    Return
            End Select
            statusRegisters(0) = statusRegisters(0) And CByte(&HFC)
            statusWriteEnabled = False
        End Sub
    End Class

End Namespace
