' Button handlers on the nuvoton form that talk to a device through the shared
' Core.AppGlobals.SpiTransfer object. Each exchange sends a command frame with USB_Setup_Write on
' request &HB1. Where a reply is wanted, the handler then reads it with USB_Setup_Read on &HB2, so
' the write must come before its read. The block-read handlers format five reply bytes into a
' label. The two table writers each send a 270-byte frame and then a 126-byte frame filled with
' repeated six-byte records.
Imports Newtonsoft.Json
Imports LibUsbDotNet.Main
Imports LibUsbDotNet

Partial Public Class nuvoton
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sends a fixed five-byte command and reads nothing back.
    ''' </summary>
    Private Sub OnWriteConfigClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button32.Click
        Dim datarecv(9) As Byte
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, {&HD, &H0, &H4, &H0, &H0}, 0, 0)
    End Sub


    ''' <summary>
    ''' Like the handler above, this sends only a fixed command, with a first byte of &amp;H9 and no
    ''' reply read.
    ''' </summary>
    Private Sub OnWriteCommand9Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button33.Click
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, {&H9, &H3, &H0, &H0, &H0}, 0, 0)
    End Sub


    ''' <summary>
    ''' Writes the command, then reads a 10-byte reply into indices 0 to 9, of which only bytes 5 to
    ''' 9 are shown. Hex drops leading zeros, so reply bytes 0A, 05, FF, 00, 12 display as
    ''' A:5:FF:0:12.
    ''' </summary>
    Private Sub OnReadBlockOneClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button34.Click

        Dim datarecv(9) As Byte
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, {&H3, &H11, &H0, &H0, &H0}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, datarecv, 0, 0)
        Label12.Text = Hex(datarecv(5)) + ":" + Hex(datarecv(6)) + ":" + Hex(datarecv(7)) + ":" + Hex(datarecv(8)) + ":" + Hex(datarecv(9))

    End Sub

    Private Sub OnReadBlockTwoClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button35.Click

        Dim datarecv(9) As Byte
        ' Unlike block one, this passes 2 as the third argument to USB_Setup_Write; block four
        ' passes 1.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, {&H9, &H49, &H6, &H0, &H0}, 2, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, datarecv, 0, 0)
        Label13.Text = Hex(datarecv(5)) + ":" + Hex(datarecv(6)) + ":" + Hex(datarecv(7)) + ":" + Hex(datarecv(8)) + ":" + Hex(datarecv(9))
    End Sub

    Private Sub OnReadBlockThreeClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click

        Dim datarecv(9) As Byte
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, {&HB, &H0, &H0, &H0, &H0}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, datarecv, 0, 0)
        Label18.Text = Hex(datarecv(5)) + ":" + Hex(datarecv(6)) + ":" + Hex(datarecv(7)) + ":" + Hex(datarecv(8)) + ":" + Hex(datarecv(9))

    End Sub

    Private Sub OnReadBlockFourClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button36.Click

        Dim datarecv(9) As Byte
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, {&HC, &H49, &H6, &H0, &H0}, 1, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, datarecv, 0, 0)
        Label14.Text = Hex(datarecv(5)) + ":" + Hex(datarecv(6)) + ":" + Hex(datarecv(7)) + ":" + Hex(datarecv(8)) + ":" + Hex(datarecv(9))
    End Sub

    Private Sub WriteBootTable() Handles Button29.Click
        Dim datarecv(104), data2(269), data3(125) As Byte
        ' Twelve fixed header bytes; the repeated records start at index 12.
        data2(0) = 0 : data2(1) = 11 : data2(2) = 0 : data2(3) = 8 : data2(4) = &H1 : data2(5) = &H0 : data2(6) = &H2 : data2(7) = &H9 : data2(8) = &HE9 : data2(9) = &H7 : data2(10) = &H0 : data2(11) = &H0


        ' b runs 12, 18, ..., 264, which is 43 six-byte records. The last record fills indices 264
        ' to 269, exactly the end of the 270-byte array, so a changed header length must keep the
        ' remaining space a multiple of 6.
        For b = 12 To 264 Step 6
            data2(b) = &H1
            data2(b + 1) = &HC
            data2(b + 2) = &HE9
            data2(b + 3) = &H7
            data2(b + 4) = &H0
            data2(b + 5) = &H0
        Next

        ' Twenty-one records at 0 to 120 fill the 126-byte second frame exactly, for 64 records
        ' across both frames.
        For b = 0 To 120 Step 6
            data3(b) = &H1
            data3(b + 1) = &HC
            data3(b + 2) = &HE9
            data3(b + 3) = &H7
            data3(b + 4) = &H0
            data3(b + 5) = &H0
        Next

        ' The frames go out in this order, and the reply is read only after both writes.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, data2, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, data3, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, datarecv, 0, 0)
    End Sub

    ''' <summary>
    ''' Same two-frame layout as WriteBootTable, but with an 18-byte
    ''' fixed lead, and no reply is read.
    ''' </summary>
    Private Sub WriteTestPattern() Handles Button28.Click
        Dim data(269), data2(125) As Byte
        data(0) = 0 : data(1) = 11 : data(2) = 0 : data(3) = 8 : data(4) = &H1 : data(5) = &H0 : data(6) = &H0 : data(7) = &HD : data(8) = &H55 : data(9) = &H55 : data(10) = &H55 : data(11) = &H55 : data(12) = &H2 : data(13) = &H9 : data(14) = &HEB : data(15) = &H7 : data(16) = &H0 : data(17) = &H0
        ' Starting after the 18-byte lead, 42 records reach index 269; data2 below gets 21
        ' records, as in WriteBootTable.
        For b = 18 To 264 Step 6
            data(b) = &H2
            data(b + 1) = &HD
            data(b + 2) = &H55
            data(b + 3) = &H55
            data(b + 4) = &H55
            data(b + 5) = &H55
        Next

        For b = 0 To 120 Step 6
            data2(b) = &H2
            data2(b + 1) = &HD
            data2(b + 2) = &H55
            data2(b + 3) = &H55
            data2(b + 4) = &H55
            data2(b + 5) = &H55
        Next


        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, data, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, data2, 0, 0)
    End Sub
End Class
