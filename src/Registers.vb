' A form that reads and writes single-byte device registers over USB setup transfers and shows all
' 256 of them in a 16 by 16 hex grid. Each register access first sends two one-byte writes on
' setup values 47 and 46, then reads or writes the byte through value 48. Other buttons keep a
' text value under a current-user registry subkey, send a bare command, or erase flash through the
' DFU API.
Imports System.Runtime.InteropServices.GCHandle
Imports System.Runtime.InteropServices 'marshal
Public Class Registers

    Private Sub Registers_CreateKey(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' CreateSubKey opens the key if it already exists, and Close releases the handle at once.
        My.Computer.Registry.CurrentUser.CreateSubKey("SvodProgram").Close() 'Add our subkey
    End Sub

    Private Sub Registers_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        DataGridView1.RowHeadersWidth = 100
        DataGridView1.ColumnHeadersHeight = 24

        DataGridView1.ColumnCount = 16
        DataGridView1.RowCount = 16


        ' The column and row counts are both 16, so one loop can size the rows as well as the
        ' columns. The headers read 0 to F.
        For indexCol As Integer = 0 To 15
            DataGridView1.Columns(indexCol).Width = 24
            DataGridView1.Rows(indexCol).Height = 21
            DataGridView1.Columns(indexCol).HeaderText = Hex(indexCol)
        Next


        For indexRow As Integer = 0 To 15
            For indexCol As Integer = 0 To 15
                ' Every cell starts as "00" until Button1 reads the real values.
                DataGridView1.Rows(indexRow).Cells(indexCol).Value = "00"
            Next
        Next

    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim RowCounter As Byte = 0
        Dim DataIndex As Byte = 0
        Dim BufIn() As Byte = {0}
        Dim BufOut(1) As Byte
        Dim Counter() As Byte = {0}
        Dim idx As Integer = 0
        Dim str As String

        'write register address№ to counter register
        For idx = 0 To 255 'a few tests - don't read registers with litle delay on arduino for STM32!!!
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(161, {22}, 47, 0)
            Core.AppGlobals.SpiTransfer.USB_Setup_Write(161, {CByte(idx)}, 46, 0)
            'read Data
            Core.AppGlobals.SpiTransfer.USB_Setup_Read(161, BufIn, 48, 0)

            ' RowCounter is the grid row and advances at every multiple of 16 after 0, so idx 37
            ' goes to row 2, column 37 - 32 = 5.
            If (idx \ 16) > 0 And idx Mod 16 = 0 Then RowCounter += 1
            ' This gives the column within the row, always 0 to 15.
            DataIndex = idx - RowCounter * 16

            str = Hex(BufIn(0))

            ' Hex gives no leading zero, so a byte of 10 becomes "A" and is padded to "0A" to keep
            ' each cell two digits wide.
            If BufIn(0) < 16 Then
                str = "0" & str
            End If

            DataGridView1.Rows(RowCounter).Cells(DataIndex).Value = str
        Next
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Dim BufIn() As Byte = {0}

        Core.AppGlobals.SpiTransfer.USB_Setup_Write(161, {16}, 47, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(161, {1}, 46, 0)

        'read Data
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(161, BufIn, 48, 0)

        ' This runs after the read, so BufIn still holds the value from before the write.
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(161, {CByte(&HBF)}, 48, 0)

        ' Unlike the grid, this value is not padded, so 5 shows as "5".
        TextBox1.Text = Hex(BufIn(0))


    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click


    End Sub

    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        Dim BufIn() As Byte = {0}

        Core.AppGlobals.SpiTransfer.USB_Setup_Write(161, {22}, 47, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(161, {&H10}, 46, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(161, {&H82}, 48, 0)

    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        ' Registry.SetValue creates the SvodProgram key if it is missing, for example after
        ' Button7 has deleted it.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\SvodProgram", "Char_Position", Me.TextBox1.Text)
    End Sub

    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        ' If the key or value is missing, GetValue returns Nothing and the text box is left empty.
        TextBox1.Text = CType((My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SvodProgram", "Char_Position", Nothing)), String)
    End Sub

    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        ' Passing False stops an exception when the subkey is already gone.
        My.Computer.Registry.CurrentUser.DeleteSubKey("SvodProgram", False)
    End Sub

    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        Core.AppGlobals.SpiTransfer.USB_Setup_Write_CMD(255, 0, 0)
    End Sub

    Private Sub Button9_Click(sender As System.Object, e As System.EventArgs) Handles Button9.Click
        Core.AppGlobals.GetDfuApi().EraseFlash()
    End Sub


End Class
