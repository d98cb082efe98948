' Each click handler on this form sends one fixed command through Core.AppGlobals.SpiTransfer and
' shows part of the reply as hex text. Every handler runs the same three steps: USB_Setup_Write
' with request 177 and a constant byte array, then USB_Setup_Read with request 178 into a new
' ten-byte buffer, then bytes 5 to 9 of that buffer written to the handler's own label. Handlers
' share no state because each one allocates its own buffer. A click only replaces the text of its
' own label, so the other labels keep showing the results of earlier clicks.
Partial Public Class nuvoton
    Inherits Form

    ''' <summary>
    ''' These controls are declared WithEvents, which is what lets a Handles clause attach event
    ''' handlers to them.
    ''' </summary>
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button28 As System.Windows.Forms.Button
    Friend WithEvents Button29 As System.Windows.Forms.Button
    Friend WithEvents Button30 As System.Windows.Forms.Button
    Friend WithEvents Button31 As System.Windows.Forms.Button
    Friend WithEvents Button32 As System.Windows.Forms.Button
    Friend WithEvents Button33 As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Button34 As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Button35 As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Button36 As System.Windows.Forms.Button
    Friend WithEvents Button37 As System.Windows.Forms.Button
    Friend WithEvents Button38 As System.Windows.Forms.Button

    Private Sub ReadStatusCommand12(sender As Object, e As EventArgs) Handles Button1.Click
        ' Dim k(9) creates indices 0 through 9, which is ten bytes, all zero at allocation, so any
        ' byte the read leaves unfilled is shown as 0.
        Dim k(9) As Byte
        ' The write comes before the read in every handler, so request 178 is issued only after
        ' this command has been sent with request 177.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(177, {12, 1, 0, 0, 0}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, k, 0, 0)
        ' Only k(5) to k(9) are displayed, and Hex drops leading zeros: bytes 0, 255, 16, 1, 10
        ' show as "0 FF 10 1 A", so digit counts vary between fields.
        Label1.Text = Hex(k(5)) + " " + Hex(k(6)) + " " + Hex(k(7)) + " " + Hex(k(8)) + " " + Hex(k(9))

    End Sub

    Private Sub ReadStatusCommand09(sender As Object, e As EventArgs) Handles Button2.Click
        Dim k(9) As Byte
        ' This command is six bytes long and passes 1 as the third write argument, unlike the
        ' other handlers.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(177, {0, 9, 1, 0, 0, 0}, 1, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, k, 0, 0)
        Label2.Text = Hex(k(5)) + " " + Hex(k(6)) + " " + Hex(k(7)) + " " + Hex(k(8)) + " " + Hex(k(9))
    End Sub

    Private Sub ReadStatusCommand0B(sender As Object, e As EventArgs) Handles Button3.Click
        Dim k(9) As Byte
        ' Only the command array differs between handlers, so to add a new command, copy one
        ' handler and change the array and the target label.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(177, {0, 11, &HF0, 7, 1, 0}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, k, 0, 0)
        Label3.Text = Hex(k(5)) + " " + Hex(k(6)) + " " + Hex(k(7)) + " " + Hex(k(8)) + " " + Hex(k(9))
    End Sub

    Private Sub ReadStatusCommand11(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button20.Click
        Dim k(9) As Byte
        ' The display code here matches the other handlers, so a change to the shown byte range
        ' has to be made in every handler.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(177, {11, 0, 8, 1, 0}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, k, 0, 0)
        Label20.Text = Hex(k(5)) + " " + Hex(k(6)) + " " + Hex(k(7)) + " " + Hex(k(8)) + " " + Hex(k(9))
    End Sub

    Private Sub ReadStatusCommand09Ext(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        Dim k(9) As Byte
        ' The array literal is typed to Byte by the parameter, so each element, including &HEB,
        ' must stay within 0 to 255.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(177, {9, &HEB, 7, 0, 0}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, k, 0, 0)
        Label21.Text = Hex(k(5)) + " " + Hex(k(6)) + " " + Hex(k(7)) + " " + Hex(k(8)) + " " + Hex(k(9))
    End Sub

    Private Sub ReadStatusCommand02(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click
        Dim k(9) As Byte
        ' Command lengths vary from five to seven bytes across handlers.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(177, {2, 0, 9, 1, 0, 0, 0}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, k, 0, 0)
        Label22.Text = Hex(k(5)) + " " + Hex(k(6)) + " " + Hex(k(7)) + " " + Hex(k(8)) + " " + Hex(k(9))
    End Sub

    Private Sub ReadStatusCommand13A(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button24.Click
        Dim k(9) As Byte
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(177, {13, &H77, 0, 1, 0}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, k, 0, 0)
        Label24.Text = Hex(k(5)) + " " + Hex(k(6)) + " " + Hex(k(7)) + " " + Hex(k(8)) + " " + Hex(k(9))
    End Sub

    Private Sub ReadStatusCommand09B(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click
        Dim k(9) As Byte
        ' Each handler reuses the same request codes 177 and 178; only the array contents tell the
        ' commands apart.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(177, {9, &H6B, 0, 0, 0}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, k, 0, 0)
        Label23.Text = Hex(k(5)) + " " + Hex(k(6)) + " " + Hex(k(7)) + " " + Hex(k(8)) + " " + Hex(k(9))
    End Sub

    Private Sub ReadStatusCommand13B(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button25.Click
        Dim k(9) As Byte
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(177, {13, &HB1, 0, 1, 0}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, k, 0, 0)
        Label25.Text = Hex(k(5)) + " " + Hex(k(6)) + " " + Hex(k(7)) + " " + Hex(k(8)) + " " + Hex(k(9))
    End Sub

    Private Sub ReadStatusCommand13C(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button27.Click
        Dim k(9) As Byte
        ' The last element here is 2, while most of the five-byte commands end in 0.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(177, {13, &HFF, 0, 0, 2}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, k, 0, 0)
        Label27.Text = Hex(k(5)) + " " + Hex(k(6)) + " " + Hex(k(7)) + " " + Hex(k(8)) + " " + Hex(k(9))
    End Sub

    Private Sub ReadStatusCommand13D(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button26.Click
        Dim k(9) As Byte
        ' Every element after the leading 13 is zero.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(177, {13, 0, 0, 0, 0}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, k, 0, 0)
        ' A new buffer is allocated on each click, so stale bytes from an earlier click never
        ' appear in this label.
        Label26.Text = Hex(k(5)) + " " + Hex(k(6)) + " " + Hex(k(7)) + " " + Hex(k(8)) + " " + Hex(k(9))
    End Sub
End Class
