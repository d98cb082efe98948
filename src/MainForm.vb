Imports System.IO.Ports
Imports LibUsbDotNet
Imports LibUsbDotNet.Main
Imports System.Security.Cryptography
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Net.Sockets
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Public FormIsLoaded As Boolean
    Public config As Byte()
    Public mbbuffer As Byte()
    Public Platform As String
    Public sys_path_HKLM As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion"

    ' Draws bytes first..last of data into RichTextBox1 as a hex dump, 16 bytes to a row, each row
    ' led by its address. A last index past the end of data draws to the end.
    Public Sub hex_viwer(ByVal data As Byte(), ByVal first As Integer, ByVal last As Integer)
        Dim text As New System.Text.StringBuilder
        last = Math.Min(last, data.Length - 1)
        For row As Integer = first To last Step 16
            text.Append(Hex(row).PadLeft(8, "0"c) & ": ")
            For i As Integer = row To Math.Min(row + 15, last)
                text.Append(Hex(data(i)).PadLeft(2, "0"c) & " ")
            Next
            text.AppendLine()
        Next
        RichTextBox1.Text = text.ToString()
    End Sub

End Class
