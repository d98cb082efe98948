''' <summary>
''' A form that closes itself when its Button4 is clicked.
''' </summary>
Public Class server

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

End Class
