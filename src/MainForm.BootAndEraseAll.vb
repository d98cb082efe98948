' Reads and erases a region of a USB-attached device through Core.AppGlobals.SpiTransfer, and
' sends it fixed configuration and closing tables. Most exchanges follow one pattern: a
' USB_Setup_Write with request 177 carries 18-byte records, then a USB_Setup_Read with request 178
' fetches the reply. Read_BOOT steps an address through those records, collects the replies into
' dataopen and shows them in the hex viewer. EraseAll repeats a command table while polling a
' status byte, and reports progress on the status strip. Application.DoEvents is called inside
' every long loop so the form keeps repainting while the device is busy.
Imports System.IO.Ports
Imports System.Security.Cryptography
Imports Microsoft.Win32

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds a 1380-byte image with 23 write/read round trips. Each round trip advances 15 record
    ''' addresses and keeps 4 reply bytes per record, so 23 × 15 × 4 = 1380. The result replaces
    ''' dataopen and refreshes the viewer.
    ''' </summary>
    Public Sub Read_BOOT()
        ' start is the low byte and start_1 the high byte of one address that advances by 4 for
        ' each record.
        Dim start As Byte = 0
        Dim start_1 As Byte = 0
        Dim ep_out_byte_array() As Byte
        Dim reggg As Byte = 1
        Dim i, j As Int16

        ' Index 1379 gives exactly 1380 bytes, the 23 × 60 bytes the loops below fill.
        Dim big_array(1379) As Byte




        Dim ep_in_byte_array() As Byte

        Dim reg As Byte = 0
        Dim k As Int16 = 0
        i = 0
        j = 0

        ' 225 bytes, enough for the last copy below, which reads offsets 221 to 224.
        ReDim ep_in_byte_array(224) 'parate 224 zbytocne

        ' 15 records of 18 bytes, 270 in all; bytes 2 and 3 of every record are overwritten with
        ' the running address before each send.
        ep_out_byte_array = New Byte() {&H0, &HB, &H0, &H0, &H1, &H0, &H2, &H9, &H9, &H0, &H0, &H0, &H1, &HC, &H9, &H0, &H0, &H0, _
                                        &H0, &HB, &H4, &H0, &H1, &H0, &H2, &H9, &H9, &H0, &H0, &H0, &H1, &HC, &H9, &H0, &H0, &H0, _
                                        &H0, &HB, &H8, &H0, &H1, &H0, &H2, &H9, &H9, &H0, &H0, &H0, &H1, &HC, &H9, &H0, &H0, &H0, _
                                        &H0, &HB, &HC, &H0, &H1, &H0, &H2, &H9, &H9, &H0, &H0, &H0, &H1, &HC, &H9, &H0, &H0, &H0, _
                                        &H0, &HB, &H10, &H0, &H1, &H0, &H2, &H9, &H9, &H0, &H0, &H0, &H1, &HC, &H9, &H0, &H0, &H0, _
                                        &H0, &HB, &H14, &H0, &H1, &H0, &H2, &H9, &H9, &H0, &H0, &H0, &H1, &HC, &H9, &H0, &H0, &H0, _
                                        &H0, &HB, &H18, &H0, &H1, &H0, &H2, &H9, &H9, &H0, &H0, &H0, &H1, &HC, &H9, &H0, &H0, &H0, _
                                        &H0, &HB, &H1C, &H0, &H1, &H0, &H2, &H9, &H9, &H0, &H0, &H0, &H1, &HC, &H9, &H0, &H0, &H0, _
                                        &H0, &HB, &H20, &H0, &H1, &H0, &H2, &H9, &H9, &H0, &H0, &H0, &H1, &HC, &H9, &H0, &H0, &H0, _
                                        &H0, &HB, &H24, &H0, &H1, &H0, &H2, &H9, &H9, &H0, &H0, &H0, &H1, &HC, &H9, &H0, &H0, &H0, _
                                        &H0, &HB, &H28, &H0, &H1, &H0, &H2, &H9, &H9, &H0, &H0, &H0, &H1, &HC, &H9, &H0, &H0, &H0, _
                                        &H0, &HB, &H2C, &H0, &H1, &H0, &H2, &H9, &H9, &H0, &H0, &H0, &H1, &HC, &H9, &H0, &H0, &H0, _
                                        &H0, &HB, &H30, &H0, &H1, &H0, &H2, &H9, &H9, &H0, &H0, &H0, &H1, &HC, &H9, &H0, &H0, &H0, _
                                        &H0, &HB, &H34, &H0, &H1, &H0, &H2, &H9, &H9, &H0, &H0, &H0, &H1, &HC, &H9, &H0, &H0, &H0, _
                                        &H0, &HB, &H38, &H0, &H1, &H0, &H2, &H9, &H9, &H0, &H0, &H0, &H1, &HC, &H9, &H0, &H0, &H0}

        For j = 0 To 22
            ' i takes 2, 20, …, 254, which is offset 2 of each of the 15 records.
            For i = 2 To 269 Step 18
                ep_out_byte_array(i) = start
                ep_out_byte_array(i + 1) = start_1
                ' When the low byte reaches 252 it wraps to 0 and the high byte goes up by one,
                ' e.g. 252/0 is followed by 0/1, so the pair counts 0, 4, 8, … as a 16-bit value.
                If (start = 252) Then
                    start_1 = start_1 + 1
                    start = 0
                Else
                    start = start + 4
                End If
                Application.DoEvents()
            Next

            Core.AppGlobals.SpiTransfer.USB_Setup_Write(177, ep_out_byte_array, 0, 0) 'nastavim adresu
            Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, ep_in_byte_array, 0, 0) 'citam globalne data

            ' reg takes 11, 26, …, 221: 15 reply slots of 15 bytes each, from which bytes 11 to 14
            ' of each slot are appended, giving 60 bytes per pass.
            For reg = 11 To 224 Step 15
                big_array(k) = ep_in_byte_array(reg)
                big_array(k + 1) = ep_in_byte_array(reg + 1)
                big_array(k + 2) = ep_in_byte_array(reg + 2)
                big_array(k + 3) = ep_in_byte_array(reg + 3)
                k += 4
                Application.DoEvents()
            Next
        Next

        ' Runs after the loop, when the counter has advanced 345 times to 1380, so start is 100
        ' and start_1 is 5; a single record with that address is written and its reply is read.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(177, New Byte() {&H0, &HB, start, start_1, &H1, &H0, &H2, &H9, &H9, &H0, &H0, &H0, &H1, &HC, &H9, &H0, &H0, &H0}, 0, 0) 'nastavim adresu
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, ep_in_byte_array, 0, 0) 'citam globalne data

        dataopen = big_array
        hex_viwer(dataopen, 0, 255)
        ' 1380 / 16 = 86.25, minus 7 gives 79.25, which becomes 79 when stored in Maximum.
        VScrollBar1.Maximum = dataopen.Length / 16 - 7
    End Sub
    ' zapise zakladne veci
    Private Sub OnWriteBootClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button74.Click

        Write_BOOT()


    End Sub

    Private Sub OnReadBootClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button75.Click

        Read_BOOT()

    End Sub


    Private Sub SendDeviceConfig()
        ' Sends one 16-byte block under request 149, then a separate command through
        ' USB_Setup_Write_CMD; nothing is read back.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(149, {&H0, &H0, &H0, &H0, &H20, &H68, &H0, &H0, &H0, &H0, &H1, &HE0, &H0, &HE, &H0, &H0}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write_CMD(&HB0, &HD, 0)


    End Sub

    Private Sub OnSendConfigClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button76.Click

        SendDeviceConfig()

    End Sub


    ' mazanie dat v miesto erase all
    Private Sub EraseAll()

        ' MB_page_byte and MB_page are patched into write_data1 between passes, so each pass
        ' addresses a different step.
        Dim MB_page As Byte = 0
        Dim MB_page_byte As Byte = 0
        Const LOOP_CNT = 50
        Const LOOP_CNT_MAIN = 31
        Dim ep_output(), ep_output_erase(), ep_input() As Byte
        Dim percent_done As Byte = 0
        Dim i, j, k As Int16
        Dim write_cycles As Byte
        Dim big_array(2000) As Byte

        k = 0
        write_cycles = 0
        i = 0
        j = 0

        ReDim ep_input(224) 'parate 224 zbytocne
        ReDim ep_output(59)

        ' Resent unchanged on every poll of the inner loop.
        Dim write_data0() As Byte = {&H0, &HB, &H16, &H0, &HFF, &H0, &H0, &HD, &H5, &H1, &H0, _
       &H1, &H2, &H9, &H3, &H0, &H0, &H0, &H0, _
       &HB, &H1E, &H0, &HFF, &H0, &H0, &HD, &H81, &H1, &H0, _
       &H1, &H2, &H9, &H3, &H0, &H0, &H0, &H0, _
       &HB, &H1E, &H0, &HFF, &H0, &H2, &H9, &H1, _
       &H0, &H0, &H0, &H1, &HC, &H1, &H0, &H0, &H0, &H0, _
       &HB, &H1A, &H0, &HFF, &H0, &H2, &H9, &H1, _
       &H0, &H0, &H0, &H1, &HC, &H1, &H0, &H0, &H0}

        ' Only bytes 98 and 116 change at run time: byte 98 gets MB_page_byte and byte 116 gets
        ' MB_page.
        Dim write_data1() As Byte = {&H0, &HB, &H16, &H0, &HFF, &H0, &H0, &HD, &H6, &H0, &H0, _
       &H0, &H2, &H9, &H3, &H0, &H0, &H0, &H0, _
       &HB, &H1E, &H0, &HFF, &H0, &H0, &HD, &HA0, &H0, &H0, _
       &H0, &H2, &H9, &H3, &H0, &H0, &H0, &H0, _
       &HB, &H1E, &H0, &HFF, &H0, &H2, &H9, &H1, _
       &H0, &H0, &H0, &H1, &HC, &H1, &H0, &H0, &H0, &H0, _
       &HB, &H16, &H0, &HFF, &H0, &H0, &HD, &H20, _
       &H0, &H0, &H0, &H2, &H9, &H3, &H0, &H0, &H0, &H0, _
       &HB, &H17, &H0, &HFF, &H0, &H0, &HD, &H0, _
       &H1, &H0, &H1, &H2, &H9, &H3, &H0, &H0, &H0, &H0, _
       &HB, &H18, &H0, &HFF, &H0, &H0, &HD, &H0, _
       &H1, &H0, &H1, &H2, &H9, &H3, &H0, &H0, &H0, &H0, _
       &HB, &H19, &H0, &HFF, &H0, &H0, &HD, &H0, _
       &H1, &H0, &H1, &H2, &H9, &H3, &H0, &H0, &H0, &H0, _
       &HB, &H1E, &H0, &HFF, &H0, &H0, &HD, &HA8, _
       &H0, &H0, &H0, &H2, &H9, &H3, &H0, &H0, &H0, &H0, _
       &HB, &H1E, &H0, &HFF, &H0, &H2, &H9, &H1, _
       &H0, &H0, &H0, &H1, &HC, &H1, &H0, &H0, &H0}

        '------------Erease ALL

        ToolStripProgressBar1.Maximum = LOOP_CNT_MAIN
        ToolStripProgressBar1.ForeColor = Color.Green
        PrintConsole("Erase all---" & Now)
        ' Runs 32 passes (0 to 31), while the progress bar maximum is 31.
        For jj2 = 0 To LOOP_CNT_MAIN

            Core.AppGlobals.SpiTransfer.USB_Setup_Write(177, write_data1, 0, 0) 'nastavim adresu globalne casti pre loop
            ' The first pass sends the table as written; later passes step byte 98 by &H10. After
            ' the pass that sent &HF0 it resets to 0 and byte 116 goes up, e.g. pass 15 sends &HF0
            ' with 0 and pass 16 sends 0 with 1.
            If (MB_page_byte = &HF0) Then
                MB_page_byte = &H0
                write_data1(98) = MB_page_byte
                MB_page = MB_page + 1
                write_data1(116) = MB_page

            Else
                MB_page_byte = MB_page_byte + &H10
                write_data1(98) = MB_page_byte
            End If

            ' Polls until byte 56 of the reply equals &H94; setting jj to LOOP_CNT makes Next end
            ' the loop.
            For jj = 0 To LOOP_CNT

                Core.AppGlobals.SpiTransfer.USB_Setup_Write(177, write_data0, 0, 0) 'nastavim adresu globalne casti pre loop

                Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, ep_output, 0, 0) 'citam globalne data
                Application.DoEvents()

                If (ep_output(56) = &H94) Then
                    ' ak dobry tak nate pozreme
                    jj = LOOP_CNT

                End If
                ' If the read with jj = 49 still lacks &H94, the whole erase stops here with a
                ' console message and the remaining passes are skipped.
                If (jj = 49) Then
                    ' ak sme uz moc dlho to cekali tak....
                    PrintConsole("infinite loop of wait3 :")
                    Exit Sub

                End If

            Next
            ToolStripProgressBar1.Value = jj2
            ' e.g. jj2 = 15 gives 15 / 31 × 100 ≈ 48.4, stored as 48; the last pass gives 100.
            percent_done = CType((jj2 / LOOP_CNT_MAIN) * 100, Byte)
            ToolStripStatusLabel1.Text = CStr(percent_done) & " %"
            Application.DoEvents()

        Next
        PrintConsole("-----End Erase all---" & Now)
        PrintConsole("Reading data from USB---")

    End Sub


    ''' <summary>
    ''' Sends two fixed tables back to back under request 177: 15 records of 18 bytes, then 4
    ''' records of 18 bytes.
    ''' </summary>
    Private Sub WriteBootEnd()

        Dim write_boot_start_1(224) As Byte
        Dim ep_in_byte_array(59) As Byte
        Dim write_boot_end() As Byte
        Dim write_boot_end_1() As Byte

        write_boot_end = {&H0, &HB, &H7E, &H2, &H0, &H0, &H2, &H9, &H5, &H0, &H0, &H0, &H1, &HC, &H5, &H0, &H0, &H0, _
        &H0, &HB, &H7E, &H2, &H0, &H0, &H2, &H9, &H5, &H0, &H0, &H0, &H1, &HC, &H5, &H0, &H0, &H0, _
        &H0, &HB, &HFE, &HF, &H0, &H0, &H2, &H9, &H5, &H0, &H0, &H0, &H1, &HC, &H5, &H0, &H0, &H0, _
        &H0, &HB, &HFE, &H1F, &H0, &H0, &H2, &H9, &H5, &H0, &H0, &H0, &H1, &HC, &H5, &H0, &H0, &H0, _
        &H0, &HB, &HFE, &H1F, &H0, &H0, &H2, &H9, &H5, &H0, &H0, &H0, &H1, &HC, &H5, &H0, &H0, &H0, _
        &H0, &HB, &HFE, &H1F, &H0, &H0, &H2, &H9, &H5, &H0, &H0, &H0, &H1, &HC, &H5, &H0, &H0, &H0, _
        &H0, &HB, &HFE, &H1F, &H0, &H0, &H2, &H9, &H5, &H0, &H0, &H0, &H1, &HC, &H5, &H0, &H0, &H0, _
        &H0, &HB, &HFE, &H1F, &H0, &H0, &H2, &H9, &H5, &H0, &H0, &H0, &H1, &HC, &H5, &H0, &H0, &H0, _
        &H0, &HB, &HFE, &H1F, &H0, &H0, &H2, &H9, &H5, &H0, &H0, &H0, &H1, &HC, &H5, &H0, &H0, &H0, _
        &H0, &HB, &HFE, &H1F, &H0, &H0, &H2, &H9, &H5, &H0, &H0, &H0, &H1, &HC, &H5, &H0, &H0, &H0, _
        &H0, &HB, &HFE, &H17, &H0, &H0, &H2, &H9, &H5, &H0, &H0, &H0, &H1, &HC, &H5, &H0, &H0, &H0, _
        &H0, &HB, &H31, &HF0, &HFF, &H0, &H0, &HD, &H13, &HB, &H1, &H0, &H2, &H9, &H3, &H0, &H0, &H0, _
        &H0, &HB, &H31, &HF0, &HFF, &H0, &H0, &HD, &H4, &HB, &H1, &H0, &H2, &H9, &H3, &H0, &H0, &H0, _
        &H0, &HB, &H31, &HF0, &HFF, &H0, &H0, &HD, &H15, &HB, &H1, &H0, &H2, &H9, &H3, &H0, &H0, &H0, _
        &H0, &HB, &H31, &HF0, &HFF, &H0, &H0, &HD, &H0, &HB, &H1, &H0, &H2, &H9, &H3, &H0, &H0, &H0}

        write_boot_end_1 = {&H0, &HB, &HFE, &H1F, &H0, &H0, &H2, &H9, &H5, &H0, &H0, &H0, &H1, &HC, &H5, &H0, &H0, &H0, _
            &H0, &HB, &H0, &HF0, &HFF, &H0, &H2, &H9, &H1, &H0, &H0, &H0, &H1, &HC, &H1, &H0, &H0, &H0, _
            &H0, &HB, &H0, &HF0, &HFF, &H0, &H0, &HD, &H40, &H1, &H0, &H1, &H2, &H9, &H3, &H0, &H0, &H0, _
            &H0, &HB, &H3, &HF0, &HFF, &H0, &H0, &HD, &H40, &H1, &H0, &H1, &H2, &H9, &H3, &H0, &H0, &H0}

        ' The two writes follow each other with no read in between.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(177, write_boot_end, 0, 0) 'nastavim adresu globalne casti pre loop
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(177, write_boot_end_1, 0, 0)

End Sub

End Class
