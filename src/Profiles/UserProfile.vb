' Holds six profile strings: four private fields reached through Get/Set method pairs that store
' and return values unchanged, and two public auto-properties.
Imports garrilin
Imports System.Drawing.Printing

Namespace Global.Profiles
Friend Class UserProfile
    ''' <summary>
    ''' Each private field starts as Nothing, so its getter returns Nothing until the matching
    ''' setter runs.
    ''' </summary>
    Private labelValue As String
    ''' <summary>
    ''' Square brackets let the keyword Error serve as a property name.
    ''' </summary>
    Public Property [error] As String '- Возможно не нужен
    Public Property email As String '- Возможно не нужен
    Private nicknameValue As String
    Private departmentValue As String
    Private commentValue As String

    Public Function GetLabel() As String
        Return labelValue
    End Function

    ''' <summary>
    ''' Stores the value as given, including Nothing; each call overwrites the last.
    ''' </summary>
    Public Sub SetLabel(ByVal value As String)
        labelValue = value
    End Sub

    Public Function GetNickname() As String
        Return nicknameValue
    End Function

    Public Sub SetNickname(ByVal value As String)
        nicknameValue = value
    End Sub

    Public Function GetDepartment() As String
        Return departmentValue
    End Function

    Public Sub SetDepartment(ByVal value As String)
        departmentValue = value
    End Sub

    Public Function GetComment() As String
        Return commentValue
    End Function

    Public Sub SetComment(ByVal value As String)
        commentValue = value
    End Sub
End Class
End Namespace
