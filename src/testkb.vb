''' <summary>
''' A form that closes itself when its Button3 is clicked.
''' </summary>
Public Class testkb

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

End Class
