' Adds click handlers to the form that query a device through the shared
' Core.AppGlobals.SpiTransfer object and show the replies in labels. Most handlers send a six-byte
' setup with request &HB1, then read request &HB2 into a fresh byte buffer and print five of its
' bytes as hex separated by dashes. Each read is issued right after its write in the same handler,
' so the write always comes before the read. One handler instead issues a fixed series of &HB4
' reads, and another writes four zero bytes with &HB5 before reading four bytes back.
Partial Public Class nuvoton
    Inherits Form

    Private Sub OnRegisterGroup1Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' The &HB2 read fills this ten-byte buffer, but only bytes 5 through 9 are shown, so the
        ' first five bytes are read and not displayed.
        Dim data(9) As Byte
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, {&H0, &H1, &H0, &H4, &H0, &H0}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, data, 0, 0)
        ' Hex drops leading zeros and adds no padding, so a reply of 0x0A, 0x00, 0xFF, 0x05, 0x10
        ' displays as A-0-FF-5-10, and the fields vary in width.
        Me.Label6.Text = Hex(data(5)) & "-" & Hex(data(6)) & "-" & Hex(data(7)) & "-" & Hex(data(8)) & "-" & Hex(data(9))

    End Sub


    Private Sub OnRegisterGroup0Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim data(9) As Byte
        ' This is the same setup as group 1 except that the second byte is 0 instead of 1, and the
        ' result goes to Label8.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, {&H0, &H0, &H0, &H4, &H0, &H0}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, data, 0, 0)
        Me.Label8.Text = Hex(data(5)) & "-" & Hex(data(6)) & "-" & Hex(data(7)) & "-" & Hex(data(8)) & "-" & Hex(data(9))


    End Sub

    Private Sub OnRegisterGroup2Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim data(9) As Byte
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, {&H0, &H2, &H0, &H4, &H0, &H0}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, data, 0, 0)
        Me.Label7.Text = Hex(data(5)) & "-" & Hex(data(6)) & "-" & Hex(data(7)) & "-" & Hex(data(8)) & "-" & Hex(data(9))


    End Sub
    Private Sub OnRegisterGroup3Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim data(9) As Byte
        ' Unlike groups 0 to 2, the third and fourth setup bytes here are &H10 and &H0 rather than
        ' &H0 and &H4.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, {&H0, &H3, &H10, &H0, &H0, &H0}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, data, 0, 0)
        Me.Label5.Text = Hex(data(5)) & "-" & Hex(data(6)) & "-" & Hex(data(7)) & "-" & Hex(data(8)) & "-" & Hex(data(9))


    End Sub
    Private Sub OnRegisterGroup13Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim data(9) As Byte
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, {&H0, &HD, &H0, &H4, &H1, &H0}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, data, 0, 0)
        ' This handler reads ten bytes but shows bytes 0 to 4, the opposite half from groups 0 to
        ' 3.
        Me.Label9.Text = Hex(data(0)) & "-" & Hex(data(1)) & "-" & Hex(data(2)) & "-" & Hex(data(3)) & "-" & Hex(data(4))


    End Sub
    Private Sub OnRegisterGroup9Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' Only five bytes are requested here, and the first setup byte is &H2, where every other
        ' &HB1 write uses &H0.
        Dim data(4) As Byte
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, {&H2, &H9, &H3, &H0, &H0, &H0}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, data, 0, 0)
        Me.Label10.Text = Hex(data(0)) & "-" & Hex(data(1)) & "-" & Hex(data(2)) & "-" & Hex(data(3)) & "-" & Hex(data(4))


    End Sub
    Private Sub OnRegisterGroup11Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        Dim data(4) As Byte
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, {&H0, &HB, &HF0, &H7, &H1, &H0}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, data, 0, 0)
        ' Both group 11 handlers send the identical setup and write to Label4. This one shows
        ' bytes 0 to 4 of a five-byte read, while the other shows bytes 5 to 9 of a ten-byte read,
        ' so the label holds the result of whichever button was clicked last.
        Me.Label4.Text = Hex(data(0)) & "-" & Hex(data(1)) & "-" & Hex(data(2)) & "-" & Hex(data(3)) & "-" & Hex(data(4))


    End Sub
    Private Sub OnRegisterGroup11AltClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim data(9) As Byte
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB1, {&H0, &HB, &HF0, &H7, &H1, &H0}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, data, 0, 0)
        Me.Label4.Text = Hex(data(5)) & "-" & Hex(data(6)) & "-" & Hex(data(7)) & "-" & Hex(data(8)) & "-" & Hex(data(9))


    End Sub
    ''' <summary>
    ''' Reads request &amp;HB4 with a one-byte buffer and discards what comes back. The third
    ''' argument alternates 64 and 66 eight times, then ends 0, 2, 0.
    ''' </summary>
    Private Sub ToggleSpiLines(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click, Button15.Click, Button30.Click
        ' Three buttons share this handler, so each of them runs the same nineteen-call sequence.
        Dim data(0) As Byte
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB4, data, 64, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB4, data, 66, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB4, data, 64, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB4, data, 66, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB4, data, 64, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB4, data, 66, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB4, data, 64, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB4, data, 66, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB4, data, 64, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB4, data, 66, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB4, data, 64, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB4, data, 66, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB4, data, 64, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB4, data, 66, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB4, data, 64, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB4, data, 66, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB4, data, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB4, data, 2, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB4, data, 0, 0)

    End Sub
    Private Sub OnRegisterGroup7Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click, Button37.Click
        Dim data(3) As Byte
        ' Four zero bytes go out with request &HB5 instead of the six-byte &HB1 setup. This
        ' handler is bound to two buttons and fills Label11 with all four reply bytes.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HB5, {&H0, &H0, &H0, &H0}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(&HB2, data, 0, 0)
        Me.Label11.Text = Hex(data(0)) & "-" & Hex(data(1)) & "-" & Hex(data(2)) & "-" & Hex(data(3))


    End Sub



End Class
