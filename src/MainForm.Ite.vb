' Drives a USB programmer through Core.AppGlobals.SpiTransfer to identify an ITE chip, to read,
' erase, blank-check, write and verify its 128 KiB flash, and to set or sample eight data lines
' through one register. Each flash transaction is a frame on request &HA1. Writing &HFD to index 5
' opens the frame, bytes written to index 8 make up its content, and &HFE to index 5 followed by a
' 0 to index 8 closes it. Bulk data moves in 256-byte blocks through &HA2 (in) or &HA3 (out).
' ReadChipId is the detection step: it sets IsIte8580 and SpiSize and enables Button8 to Button12,
' and the *80 variants run SetupITE8580 before the shared routine. Data to write or compare comes
' from the form's dataopen buffer, and progress goes to ToolStripProgressBar1 and
' ToolStripStatusLabel1.
Imports LibUsbDotNet
Imports LibUsbDotNet.Main
Imports System.IO.Ports

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks the string from its last character to its first, so i is the bit weight. For "101":
    ''' i=1 reads '1' (+1), i=2 reads '0', i=3 reads '1' (+4), giving 5. The result is a Double
    ''' returned as Object. An empty string gives 0.
    ''' </summary>
    Function Bin_To_Dec(ByVal Bin As String) As Object
        Dim Sum As Double = 0
        Dim size As Integer
        Dim bin2 As Integer = 0
        size = Len(Bin)
        For i = 1 To size
            ' Val turns a non-digit character into 0, so it counts as a 0 bit. Any digit other
            ' than 0 counts as a 1 bit.
            bin2 = Val(Mid(Bin, size, 1))
            size = size - 1
            If bin2 <> "0" Then
                Sum = Sum + 2 ^ (i - 1)
            End If
        Next
        Bin_To_Dec = Sum
    End Function

    ''' <summary>
    ''' Builds a 16-byte register image from the eight bits of Data and sends it with request
    ''' &amp;H95. Each value is a 4-bit slot, either 0 or 14. The function always returns 0.
    ''' </summary>
    Public Function Wite_ADR_ITE(ByRef Data As Byte)
        Dim data_registr(16 - 1) As Byte
        Dim registr_low(32 - 1) As Byte

        ' A clear bit in Data puts 14 into its slot, and a set bit leaves the slot at 0. Bits 0 to
        ' 7 map to slots 22, 13, 8, 16, 7, 9, 5 and 23. Read_DATA_ITE uses the same numbers, as
        ' bit positions of its 32-bit read-back.
        If (Data And 1) = (0) Then
            registr_low(22) = 14
        End If
        If (Data And 2) = (0) Then
            registr_low(13) = 14
        End If
        If (Data And 4) = (0) Then
            registr_low(8) = 14
        End If
        If (Data And 8) = (0) Then
            registr_low(16) = 14
        End If
        If (Data And 16) = (0) Then
            registr_low(7) = 14
        End If
        If (Data And 32) = (0) Then
            registr_low(9) = 14
        End If
        If (Data And 64) = (0) Then
            registr_low(5) = 14
        End If
        If (Data And 128) = (0) Then
            registr_low(23) = 14
        End If
        'tclk
        registr_low(12) = 14
        'Tclk Sense 
        registr_low(11) = 14
        '7318
        registr_low(7) = 14
        registr_low(8) = 14

        Dim j As Integer
        ' Packs two slots into one byte, with the even slot as the low nibble and the odd slot as
        ' the high nibble. For example, slot 22 and slot 23 both at 14 give data_registr(11) = 14
        ' + 14*16 = &HEE. Only slot 22 at 14 gives &H0E.
        For i = 0 To 31 Step 2

            j = i / 2
            data_registr(j) = registr_low(i) + (registr_low(i + 1) * 16)

        Next

        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&H95, data_registr, 0, 0)
        Return 0

    End Function

    ''' <summary>
    ''' Does no device traffic and always returns 0.
    ''' </summary>
    Public Function Wite_DATA_ITE(ByRef Data As Byte)

        Return (0)

    End Function

    ''' <summary>
    ''' Returns a byte whose bits 0 to 7 come from bits 22, 13, 8, 16, 7, 9, 5 and 23 of a 32-bit
    ''' value read with request &amp;H97. These are the same positions Wite_ADR_ITE uses as slot
    ''' numbers.
    ''' </summary>
    Public Function Read_DATA_ITE() As Byte
        Dim data_registr(16 - 1) As Byte
        Dim data_read(4 - 1) As Byte
        Dim data_tmp As UInteger = 0
        Dim data_pin As Byte = 0


        ' In nibble terms, &HE0 in bytes 7, 8 and 10 sets slots 15, 17 and 21 to 14 before the
        ' read. The rest of the image stays at 0.
        data_registr(7) = &HE0
        data_registr(8) = &HE0
        data_registr(10) = &HE0
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&H95, data_registr, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&H97, data_read, 0, 0)
        ' Assembles the four bytes little-endian. For example, read bytes 00 01 40 00 give
        ' &H400100, which sets data bits 0 (from &H400000) and 2 (from &H100).
        data_tmp = CUInt(data_read(0)) + (CUInt(data_read(1)) << 8) + (CUInt(data_read(2)) << 16) + (CUInt(data_read(3)) << 24)

        If (data_tmp And &H400000) <> 0 Then
            data_pin = data_pin Or &H1
        End If
        If (data_tmp And &H2000) <> 0 Then
            data_pin = data_pin Or &H2
        End If
        If (data_tmp And &H100) <> 0 Then
            data_pin = data_pin Or &H4
        End If
        If (data_tmp And &H10000) <> 0 Then
            data_pin = data_pin Or &H8
        End If
        If (data_tmp And &H80) <> 0 Then
            data_pin = data_pin Or &H10
        End If
        If (data_tmp And &H200) <> 0 Then
            data_pin = data_pin Or &H20
        End If
        If (data_tmp And &H20) <> 0 Then
            data_pin = data_pin Or &H40
        End If
        If (data_tmp And &H800000) <> 0 Then
            data_pin = data_pin Or &H80
        End If

        ' Rewrites the image with byte 10 back at 0, so only slots 15 and 17 stay at 14 after the
        ' read.
        data_registr(7) = &HE0
        data_registr(8) = &HE0
        data_registr(10) = &H0
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&H95, data_registr, 0, 0)

        Return data_pin
    End Function

    ''' <summary>
    ''' Reads id_high, id_low and a report byte from request &amp;HA1 at indices 0, 1 and 2. It then
    ''' picks a setup path from id_high and id_low and reads three bytes back after sending &amp;H9F
    ''' in a frame. The function always returns 0. Callers see the result only through IsIte8580,
    ''' SpiSize, the enabled buttons and the console output.
    ''' </summary>
    Public Function ReadChipId() As Byte
        Dim data_id(2) As Byte
        Dim register_low(16 - 1) As Byte
        Dim register_high(32 - 1) As Byte
        Dim register_mem(12 - 1) As Byte

        Dim id_high As Byte
        Dim id_low As Byte
        Dim report_byte As Byte

        id_high = 0
        id_low = 0
        report_byte = 0

        Dim valid(1 - 1) As Byte
        Dim data_write1(1 - 1) As Byte
        Dim data_register(16 - 1) As Byte


        ' The same one-byte buffer is reused, so each value is copied out before the next read
        ' overwrites it.
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HA1, valid, 0, 0)
        id_high = valid(0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HA1, valid, 1, 0)
        id_low = valid(0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HA1, valid, 2, 0)
        report_byte = valid(0)
        ' Each detection starts with no 8580 found.
        IsIte8580 = False

        If (id_high = &H18) Then

            If (id_low = &H87) Then
            End If

            PrintConsole("ID    HI:" & Hex(id_high) & Hex(id_low))
            PrintConsole("Report:" & Hex(report_byte))
            PrintConsole("Support ITE8580")
            Button8.Enabled = True
            Button9.Enabled = True
            Button10.Enabled = True
            Button11.Enabled = True
            Button12.Enabled = True
            ' The Read button reads this 128 KiB chip only once a size is set.
            SpiSize = &H20000

            ' Values &H7F, &HFF and 0 go to indices 7, 6 and 4 before the first frame. The &HFE/0
            ' pair closes any frame still open, and then &HFD opens the one that carries &H9F.
            data_write1(0) = &H7F
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 7, 0)
            data_write1(0) = &HFF
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 6, 0)
            data_write1(0) = &H0
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 4, 0)
            data_write1(0) = &HFE
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 5, 0)
            data_write1(0) = &H0
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 8, 0)
            data_write1(0) = &HFD
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 5, 0)
            data_write1(0) = &H9F
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 8, 0)
            ' data_id has three bytes (indices 0 to 2), so this read fills all of them inside the
            ' open frame.
            Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HA2, data_id, 0, 0)
            data_write1(0) = &HFE
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 5, 0)
            data_write1(0) = &H0
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 8, 0)

            ' Hex gives no leading zero, so a byte below &H10 prints as one digit, and the
            ' concatenated text can be ambiguous.
            PrintConsole("SN    HI:" & Hex(data_id(0)) & Hex(data_id(1)) & Hex(data_id(2)))

        ElseIf (id_high = &H85 Or id_high = &H89 Or id_high = &H88 Or id_high = &H83) Then

            ' VB Or here evaluates every comparison, which is harmless for these Boolean tests.
            ' Only these three id_low values set IsIte8580. Any other low byte under these high
            ' bytes takes the same path as &H18.
            If (id_low = &H80 Or id_low = &H87 Or id_low = &H47) Then
                IsIte8580 = True
            End If


            PrintConsole("ID    HI:" & Hex(id_high) & Hex(id_low))
            PrintConsole("Report:" & Hex(report_byte))

            PrintConsole("Support ITE8580")


            If (IsIte8580 = False) Then


                data_write1(0) = &H7F
                Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 7, 0)
                data_write1(0) = &HFF
                Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 6, 0)
                data_write1(0) = &H0
                Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 4, 0)
                data_write1(0) = &HFE
                Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 5, 0)
                data_write1(0) = &H0
                Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 8, 0)
                data_write1(0) = &HFD
                Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 5, 0)
                data_write1(0) = &H9F
                Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 8, 0)
                Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HA2, data_id, 0, 0)
                data_write1(0) = &HFE
                Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 5, 0)
                data_write1(0) = &H0
                Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 8, 0)
                PrintConsole("SN    HI:" & Hex(data_id(0)) & Hex(data_id(1)) & Hex(data_id(2)))

            Else
                ' For the 8580, SetupITE8580 replaces the 7/6/4 writes. Here &H9F is written to
                ' index 8 once before the frame opens and once inside it, and the reply is read
                ' after the second write.
                SetupITE8580()
                data_write1(0) = &HFE
                Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 5, 0)
                data_write1(0) = &H9F
                Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 8, 0)
                data_write1(0) = &HFD
                Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 5, 0)
                data_write1(0) = &H9F
                Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 8, 0)
                Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HA2, data_id, 0, 0)
                data_write1(0) = &HFE
                Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 5, 0)
                data_write1(0) = &H0
                Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 8, 0)
                PrintConsole("SN    HI:" & Hex(data_id(0)) & Hex(data_id(1)) & Hex(data_id(2)))
            End If
            ' Both recognised branches end in the same state: the five buttons are enabled and
            ' SpiSize is &H20000.
            Button8.Enabled = True
            Button9.Enabled = True
            Button10.Enabled = True
            Button11.Enabled = True
            Button12.Enabled = True
            ' The Read button reads this 128 KiB chip only once a size is set.
            SpiSize = &H20000

        Else
            ' An unrecognised id leaves IsIte8580 False, leaves SpiSize and the buttons unchanged,
            ' and prints only this line.
            PrintConsole("Processor not ID")

        End If

        Return (0)

    End Function

    ''' <summary>
    ''' Reads one byte from &amp;HA2 without opening a frame and prints it as a decimal number.
    ''' </summary>
    Private Sub OnReadStatusClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim register_low(12 - 1) As Byte

        Dim valid(1 - 1) As Byte

        Dim register_mem(256 - 1) As Byte

        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HA2, valid, 0, 0)
        PrintConsole(CStr(valid(0)))
    End Sub

    ''' <summary>
    ''' Fills a size-byte array after a one-time setup, reading successive 256-byte blocks from
    ''' &amp;HA2 while one &amp;HB frame stays open. The frame is closed only after the last block.
    ''' The block count is size/256; for SpiSize &amp;H20000 that gives 512 blocks, at offsets 0 to
    ''' &amp;H1FF00.
    ''' </summary>
    Public Function ReadITEext(ByRef size As UInteger) As Byte()
        Dim dataext(size - 1) As Byte
        Dim register_mem(&HFF) As Byte
        Dim offset As New UInteger
        Dim adress_mem(4 - 1) As Byte
        Dim percent As Byte
        Dim i As UInt16

        Dim data_write1(1 - 1) As Byte

        percent = 0
        i = 0


        ToolStripProgressBar1.Maximum = 100

        ToolStripProgressBar1.ForeColor = Color.Green


        data_write1(0) = &H7F

        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 7, 0)
        data_write1(0) = &HFF
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 6, 0)
        data_write1(0) = &H0
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 4, 0)
        data_write1(0) = &HFE
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 5, 0)
        data_write1(0) = &H0
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 8, 0)
        data_write1(0) = &HFD
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 5, 0)
        ' &HB is followed by four zero bytes, as in ReadITE8580: three address bytes and the dummy
        ' byte. Together they start the read at address 0.
        data_write1(0) = &HB
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 8, 0)
        data_write1(0) = &H0
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 8, 0)

        data_write1(0) = &H0
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 8, 0)
        data_write1(0) = &H0
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 8, 0)
        data_write1(0) = &H0
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 8, 0)

        PrintConsole(Messages.LogMessages.T_TimeStartReadITE & Now())
        ' i is UInt16, so the loop covers up to 65536 blocks. The bound goes through CUShort,
        ' which rounds the Double quotient.
        For i = 0 To CUShort((size / 256) - 1)

            Application.DoEvents()
            offset = i * 256
            Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HA2, register_mem, 0, 0)

            Array.Copy(register_mem, 0, dataext, offset, 256)
            ' Progress is i over the last block index. For 512 blocks, i=255 gives 255/511*100 =
            ' 49.9, which rounds to 50, and i=511 gives 100.
            ToolStripProgressBar1.Value = CInt(i / ((size / 256) - 1) * 100)
            percent = CInt(i / ((size / 256) - 1) * 100)
            ToolStripStatusLabel1.Text = percent & Messages.LogMessages.T_BytCount
        Next

        PrintConsole(Messages.LogMessages.T_TimeEndReadITE & Now())
        PrintConsole(Messages.LogMessages.T_OpertationOK)
        data_write1(0) = &HFE
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 5, 0)
        data_write1(0) = &H0
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 8, 0)
        ReadITEext = dataext

    End Function


    ''' <summary>
    ''' Erases 128 steps of 1024 bytes, which covers 128 KiB. Each step sends write-enable and then
    ''' a frame with &amp;HD7 and a three-byte address, high byte first. The function always returns
    ''' 0.
    ''' </summary>
    Public Function EraseITEint()
        Dim address As Long
        Dim Addr_Middle As Byte
        Dim Addr_Finish As Byte
        Dim valid(1 - 1) As Byte
        Dim percent As Byte

        percent = 0

        PrintConsole(Messages.LogMessages.T_TimeStartEraseITE & Now())
        ToolStripProgressBar1.Maximum = 127
        ToolStripProgressBar1.ForeColor = Color.Green
        ToolStripProgressBar1.Maximum = 127
        For j = 0 To 127

            WriteEnableITE()

            ' For j=70, address = 71680 = &H11800. Addr_Finish = 1, and Addr_Middle = 280 And &HFF
            ' = &H18, so the frame carries 01 18 00. The division is exact because every address
            ' is a multiple of 1024.
            address = j * 1024
            Addr_Middle = ((address) / 256) And &HFF
            Addr_Finish = (address) >> 16
            Application.DoEvents()

            ' Closes any frame left open before the erase frame is opened.
            valid(0) = &HFE
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 5, 0)
            valid(0) = &H0
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 8, 0)

            valid(0) = &HFD
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 5, 0)
            valid(0) = &HD7
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 8, 0)
            valid(0) = Addr_Finish
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 8, 0)
            valid(0) = Addr_Middle
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 8, 0)
            valid(0) = &H0
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 8, 0)

            valid(0) = &HFE
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 5, 0)
            valid(0) = &H0
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 8, 0)
            ToolStripProgressBar1.Value = j
            percent = CInt(j / 127 * 100)
            ToolStripStatusLabel1.Text = percent & Messages.LogMessages.T_BytCount
        Next

        ' After the loop, a frame with &H05 reads one byte into valid. The value is not examined,
        ' and the routine reports success anyway.
        valid(0) = &HFE
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 5, 0)
        valid(0) = &H0
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 8, 0)

        valid(0) = &HFD
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 5, 0)
        valid(0) = &H5
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 8, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HA2, valid, 0, 0)

        valid(0) = &HFE
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 5, 0)
        valid(0) = &H0
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 8, 0)


        PrintConsole(Messages.LogMessages.T_TimeEndEraseITE & Now())
        PrintConsole(Messages.LogMessages.T_OpertationOK)

        Return (0)
    End Function

    ''' <summary>
    ''' Streams 512 blocks of 256 bytes (128 KiB) through one &amp;HB frame from address 0, looking
    ''' for the first byte that is not &amp;HFF. The function always returns 0, and the outcome
    ''' shows only on the console.
    ''' </summary>
    Public Function BlankCheckITEint()
        Dim count_blank As UInt16
        Dim percent As Byte
        Dim valid(1 - 1) As Byte
        Dim valid2(256 - 1) As Byte
        percent = 0


        ToolStripProgressBar1.Maximum = 511

        ToolStripProgressBar1.ForeColor = Color.Green

        ToolStripProgressBar1.Maximum = 511
        valid(0) = &HFE
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 5, 0)
        valid(0) = &H0
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 8, 0)

        valid(0) = &HFD
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 5, 0)
        valid(0) = &HB
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 8, 0)
        valid(0) = &H0
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 8, 0)
        valid(0) = &H0
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 8, 0)
        valid(0) = &H0
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 8, 0)
        valid(0) = &H0
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 8, 0)

        PrintConsole(Messages.LogMessages.T_TimeStartBlankCheckITE & Now())

        ' j is the block and count_blank the byte within it. For example, a non-&HFF byte at
        ' &H12345 is reported as block 291, byte 69.
        For j = 0 To 511

            Application.DoEvents()
            Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HA2, valid2, 0, 0)
            ToolStripProgressBar1.Value = j
            percent = CInt(j / 511 * 100)
            ToolStripStatusLabel1.Text = percent & Messages.LogMessages.T_BytCount
            For count_blank = 0 To 255
                Application.DoEvents()
                If valid2(count_blank) <> &HFF Then

                    PrintConsole(Messages.LogMessages.T_LineSTR & j & " ByteTr:" & count_blank)

                    ' Leaving at the first non-blank byte skips the end-time and empty messages.
                    ' The frame is still closed at exits.
                    GoTo exits

                End If
            Next
        Next
        PrintConsole(Messages.LogMessages.T_TimeEndBlankCheckITE & Now())
        PrintConsole(Messages.LogMessages.T_BlankEmptyCheckITE)
exits:
        valid(0) = &HFE
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 5, 0)
        valid(0) = &H0
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 8, 0)
        Return (0)

    End Function

    ''' <summary>
    ''' Writes a fixed 128 KiB from dataopen, whatever SpiSize holds, so dataopen must hold at least
    ''' &amp;H20000 bytes. One write-enable comes before the first block and one write-disable after
    ''' the last. The function always returns 0.
    ''' </summary>
    Public Function WriteITEint()
        Dim dataext(256 - 1) As Byte
        Dim datapage(256 - 1) As Byte
        Dim dataextmassiv(256 + 3 - 1) As Byte
        Dim datasize As New UInteger
        Dim block As New UInt16
        Dim offset As New UInteger
        Dim valid(1 - 1) As Byte
        Dim percent As Byte
        percent = 0

        ToolStripProgressBar1.Maximum = 100

        ToolStripProgressBar1.ForeColor = Color.Green

        datasize = &H20000

        WriteEnableITE()
        ' The first transfer is 259 bytes on &HA3 with index 5: three zero bytes, then bytes 0 to
        ' 255 of dataopen.
        Array.Copy(dataopen, 0, dataextmassiv, 3, 256)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA3, dataextmassiv, 5, 0)
        PrintConsole(Messages.LogMessages.T_TimeStartWriteITE & Now())
        ' Blocks 1 to 511 follow on &HA3 with index 0, 256 bytes each from offset 256*block. The
        ' last one starts at &H1FF00.
        For block = 1 To CInt((datasize / 256) - 1)

            Application.DoEvents()
            offset = 256 * block
            Array.Copy(dataopen, offset, dataext, 0, 256)
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA3, dataext, 0, 0)
            ToolStripProgressBar1.Value = CInt(block / ((CInt(datasize / 256)) - 1) * 100)
            percent = CInt(block / ((CInt(datasize / 256)) - 1) * 100)
            ToolStripStatusLabel1.Text = percent & Messages.LogMessages.T_BytCount

        Next

        WriteDisableITE()

        PrintConsole(Messages.LogMessages.T_TimeEndWriteITE & Now())
        PrintConsole(Messages.LogMessages.T_OpertationOK)

        ' Closes with the &HFE/0 pair, as every routine in this file does.
        valid(0) = &HFE
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 5, 0)
        valid(0) = &H0
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 8, 0)
        Return (0)

    End Function


    ''' <summary>
    ''' The 8580 setup of ReadChipId: value 39 gets 1 then &amp;H80, value 4 &amp;HFF, then 7 and 6 as for
    ''' the other chips.
    ''' </summary>
    Private Sub SetupITE8580()
        Dim data_write1(1 - 1) As Byte
        ' Every 8580 operation calls this first: ReadChipId, ReadITE8580 and the three *80
        ' wrappers.
        data_write1(0) = &H1
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 39, 0)
        data_write1(0) = &H80
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 39, 0)
        data_write1(0) = &HFF
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 4, 0)
        data_write1(0) = &H7F
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 7, 0)
        data_write1(0) = &HFF
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 6, 0)
    End Sub

    ''' <summary>
    ''' ReadITEext after the 8580 setup: one &amp;HB read from address 0, streamed in blocks of 256 bytes.
    ''' </summary>
    Public Function ReadITE8580(ByVal size As UInteger) As Byte()
        ' Unlike ReadITEext, size is ByVal here, and the block count uses integer division, size \
        ' 256.
        Dim dataext(size - 1) As Byte
        Dim register_mem(&HFF) As Byte
        Dim data_write1(1 - 1) As Byte
        Dim percent As Byte

        ToolStripProgressBar1.Maximum = 100
        ToolStripProgressBar1.ForeColor = Color.Green
        SetupITE8580()
        data_write1(0) = &HFE
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 5, 0)
        data_write1(0) = &H0
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 8, 0)
        data_write1(0) = &HFD
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 5, 0)
        data_write1(0) = &HB
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 8, 0)
        ' Three address bytes and the dummy byte of &HB, all 0.
        data_write1(0) = &H0
        For i = 1 To 4
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 8, 0)
        Next

        PrintConsole(Messages.LogMessages.T_TimeStartReadITE & Now())
        For i As Integer = 0 To size \ 256 - 1
            Application.DoEvents()
            Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HA2, register_mem, 0, 0)
            Array.Copy(register_mem, 0, dataext, i * 256, 256)
            ' The Double result is converted to Byte on assignment. For 512 blocks, i=511 gives
            ' 100.
            percent = i / (size / 256 - 1) * 100
            ToolStripProgressBar1.Value = percent
            ToolStripStatusLabel1.Text = percent & Messages.LogMessages.T_BytCount
        Next
        PrintConsole(Messages.LogMessages.T_TimeEndReadITE & Now())
        PrintConsole(Messages.LogMessages.T_OpertationOK)
        data_write1(0) = &HFE
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 5, 0)
        data_write1(0) = &H0
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, data_write1, 8, 0)
        Return dataext
    End Function

    ''' <summary>
    ''' Runs the 8580 setup and then the shared erase. The generic routine's own 7/6/4 writes are
    ''' not part of the erase, which starts with write-enable.
    ''' </summary>
    Public Function EraseITEint80()
        SetupITE8580()
        Return EraseITEint()
    End Function

    Public Function BlankCheckITEint80()
        SetupITE8580()
        Return BlankCheckITEint()
    End Function

    Public Function WriteITEint80()
        SetupITE8580()
        Return WriteITEint()
    End Function

    ''' <summary>
    ''' Reads size bytes with ReadITEext and compares them with dataopen. False at the first difference.
    ''' </summary>
    Public Function VerifyITEext(ByVal size As UInteger) As Boolean
        Return CompareITE(ReadITEext(size))
    End Function

    Public Function VerifyITE80(ByVal size As UInteger) As Boolean
        Return CompareITE(ReadITE8580(size))
    End Function

    ''' <summary>
    ''' Compares every byte of dataext with dataopen at the same index, so dataopen must be at least
    ''' as long as dataext. A mismatch at i=1000 is reported as block 3, byte 232.
    ''' </summary>
    Private Function CompareITE(ByVal dataext() As Byte) As Boolean
        For i = 0 To dataext.Length - 1
            If dataext(i) <> dataopen(i) Then
                PrintConsole(Messages.LogMessages.T_LineSTR & (i \ 256) & " ByteTr:" & (i Mod 256))
                Return False
            End If
        Next
        PrintConsole(Messages.LogMessages.T_OpertationOK)
        Return True
    End Function

    ''' <summary>
    ''' Flash command &amp;H06 (write enable) in its own select / deselect frame.
    ''' </summary>
    Public Sub WriteEnableITE()
        FlashCommandITE(&H6)
    End Sub

    ''' <summary>
    ''' Flash command &amp;H04 (write disable) in its own select / deselect frame.
    ''' </summary>
    Public Sub WriteDisableITE()
        FlashCommandITE(&H4)
    End Sub

    ''' <summary>
    ''' Sends one command byte in a frame of its own, which is closed at once. WriteEnableITE and
    ''' WriteDisableITE rely on this.
    ''' </summary>
    Private Sub FlashCommandITE(ByVal command As Byte)
        Dim valid(1 - 1) As Byte
        valid(0) = &HFD
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 5, 0)
        valid(0) = command
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 8, 0)
        valid(0) = &HFE
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 5, 0)
        valid(0) = &H0
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HA1, valid, 8, 0)
    End Sub

End Class
