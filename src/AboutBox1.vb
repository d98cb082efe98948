' Fills an about dialog with the application's assembly information when it loads, and closes it
' when OK is clicked.
Imports System.Reflection

Public NotInheritable Class AboutBox1

    Public Sub New()
        InitializeComponent()

    End Sub

    Private Sub AboutBox1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim assemblyName As String
        ' An empty title falls back to the assembly name with any extension removed, so the
        ' caption always names the program.
        If Not My.Application.Info.Title = "" Then
            assemblyName = My.Application.Info.Title
        Else
            assemblyName = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        Text = String.Format("В программе: {0}", assemblyName)
        LabelProductName.Text = My.Application.Info.ProductName
        ' The version is the full four-part assembly version string.
        LabelVersion.Text = String.Format("Версия: {0}", My.Application.Info.Version.ToString)
        LabelCopyright.Text = My.Application.Info.Copyright
        LabelCompanyName.Text = My.Application.Info.CompanyName
        TextBoxDescription.Text = My.Application.Info.Description
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        ' Closing is the dialog's only exit action.
        Me.Close()
    End Sub
End Class
