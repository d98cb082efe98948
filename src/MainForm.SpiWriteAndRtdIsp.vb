' Drives an SPI flash and a 2120 board's ISP registers through the USB setup requests of
' AppGlobals.SpiTransfer, and reports through the console, progress bar and status label.
' WriteSpi, EraseSpi and VerifySpi each open with command &H86 value 1, a 250 ms wait and a speed
' byte sent with &H8F, and each closes with &H86 value 0. The ISP handlers send byte pairs to
' request &H89 at &H4A00 and read single bytes back, and SetISP polls for &H7F before it enables
' the board buttons. Several handlers replace the shared dataopen buffer, which EncryptDataOnClick
' fills and SaveRtdData writes out.
Imports System.IO.Ports
Imports System.Security.Cryptography
Imports System.Security.AccessControl
Imports Core
Imports Timing
Imports Messages

Partial Public Class MainForm
    Inherits Form


    ''' <summary>
    ''' Set to True by SetISP once the board answers &amp;H7F. Nothing in this file sets it back to
    ''' False.
    ''' </summary>
    Public Isp2120Mode As Boolean
    ''' <summary>
    ''' Holds the plain file bytes that EncryptDataOnClick loaded, before encryption.
    ''' </summary>
    Public FwBin() As Byte


    ''' <summary>
    ''' Streams datawrite to flash in 16384-byte chunks, which are each announced with &amp;HF1 and
    ''' then sent with SpiTransfer.WriteSpi. lenspisize is expected to be a whole multiple of 16384.
    ''' For 1048576 bytes, chunks 0 to 63 are written.
    ''' </summary>
    Sub WriteSpi(ByRef datawrite() As Byte, ByVal speed_spi As Byte, ByVal lenspisize As Integer)

        Dim datasend(3) As Byte
        Dim datachunk(16383) As Byte

        Dim batasrv As Integer = 0
        Dim offset As Long
        Dim indexi As Long
        Dim indexii As Integer
        Dim percent As Byte = 0
        indexi = 0
        indexii = 0
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(&H86, 1, 0)
        HexFileTools.Delay(250)
        ' This &HFB block differs from the one sent at chunk 512 only in its ninth byte, 0 here
        ' and 1 there. It is sent again after the loop, so the device is left in the 0 state.
        AppGlobals.SpiTransfer.USB_Setup_Write(&HFB, {&H6, &H2, &H5, &H0, &H1, &H8, &HF4, &H2, &H0, &H0, &H0, &H0}, 0, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(&H8F, speed_spi, 0)
        ToolStripProgressBar1.Maximum = lenspisize / 16384 - 1
        Dim [date] As String = "write flash started :" & Now
        PrintConsole([date])
        For indexi = 0 To lenspisize / 16384 - 1
            ' Lets the form repaint and update the progress controls while the transfer blocks the
            ' UI thread.
            Application.DoEvents()
            offset = 16384 * indexi
            Application.DoEvents()
            Array.Copy(datawrite, offset, datachunk, 0, 16384)

            ' This is true at chunk 512, which is byte offset 8388608. From there on, the &HFB
            ' block with ninth byte 1 is in force and the index restarts from zero.
            If indexi * 64 = 32768 Then
                batasrv = 32768

                AppGlobals.SpiTransfer.USB_Setup_Write(&HFB, {&H6, &H2, &H5, &H0, &H1, &H8, &HF4, &H2, &H1, &H0, &H0, &H0}, 0, 0)

            End If

            ' indexii counts 256-byte units, because each 16384-byte chunk spans 64 of them. Chunk
            ' 3 gives 192, chunk 512 gives 32768 - 32768 = 0, and chunk 513 gives 64.
            indexii = indexi * 64 - batasrv

            AppGlobals.SpiTransfer.USB_Setup_Write_CMD(&HF1, CUShort(indexii), 16384)

            AppGlobals.SpiTransfer.WriteSpi(datachunk)

            ToolStripProgressBar1.Value = indexi
            ' The divisor is the last chunk index, taken as 1 when only one chunk is written.
            percent = (indexi / Math.Max(lenspisize / 16384 - 1, 1)) * 100
            ToolStripStatusLabel1.Text = percent & " %"
        Next
        [date] = "write flash end :" & Now
        PrintConsole([date])
        PrintConsole("write spi complate")

        AppGlobals.SpiTransfer.USB_Setup_Write(&HFB, {&H6, &H2, &H5, &H0, &H1, &H8, &HF4, &H2, &H0, &H0, &H0, &H0}, 0, 0)

        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(&H86, 0, 0)

    End Sub

    ''' <summary>
    ''' Sends byte 5 inside an &amp;H81 1/2 bracket and reads back one byte through &amp;H83. This
    ''' is the same status poll that EraseSpi repeats.
    ''' </summary>
    Private Sub ReadSpiStatus(sender As Object, e As EventArgs)
        Dim datereceive(0) As Byte

        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(&H81, &H1, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write(&H82, {&H5}, 0, 0)
        AppGlobals.SpiTransfer.USB_Setup_Read(&H83, datereceive, 0, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(&H81, &H2, 0)

        PrintConsole(Hex(datereceive(0)))

    End Sub
    ''' <summary>
    ''' Sends the write-enable byte 6 and then the erase opcode cmders, each in its own &amp;H81 1/2
    ''' bracket. It then polls the status byte until it reads 0, or until 40000 polls have passed.
    ''' </summary>
    Sub EraseSpi(ByVal cmders As Byte, ByVal speed_spi As Byte)
        Dim datareceive(0) As Byte
        Dim i As Integer
        Dim flaging As Boolean = False
        Dim percent As Byte = 0
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(&H86, &H1, 0)
        HexFileTools.Delay(250)
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(&H8F, speed_spi, 0)
        ToolStripProgressBar1.Maximum = 40000
        ToolStripProgressBar1.ForeColor = Color.Green
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(&H81, &H1, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write(&H82, {6}, 0, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(&H81, &H2, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(&H81, &H1, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write(&H82, {cmders}, 0, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(&H81, &H2, 0)
        Dim datacatch(0) As Byte

        PrintConsole("erase start :" & Now)
        ' Each pass sends opcode 5 and reads one status byte. A reading of 0 sets flaging, so the
        ' loop ends after the counter and progress have been updated for that pass.
        Do Until flaging
            Application.DoEvents()

            AppGlobals.SpiTransfer.USB_Setup_Write_CMD(&H81, &H1, 0)
            AppGlobals.SpiTransfer.USB_Setup_Write(&H82, {5}, 0, 0)
            AppGlobals.SpiTransfer.USB_Setup_Read(&H83, datareceive, 0, 0)
            AppGlobals.SpiTransfer.USB_Setup_Write_CMD(&H81, &H2, 0)
            If datareceive(0) = 0 Then
                flaging = True
            End If
            ' i reaches 40000 only after 40000 unsuccessful polls. The jump skips the completion
            ' messages but still reaches the closing &H86 0.
            If i = 40000 Then
                flaging = True
                PrintConsole("erase not done!!")
                GoTo selesaierase
            End If

            i = i + 1

            ToolStripProgressBar1.Value = i
            ' percent is a Byte, and i / 40000 * 100 stays within 0 to 100. For example, i = 10000
            ' gives 25.
            percent = (i / 40000) * 100
            ToolStripStatusLabel1.Text = percent & " %"

        Loop

        ' This is reached only when the status read 0 before the limit. The bar and the label are
        ' forced to full, because the loop stopped short of 40000.
        If i <> 40000 Then

            ToolStripProgressBar1.Value = 40000
            ToolStripStatusLabel1.Text = 100 & " %"
            PrintConsole("erase end :" & Now)
            PrintConsole("erase complate")
        End If
selesaierase:
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(&H86, 0, 0)
    End Sub

    ''' <summary>
    ''' Reads the whole flash as one continuous read that starts at address 0. It compares each
    ''' 16384-byte block with the matching block of dataverify and stops at the first byte that
    ''' differs. The result is 0 on every path, and the outcome is shown only on the console.
    ''' </summary>
    Function VerifySpi(ByVal dataverify() As Byte, ByVal speed_spi As Byte)
        Dim date1 As String = 0
        Dim i As Integer = 0
        Dim lennow As Integer
        Dim j As Integer = 0
        Dim flaging As Boolean = True
        Dim percent As Byte = 0
        Dim date2 As String = ""
        Dim verify As String = ""
        Dim progreadata As Integer = 0
        Dim progdata As Integer = 0
        Dim progresize As Integer = 0
        Dim data(16383) As Byte
        Dim datainput(0) As Byte
        If dataopen Is Nothing Then

            PrintConsole("data dat is null :")
            GoTo selesaidong
        End If

        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(&H86, &H1, 0)
        HexFileTools.Delay(250)

        lennow = dataverify.Length

        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(&H8F, speed_spi, 0)

        ToolStripProgressBar1.Maximum = lennow / 16384 - 1
        ToolStripProgressBar1.ForeColor = Color.Green

        Dim progrearea(16383) As Byte

        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(&H81, &H1, 0)
        ' Opcode 3 with a three-byte address of zero is sent once, inside an open &H81 bracket.
        ' Each later &HF0 request then reads on from where the previous block ended.
        AppGlobals.SpiTransfer.USB_Setup_Write(&H82, {&H3, 0, 0, 0}, 0, 0)

        date1 = "verify flash start :" & Now
        PrintConsole(date1)
        For i = 0 To lennow / 16384 - 1

            Application.DoEvents()

            AppGlobals.SpiTransfer.USB_Setup_Write_CMD(&HF0, &H4000, 0)
            progrearea = AppGlobals.SpiTransfer.ReadSpi(16384)
            progresize = 16384 * i
            Array.Copy(dataverify, progresize, data, 0, 16384)

            ' &H3FFF is 16383, so each of the 16384 bytes in the block is compared.
            For j = 0 To &H3FFF

                If data(j) <> progrearea(j) Then
                    PrintConsole("verify data FAIL")
                    ' Jumps past the success messages to the shared exit, which still closes the
                    ' &H81 bracket and the &H86 session.
                    GoTo selesaidong
                End If

            Next
            ToolStripProgressBar1.Value = i
            percent = (i / Math.Max(lennow / 16384 - 1, 1)) * 100
            ToolStripStatusLabel1.Text = percent & " %"

        Next
        date1 = "verify flash end :" & Now
        PrintConsole(date1)
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(&H81, &H2, 0)
        PrintConsole("verify data done...")
selesaidong:

        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(&H81, &H2, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(&H86, &H0, 0)
        Return 0

    End Function

    ''' <summary>
    ''' Chooses the 2130 board, which only relabels Button13.
    ''' </summary>
    Private Sub OnRadioButton2Checked(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked Then
            PrintConsole("2130 board")
            Button13.Text = LogMessages.break
        End If

    End Sub

    ''' <summary>
    ''' Chooses the 2120 board and relabels Button13. When USB is connected, it also sends speed
    ''' value 0 through &amp;H8F.
    ''' </summary>
    Private Sub OnRadioButton1Checked(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then
            PrintConsole("2120 board")
            Button13.Text = LogMessages.spi_prog
            If usbconnect Then
                AppGlobals.SpiTransfer.USB_Setup_Write_CMD(&H8F, &H0, 0)
            End If

        End If

    End Sub

    Private Sub EncryptDataOnClick(sender As Object, e As EventArgs)

        ' The file goes into FwBin, and the encryption below works on it.
        FwBin = HexFileTools.DownloadBytes("spi flash")
        If (HexFileTools.LastError <> Nothing) Then
            PrintConsole(HexFileTools.LastError)
        End If
        If FwBin Is Nothing Then Return


        Dim input As String
        input = InputBox("masukturunan", "", "")
        ' A cancelled prompt gives an empty string and encrypts nothing.
        If input = "" Then Return
        ' The typed text is the key, and the encrypted result replaces dataopen, so SaveRtdData
        ' writes the ciphertext next.
        Dim encryp2120 As New Simple3Des(input)
        dataopen = encryp2120.EncryptData(FwBin)

    End Sub

    ''' <summary>
    ''' The loop runs once with j = 0. It reads 256 bytes at &amp;H5000 into a fresh dataopen,
    ''' prints one byte from &amp;H8D and the first three data bytes, and shows the 256 bytes in the
    ''' hex viewer.
    ''' </summary>
    Private Sub ReadAndDisplayData(sender As Object, e As EventArgs)

        dataopen = New Byte(255) {}
        For j = 0 To 0
            Dim buffer(0) As Byte
            AppGlobals.SpiTransfer.USB_Setup_Read(&H89, dataopen, 20480, 0)
            Application.DoEvents()
            AppGlobals.SpiTransfer.USB_Setup_Read(&H8D, buffer, 0, 0)
            PrintConsole(buffer(0) & " " & Hex(j))
            PrintConsole(Hex(dataopen(0)) & " " & Hex(dataopen(1)) & " " & Hex(dataopen(2)))

            hex_viwer(dataopen, 0, 255)
        Next
        Return
    End Sub

    ''' <summary>
    ''' Enters ISP mode on the 2120 board. First, a nonzero byte from &amp;H8D stops it and asks for
    ''' the cable to be disconnected. Then it sends the 90 40, 91 FF, 90 C0, 90 40 sequence and
    ''' reads &amp;H4A91 up to 100 times.
    ''' </summary>
    Sub SetISP()
        Dim dataisp2120(0) As Byte
        Dim datadefault(0) As Byte
        AppGlobals.SpiTransfer.USB_Setup_Write(&H89, {&H90, &H40}, &H4A00, 0)
        AppGlobals.SpiTransfer.USB_Setup_Read(&H8D, datadefault, 0, 0)
        If datadefault(0) <> 0 Then
            PrintConsole("please disconect cable usb in board")
            Exit Sub
        End If
        AppGlobals.SpiTransfer.USB_Setup_Write(&H89, {&H90, &H40}, &H4A00, 0)

        AppGlobals.SpiTransfer.USB_Setup_Write(&H89, {&H91, &HFF}, &H4A00, 0)

        AppGlobals.SpiTransfer.USB_Setup_Write(&H89, {&H90, &HC0}, &H4A00, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write(&H89, {&H90, &H40}, &H4A00, 0)
        PrintConsole("set ISP..")
        For it = 1 To 100

            AppGlobals.SpiTransfer.USB_Setup_Read(&H89, dataisp2120, &H4A91, 256)

            If dataisp2120(0) = &H7F Then

                ' Setting it to 100 makes Next step it to 101, which ends the polling after this
                ' pass.
                it = 100

                PrintConsole("done isp mode 2120")

                Isp2120Mode = True

                Button8.Enabled = True
                Button9.Enabled = True
                Button10.Enabled = True
                Button11.Enabled = True
                Button12.Enabled = True
                Button13.Text = "spirom uartcfg"

            End If
        Next
        ' Tests only the last byte read, so a board that answered &H7F earlier still passes here.
        If dataisp2120(0) <> 127 Then
            PrintConsole("isp mode not done")

        End If
    End Sub

    ''' <summary>
    ''' Sends the same sequence as SetISP, with 90 40 twice, but without the cable check. It prints
    ''' every polled byte, stops at &amp;H7F, and changes no mode or buttons.
    ''' </summary>
    Private Sub ProbeIsp(sender As Object, e As EventArgs)
        dataopen = New Byte(0) {}
        Dim cmd(0) As Byte


        Dim it As Integer
        AppGlobals.SpiTransfer.USB_Setup_Write(&H89, {&H90, &H40}, &H4A00, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write(&H89, {&H90, &H40}, &H4A00, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write(&H89, {&H91, &HFF}, &H4A00, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write(&H89, {&H90, &HC0}, &H4A00, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write(&H89, {&H90, &H40}, &H4A00, 0)
        For it = 1 To 100

            AppGlobals.SpiTransfer.USB_Setup_Read(&H89, dataopen, &H4A91, 256)

            If dataopen(0) = &H7F Then

                it = 100
            End If
            PrintConsole(dataopen(0))
        Next

    End Sub

    ''' <summary>
    ''' Writes 90 00 three times and then reads one byte at &amp;H4A00 into a one-byte dataopen.
    ''' </summary>
    Private Sub ReadIspStatus(sender As Object, e As EventArgs)
        dataopen = New Byte(0) {}
        AppGlobals.SpiTransfer.USB_Setup_Write(&H89, {&H90, &H0}, &H4A00, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write(&H89, {&H90, &H0}, &H4A00, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write(&H89, {&H90, &H0}, &H4A00, 0)
        AppGlobals.SpiTransfer.USB_Setup_Read(&H89, dataopen, &H4A00, 0)
        PrintConsole(dataopen(0))
    End Sub

    ''' <summary>
    ''' Reads one byte at &amp;H4A90, with index 256, into a one-byte dataopen.
    ''' </summary>
    Private Sub ReadFlagByte(sender As Object, e As EventArgs)
        dataopen = New Byte(0) {}
        AppGlobals.SpiTransfer.USB_Setup_Read(&H89, dataopen, &H4A90, 256)
        PrintConsole(dataopen(0))
    End Sub

    ''' <summary>
    ''' Loads &amp;H18000 into dataopen and shows its first 256 bytes. The scroll range is the
    ''' number of 16-byte rows minus 7, so a 98304-byte result gives 6144 rows and a maximum of
    ''' 6137.
    ''' </summary>
    Private Sub LoadRtdData(sender As Object, e As EventArgs)
        Dim scrollwindow As Integer = 0
        dataopen = readrtd2120(&H18000)

        hex_viwer(dataopen, 0, 255)
        scrollwindow = dataopen.Length / 16

        VScrollBar1.Maximum = scrollwindow - 7

    End Sub

    ''' <summary>
    ''' Writes 90 C0, 90 40, 92 00, 93 00 and a single 94 to &amp;H4A00, then reads one byte there
    ''' into a one-byte dataopen.
    ''' </summary>
    Private Sub ReadCalibrationBytes(sender As Object, e As EventArgs)
        dataopen = New Byte(0) {}
        AppGlobals.SpiTransfer.USB_Setup_Write(&H89, {&H90, &HC0}, &H4A00, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write(&H89, {&H90, &H40}, &H4A00, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write(&H89, {&H92, &H0}, &H4A00, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write(&H89, {&H93, &H0}, &H4A00, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write(&H89, {&H94}, &H4A00, 0)
        AppGlobals.SpiTransfer.USB_Setup_Read(&H89, dataopen, &H4A00, 0)
        PrintConsole(dataopen(0))
    End Sub

    ''' <summary>
    ''' Writes whatever dataopen holds at this moment. The read and probe handlers replace it, and
    ''' EncryptDataOnClick replaces it with the encrypted file.
    ''' </summary>
    Private Sub SaveRtdData(sender As Object, e As EventArgs)
        WriteRTD2120(dataopen)
    End Sub
End Class
