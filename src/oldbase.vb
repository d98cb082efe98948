Imports System.IO

Public Class oldbase

    Public FileBytes() As Byte
    ''' <summary>
    ''' 121 bytes; each record refills only the first 100, and all 121 are written, so the last 21
    ''' stay zero.
    ''' </summary>
    Public newbase(120) As Byte

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Not (System.IO.Directory.Exists(Application.StartupPath & "\files\")) Then
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\files\")
        End If

        Dim filebin As String = ""
        OpenFileDialog1.Filter = "(*.bin)|*.bin"
        OpenFileDialog1.FileName = "*.bin"
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            filebin = OpenFileDialog1.FileName
            Core.AppGlobals.GetFileApi().readfilebin(filebin, FileBytes)

        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim i As Integer
        Dim filename As String = ""
        Dim bank As Integer = 0
        ' Nothing is saved before a file is opened.
        If FileBytes Is Nothing Then Return
        ' Integer division drops a trailing partial record: 250 bytes gives 2 records, and the
        ' last 48 bytes are ignored.
        bank = FileBytes.Length \ 101

        For index2 As Integer = 0 To bank - 1
            i = index2 * 101
            For index As Integer = 0 To 99
                ' Record bytes keep their places, as in ConvertOldDatabase: the name stays at 1 to 50
                ' and the key codes at 51 on, where Select template reads them.
                newbase(index) = FileBytes(index + i)
            Next
            ' Random names mean each save adds new files rather than overwriting earlier ones.
            filename = Application.StartupPath & "\files\" & Timing.HexFileTools.GenerateRandomLetters(15) & ".dat"

            Dim stream As FileStream = New FileStream(filename, FileMode.Create)
            Dim writer As BinaryWriter = New BinaryWriter(stream)

            writer.Write(newbase)
            writer.Close()
            stream.Close()
        Next

        MsgBox("Файл cyc.dat успешно сохранен в " & Application.StartupPath & "\files\")


    End Sub

End Class
