Imports System.io


Partial Public Class nuvoton
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Two register-write passes, each preceded by ToggleSpiLines; the writes are sent in this fixed
    ''' order.
    ''' </summary>
    Private Sub RunSpiSequence()
        Dim reply As Byte()
        Dim dg As Byte()
        ' ReDim reply(3) gives four elements, indices 0 to 3, one for each byte printed after the
        ' read.
        ReDim reply(3)
        ReDim dg(9)

        ToggleSpiLines(Nothing, Nothing)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(181, {0, 0, 0, 0}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(178, reply, 0, 0)
        ' Hex drops leading zeros, so a byte of &H05 prints as "5".
        PrintConsole(Hex(reply(0)) & " " & Hex(reply(1)) & " " & Hex(reply(2)) & " " & Hex(reply(3)))

        Core.AppGlobals.SpiTransfer.USB_Setup_Write(179, {&HFF}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(181, {&H55, &H55, &H55, &H55}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(179, {&H9}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(179, {&HD}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(179, {&H9}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(179, {&H15}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(179, {&H9}, 0, 0)

        ' This pass also clears 181 before writing &HFF to 179, and it ends with &HFF instead of
        ' &H15 then &H9.
        ToggleSpiLines(Nothing, Nothing)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(181, {&H0, &H0, &H0, &H0}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(179, {&HFF}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(181, {&H55, &H55, &H55, &H55}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(179, {&H9}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(179, {&HD}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(179, {&H9}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(179, {&HFF}, 0, 0)
    End Sub

    Private Sub OnStartRequested(sender As Object, e As EventArgs) Handles Button38.Click
        RunSpiSequence()
    End Sub

    Private Sub OnClearConsoleRequested(sender As Object, e As EventArgs) Handles Button14.Click
        ConsoleBox.Items.Clear()
    End Sub

    Public Sub PrintConsole(ByVal Msg As String)
        If Me.InvokeRequired Then
            Dim d As New cbPrintConsole(AddressOf PrintConsole)
            Me.Invoke(d, New Object() {Msg})
        Else
            ConsoleBox.BeginUpdate()
            ConsoleBox.Items.Add(Msg)
            If ConsoleBox.Items.Count > 750 Then
                For i As Integer = 0 To 249
                    ConsoleBox.Items.RemoveAt(0)
                Next
            End If
            ConsoleBox.SelectedIndex = (ConsoleBox.Items.Count - 1)
            ConsoleBox.EndUpdate()
        End If
    End Sub

    Public Delegate Sub cbPrintConsole(msg As String)
End Class
