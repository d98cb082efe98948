' Drives an SPI programmer attached over USB control transfers. Writes go out as request &HB1, or
' &HB5 for the enable step, and each reply is fetched with request 178, which is &HB2.
' InitializeDevice enables the target and checks that the first reply byte is &H1F. On success it
' unlocks the form's buttons, sets SpiSize and runs the chip set-up helpers in a fixed order,
' ending with a status read. ReadJedecId and ReadFlashStatus each pack nine six-byte register
' records into one &HB1 write and pick their answer out of a 45-byte reply, while the test button
' sends similar records one at a time. All calls go through the shared Core.AppGlobals.SpiTransfer
' object and report through PrintConsole.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sends a fixed script of 16 five-byte &amp;HB1 writes, reading back after each one and
    ''' printing reply bytes 5 to 9 as colon-separated, unpadded hex, so a byte 0A prints as "A".
    ''' Each payload is the last five bytes of one six-byte record of the kind ReadJedecId batches.
    ''' A &amp;HB step names a register (&amp;H16 to &amp;H19, &amp;H1E, then &amp;H17), a &amp;HD
    ''' step carries a byte, and a &amp;H9 step follows.
    ''' </summary>
    Private Sub RunSpiTestSequence(sender As System.Object, e As System.EventArgs) Handles Button72.Click
        ' One ten-byte buffer is reused for every read in the script; only indices 5 to 9 are ever
        ' printed.
        Dim recivedData As Byte() = New Byte(9) {}

        PrintConsole("RENESAS SET")
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, New Byte() {&HB, &H16, &H0, &HFF, &H0}, 0, 0)

        ' 178 is &HB2, the read request that pairs with the &HB1 write just sent.
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, recivedData, 0, 0)
        PrintConsole(Hex(recivedData(5)) & ":" & Hex(recivedData(6)) & ":" & Hex(recivedData(7)) & ":" & Hex(recivedData(8)) & ":" & Hex(recivedData(9)) & ":")
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, New Byte() {&HD, &H90, &H0, &H0, &H0}, 0, 0)

        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, recivedData, 0, 0)
        PrintConsole(Hex(recivedData(5)) & ":" & Hex(recivedData(6)) & ":" & Hex(recivedData(7)) & ":" & Hex(recivedData(8)) & ":" & Hex(recivedData(9)) & ":")
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, New Byte() {&H9, &H3, &H0, &H0, &H0}, 0, 0)

        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, recivedData, 0, 0)
        PrintConsole(Hex(recivedData(5)) & ":" & Hex(recivedData(6)) & ":" & Hex(recivedData(7)) & ":" & Hex(recivedData(8)) & ":" & Hex(recivedData(9)) & ":")
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, New Byte() {&HB, &H17, &H0, &HFF, &H0}, 0, 0)

        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, recivedData, 0, 0)
        PrintConsole(Hex(recivedData(5)) & ":" & Hex(recivedData(6)) & ":" & Hex(recivedData(7)) & ":" & Hex(recivedData(8)) & ":" & Hex(recivedData(9)) & ":")
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, New Byte() {&HD, &H0, &H0, &H0, &H0}, 0, 0)

        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, recivedData, 0, 0)
        PrintConsole(Hex(recivedData(5)) & ":" & Hex(recivedData(6)) & ":" & Hex(recivedData(7)) & ":" & Hex(recivedData(8)) & ":" & Hex(recivedData(9)) & ":")
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, New Byte() {&H9, &H3, &H0, &H0, &H0}, 0, 0)

        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, recivedData, 0, 0)
        PrintConsole(Hex(recivedData(5)) & ":" & Hex(recivedData(6)) & ":" & Hex(recivedData(7)) & ":" & Hex(recivedData(8)) & ":" & Hex(recivedData(9)) & ":")
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, New Byte() {&HB, &H18, &H0, &HFF, &H0}, 0, 0)

        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, recivedData, 0, 0)
        PrintConsole(Hex(recivedData(5)) & ":" & Hex(recivedData(6)) & ":" & Hex(recivedData(7)) & ":" & Hex(recivedData(8)) & ":" & Hex(recivedData(9)) & ":")
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, New Byte() {&HD, &H0, &H0, &H0, &H0}, 0, 0)

        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, recivedData, 0, 0)
        PrintConsole(Hex(recivedData(5)) & ":" & Hex(recivedData(6)) & ":" & Hex(recivedData(7)) & ":" & Hex(recivedData(8)) & ":" & Hex(recivedData(9)) & ":")
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, New Byte() {&H9, &H3, &H0, &H0, &H0}, 0, 0)

        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, recivedData, 0, 0)
        PrintConsole(Hex(recivedData(5)) & ":" & Hex(recivedData(6)) & ":" & Hex(recivedData(7)) & ":" & Hex(recivedData(8)) & ":" & Hex(recivedData(9)) & ":")
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, New Byte() {&HB, &H19, &H0, &HFF, &H0}, 0, 0)

        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, recivedData, 0, 0)
        PrintConsole(Hex(recivedData(5)) & ":" & Hex(recivedData(6)) & ":" & Hex(recivedData(7)) & ":" & Hex(recivedData(8)) & ":" & Hex(recivedData(9)) & ":")
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, New Byte() {&HD, &H0, &H0, &H0, &H0}, 0, 0)

        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, recivedData, 0, 0)
        PrintConsole(Hex(recivedData(5)) & ":" & Hex(recivedData(6)) & ":" & Hex(recivedData(7)) & ":" & Hex(recivedData(8)) & ":" & Hex(recivedData(9)) & ":")
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, New Byte() {&H9, &H3, &H0, &H0, &H0}, 0, 0)

        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, recivedData, 0, 0)
        PrintConsole(Hex(recivedData(5)) & ":" & Hex(recivedData(6)) & ":" & Hex(recivedData(7)) & ":" & Hex(recivedData(8)) & ":" & Hex(recivedData(9)) & ":")
        ' Here the &HB step for &H1E is followed directly by another &HB step, for &H17, with no
        ' &HD or &H9 step in between.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, New Byte() {&HB, &H1E, &H0, &HFF, &H0}, 0, 0)

        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, recivedData, 0, 0)
        PrintConsole(Hex(recivedData(5)) & ":" & Hex(recivedData(6)) & ":" & Hex(recivedData(7)) & ":" & Hex(recivedData(8)) & ":" & Hex(recivedData(9)) & ":")
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, New Byte() {&HB, &H17, &H0, &HFF, &H0}, 0, 0)

        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, recivedData, 0, 0)
        PrintConsole(Hex(recivedData(5)) & ":" & Hex(recivedData(6)) & ":" & Hex(recivedData(7)) & ":" & Hex(recivedData(8)) & ":" & Hex(recivedData(9)) & ":")
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, New Byte() {&HD, &H8C, &H0, &H0, &H0}, 0, 0)

        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, recivedData, 0, 0)
        PrintConsole(Hex(recivedData(5)) & ":" & Hex(recivedData(6)) & ":" & Hex(recivedData(7)) & ":" & Hex(recivedData(8)) & ":" & Hex(recivedData(9)) & ":")
        ' Unlike the earlier &H9 steps, this last one also carries &H3 in its fourth byte.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, New Byte() {&H9, &H3, &H0, &H3, &H0}, 0, 0)

        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, recivedData, 0, 0)
        PrintConsole(Hex(recivedData(5)) & ":" & Hex(recivedData(6)) & ":" & Hex(recivedData(7)) & ":" & Hex(recivedData(8)) & ":" & Hex(recivedData(9)) & ":")

    End Sub

    ''' <summary>
    ''' Issues request &amp;HFF through the command-only write, with no payload and no read-back.
    ''' </summary>
    Private Sub SendRawCommand(sender As System.Object, e As System.EventArgs) Handles Button73.Click
        Core.AppGlobals.SpiTransfer.USB_Setup_Write_CMD(&HFF, 0, 0)

    End Sub
    ''' <summary>
    ''' Enables the target and, only when it answers &amp;H1F, prepares the form and runs the set-up
    ''' helpers in this order: three ID reads, Load_Algorithm, WriteBootEnd, Write_BOOT, TalkToCPLD,
    ''' then the status read.
    ''' </summary>
    Private Sub InitializeDevice()
        Dim recivedData As Byte() = New Byte(3) {}
        ' The SPI lines are toggled before request &HB5 is sent.
        ToggleSpiLines()
        ' Request &HB5 carries four zero bytes; its answer is the four bytes read next.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB5, New Byte() {0, 0, 0, 0}, 0, 0)

        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, recivedData, 0, 0)
        ' Only the first byte is checked; the other three are printed but accepted whatever they
        ' hold.
        If recivedData(0) = &H1F Then
            ' Hex does not pad and the ID bytes have no separator, so different IDs can print
            ' alike: 1F, 1, 15 and 1F, 11, 5 both print as "1F115".
            PrintConsole("ESPI ENABLE. " & "ID=" & Hex(recivedData(0)) & Hex(recivedData(1)) & Hex(recivedData(2)) & " device code: " & Hex(recivedData(3)))
            PrintConsole("")

            ' Buttons 8, 9 and 11 are enabled and 10 and 12 disabled; on the failure branch all
            ' five keep their state.
            Button8.Enabled = True

            Button9.Enabled = True
            Button10.Enabled = False
            Button11.Enabled = True
            Button12.Enabled = False
            ' The Read button reads this 128 KiB target only once a size is set.
            SpiSize = &H20000

            ' Each call prints its own line, so a successful enable prints three JEDEC ID lines.
            ReadJedecId()
            ReadJedecId()
            ReadJedecId()

            Load_Algorithm()

            ' DoEvents lets the form repaint and handle queued messages between the blocking
            ' steps, so console output shows as the sequence runs; queued clicks can also run at
            ' these points.
            Application.DoEvents()

            WriteBootEnd()
            Application.DoEvents()

            Write_BOOT()

            Application.DoEvents()
            Application.DoEvents()

            TalkToCPLD()
            Application.DoEvents()

            ' The status byte is printed unpadded, so 0 shows as "STATUS 0".
            PrintConsole("STATUS " & Hex(ReadFlashStatus()))
        Else
            ' The received bytes are still printed so a wrong answer can be read; SpiSize and the
            ' buttons are left untouched.
            PrintConsole("ESPI ENABLE. " & "ID=" & Hex(recivedData(0)) & Hex(recivedData(1)) & Hex(recivedData(2)) & " device code: " & Hex(recivedData(3)))
            PrintConsole("ESPI enable bad code")
        End If

    End Sub
    ''' <summary>
    ''' Sends command &amp;H9F through the flash registers (&amp;H16 command, &amp;H1E start with three
    ''' bytes in) and prints the three ID bytes, which shift into &amp;H1C, &amp;H1B, &amp;H1A in that order.
    ''' </summary>
    Private Sub ReadJedecId()
        ' The reply is read into 45 bytes, and the three answer bytes land at indices 41 to 43;
        ' printing 43, 42, 41 lists them in the order they shifted in.
        Dim recivedData As Byte() = New Byte(44) {}
        ' The 54-byte payload is nine six-byte records in three groups, addressing &H16, &H1E and
        ' &H1A in turn.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, New Byte() {&H0, &HB, &H16, &H0, &HFF, &H0, &H0, &HD, &H9F, &H0, &H0, &H0, &H2, &H9, &H3, &H0, &H0, &H0, _
                                                                   &H0, &HB, &H1E, &H0, &HFF, &H0, &H0, &HD, &H83, &H0, &H0, &H0, &H2, &H9, &H3, &H0, &H0, &H0, _
                                                                   &H0, &HB, &H1A, &H0, &HFF, &H0, &H2, &H9, &H9, &H0, &H0, &H0, &H1, &HC, &H9, &H0, &H0, &H0}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, recivedData, 0, 0)
        PrintConsole("JEDEC ID " & Hex(recivedData(43)) & " " & Hex(recivedData(42)) & " " & Hex(recivedData(41)))
    End Sub

    ''' <summary>
    ''' The flash status register: command &amp;H05 with one byte in (&amp;H81), read back from &amp;H1A.
    ''' </summary>
    Private Function ReadFlashStatus() As Byte
        Dim recivedData As Byte() = New Byte(44) {}
        ' This payload matches ReadJedecId's except for three things: the command byte (&H05 for
        ' &H9F), the count byte (&H81 for &H83), and the parameter in the last two records (&H1
        ' for &H9).
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, New Byte() {&H0, &HB, &H16, &H0, &HFF, &H0, &H0, &HD, &H5, &H0, &H0, &H0, &H2, &H9, &H3, &H0, &H0, &H0, _
                                                                   &H0, &HB, &H1E, &H0, &HFF, &H0, &H0, &HD, &H81, &H0, &H0, &H0, &H2, &H9, &H3, &H0, &H0, &H0, _
                                                                   &H0, &HB, &H1A, &H0, &HFF, &H0, &H2, &H9, &H1, &H0, &H0, &H0, &H1, &HC, &H1, &H0, &H0, &H0}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, recivedData, 0, 0)
        ' Index 41 is the same reply slot that ReadJedecId prints last, the byte read from &H1A.
        Return recivedData(41)
    End Function

    ''' <summary>
    ''' ShowDialog blocks until the nuvoton form closes, with this form as its owner.
    ''' </summary>
    Private Sub ShowNuvotonDialog(sender As System.Object, e As System.EventArgs) Handles ActivationNuvotonToolStripMenuItem.Click
        nuvoton.ShowDialog(Me)
    End Sub

End Class
