Namespace Global.Resources2

    ' The numbered look-up of the program's hidden texts. The table itself is not part of this
    ' source: each id comes back as its number, written as text.
    Public Class StringTable

        Public Shared Function GetString(ByVal id As Integer) As String
            Return id.ToString()
        End Function

    End Class

End Namespace
