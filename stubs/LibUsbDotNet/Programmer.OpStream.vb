' Part of the programmer stand-in (see Programmer.vb), not the real device: the B1/B2 op-stream target
' of mode 5 and of the nuvoton panel. The target is a byte store (its RAM and registers) worked by 6-byte
' operations; its registers 0xFF0016-0xFF001E drive an SPI flash over the chip image (Memory), and the
' page mailbox at 0x107F0 commits a staged page to the image. The model runs none of the code the
' program loads into the target; it serves that code's mailbox itself.
Namespace Global.LibUsbDotNet.StandIn

    Partial Public Class Programmer
        ''' <summary>Shifted out by the first 0xB5 after a line reset; 0x1F first says the target answers.</summary>
        Public ReadOnly TargetId As Byte() = {&H1F, 0, 0, 0}
        ''' <summary>Target memory and registers by address; bytes never written read 0.</summary>
        Public ReadOnly TargetBytes As New Dictionary(Of UInteger, Byte) From {{&H107F0UI, &H22}}
        ''' <summary>Flash status register: protection bits 0x94, write-enable 0x02, busy 0x01.</summary>
        Public FlashStatus As Byte = &H94
        ''' <summary>Reply buffer, 5 bytes per operation ([status][4 data]); bytes past a reply are not cleared.</summary>
        Private ReadOnly opReply(224) As Byte
        Private opAddress, opLatch, opPointer As UInteger
        Private opSize, opLeft As Integer
        Private opWriting As Boolean
        Private ReadOnly shiftWord As Byte() = CType(TargetId.Clone(), Byte())

        Private Sub AddOpStream()
            handlers.Add(AddressOf OpStreamRequest)
        End Sub

        ''' <summary>0xB1 operations, 0xB2 their replies, 0xB3-0xB5 the target's lines and shift word, 0xB6 image blocks, 0xB0/0xFF settings.</summary>
        Private Function OpStreamRequest(request As Byte, value As Integer, index As Integer, isIn As Boolean, data As Byte()) As Integer
            Select Case request
                Case &HB1
                    For k As Integer = 0 To Math.Min(data.Length \ 6, 45) - 1
                        Dim word As UInteger = BitConverter.ToUInt32(data, 6 * k + 2)
                        Dim answer As UInteger = 0
                        Dim known As Boolean = True
                        Select Case data(6 * k + 1)
                            Case &HB
                                opAddress = word
                            Case &HD
                                If opLeft > 0 AndAlso opWriting Then Store(word) Else opLatch = word
                            Case &H9
                                ' Low bits: 1 read, 3 write; bits 2-3 the size (1, 2, 4 bytes); bits 5-10 the count less one.
                                opSize = 1 << CInt((word >> 2) And 3)
                                opLeft = CInt((word >> 5) And &H3F) + 1
                                opWriting = (word And 2) <> 0
                                opPointer = opAddress
                                If opWriting Then Store(opLatch)
                            Case &HC
                                known = opLeft > 0 AndAlso Not opWriting
                                If known Then answer = Fetch()
                            Case Else
                                known = False
                        End Select
                        opReply(5 * k) = If(known, 0, 1)
                        BitConverter.GetBytes(answer).CopyTo(opReply, 5 * k + 1)
                    Next
                    ServeMailbox()
                    Return data.Length
                Case &HB2
                    Return CopyOut(opReply, data)
                Case &HB4
                    ' Both lines low resets the target: it holds its ID word again and its mailbox is idle.
                    If value = 0 Then
                        TargetId.CopyTo(shiftWord, 0)
                        TargetBytes(&H107F0UI) = &H22
                    End If
                    data(0) = CByte(value And &HFF)
                    Return 1
                Case &HB5
                    ' The word in shifts the held word out into the reply buffer.
                    shiftWord.CopyTo(opReply, 0)
                    Array.Copy(data, shiftWord, Math.Min(4, data.Length))
                    Return data.Length
                Case &HB6
                    If value * 256 >= Memory.Length Then Return 0
                    Dim count As Integer = Math.Min(Math.Min(256, data.Length), Memory.Length - value * 256)
                    Array.Copy(Memory, value * 256, data, 0, count)
                    Return count
                Case &HB0, &HB3, &HFF
                    Return data.Length
            End Select
            Return NotMine
        End Function

        Private Function TargetByte(address As UInteger) As Byte
            Dim b As Byte = 0
            TargetBytes.TryGetValue(address, b)
            Return b
        End Function

        ''' <summary>Writes the next word of a write (its size in bytes, low first); a start bit in 0xFF001E runs the flash command.</summary>
        Private Sub Store(word As UInteger)
            For i As Integer = 0 To opSize - 1
                TargetBytes(opPointer + CUInt(i)) = CByte((word >> (8 * i)) And &HFF)
            Next
            If opPointer = &HFF001EUI AndAlso (word And &H80) <> 0 Then RunFlashCommand(CByte(word And &HFF))
            opPointer += CUInt(opSize)
            opLeft -= 1
        End Sub

        Private Function Fetch() As UInteger
            Dim word As UInteger = 0
            For i As Integer = opSize - 1 To 0 Step -1
                word = (word << 8) Or TargetByte(opPointer + CUInt(i))
            Next
            opPointer += CUInt(opSize)
            opLeft -= 1
            Return word
        End Function

        ''' <summary>
        ''' Command 0xFF0016, address 0xFF0019/18/17 (high to low); control 0x80 start, 0x20 no bytes in,
        ''' 0x08 address sent, bits 0-2 bytes in. Each byte in shifts the data register 0xFF001A-1D up one.
        ''' </summary>
        Private Sub RunFlashCommand(control As Byte)
            Dim command As Byte = TargetByte(&HFF0016UI)
            Dim address As Integer = TargetByte(&HFF0017UI) Or (CInt(TargetByte(&HFF0018UI)) << 8) Or (CInt(TargetByte(&HFF0019UI)) << 16)
            Select Case command
                Case &H6
                    FlashStatus = FlashStatus Or CByte(2)
                Case &H4
                    FlashStatus = FlashStatus And CByte(&HFD)
                Case &H20
                    If (FlashStatus And 2) <> 0 Then
                        For a As Integer = address And Not &HFFF To Math.Min((address Or &HFFF), Memory.Length - 1)
                            Memory(a) = &HFF
                        Next
                        ' Busy until the next status read; write-enable clears when the erase ends.
                        FlashStatus = FlashStatus Or CByte(1)
                    End If
            End Select
            If (control And &H20) = 0 Then
                For i As Integer = 0 To (control And 7) - 1
                    For r As Integer = 3 To 1 Step -1
                        TargetBytes(&HFF001AUI + CUInt(r)) = TargetByte(&HFF0019UI + CUInt(r))
                    Next
                    TargetBytes(&HFF001AUI) = FlashByte(command, address, i)
                Next
            End If
            TargetBytes(&HFF001EUI) = control And CByte(&H7F)
        End Sub

        ''' <summary>Byte i that the flash sends for a command.</summary>
        Private Function FlashByte(command As Byte, address As Integer, i As Integer) As Byte
            ' The device ID is log2 of the memory size (17 for 128 KiB); the model has no maker code.
            Dim sizeCode As Byte = 0
            While (1 << sizeCode) < Memory.Length
                sizeCode += CByte(1)
            End While
            Select Case command
                Case &H3
                    Return If(address + i < Memory.Length, Memory(address + i), CByte(&HFF))
                Case &H5
                    Dim status As Byte = FlashStatus
                    If (status And 1) <> 0 Then FlashStatus = FlashStatus And CByte(&HFC)
                    Return status
                Case &H90
                    Return If(((address + i) And 1) = 0, CByte(0), sizeCode)
                Case &H9F
                    Return If(i Mod 3 = 2, sizeCode, CByte(0))
            End Select
            Return &HFF
        End Function

        ''' <summary>
        ''' Mailbox 0x107F0 = 0x77 commits the staged page at 0x10800 + 0x100 * [0x107FF] to page
        ''' [0x107FC] * 256 + [0x107FB] when its CRC-8 is [0x107F4]: 0x22 after it, 0 when refused (until a reset).
        ''' Programming only clears bits, as on a flash that was not erased.
        ''' </summary>
        Private Sub ServeMailbox()
            If TargetByte(&H107F0UI) <> &H77 Then Return
            Dim page As Integer = TargetByte(&H107FBUI) Or (CInt(TargetByte(&H107FCUI)) << 8)
            Dim staging As UInteger = &H10800UI + &H100UI * TargetByte(&H107FFUI)
            Dim crc As Byte = 0
            For i As UInteger = 0 To 255
                crc = crc Xor TargetByte(staging + i)
                For bit As Integer = 0 To 7
                    If (crc And &H80) <> 0 Then crc = (crc << 1) Xor CByte(7) Else crc = crc << 1
                Next
            Next
            If crc <> TargetByte(&H107F4UI) OrElse (page + 1) * 256 > Memory.Length Then
                TargetBytes(&H107F0UI) = 0
                Return
            End If
            For i As Integer = 0 To 255
                Memory(page * 256 + i) = Memory(page * 256 + i) And TargetByte(staging + CUInt(i))
            Next
            TargetBytes(&H107F0UI) = &H22
        End Sub
    End Class

End Namespace
