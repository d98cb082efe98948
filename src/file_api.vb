Imports System.IO

Public Class file_api

    ' Reads a whole file into data, sized to the file; a missing or unreadable file throws.
    Public Sub readfilebin(ByVal path As String, ByRef data As Byte())
        data = File.ReadAllBytes(path)
    End Sub

End Class
