Imports System.IO
Imports Newtonsoft.Json

''' <summary>
''' The users saved on this computer, kept in Users.set in the data folder. Settings.ReadSettings
''' loads them.
''' </summary>
Public Class Users

    ''' <summary>
    ''' One saved user: the name signed in with and a friendly name to show for it.
    ''' </summary>
    Public Class User
        Public Username As String = ""
        Public Name As String = ""
    End Class

    Public Shared UserList As New List(Of User)

    Private Shared ReadOnly Property UsersFilename As String
        Get
            Return FileHelper.DataFolder & "Users.set"
        End Get
    End Property

    ''' <summary>
    ''' With no file, or one that can't be read, the list is empty.
    ''' </summary>
    Public Shared Sub Read()
        Try
            UserList = JsonConvert.DeserializeObject(Of List(Of User))(File.ReadAllText(UsersFilename))
        Catch ex As Exception
            UserList = Nothing
        End Try
        If UserList Is Nothing Then UserList = New List(Of User)
    End Sub

    Public Shared Sub Write()
        File.WriteAllText(UsersFilename, JsonConvert.SerializeObject(UserList, Newtonsoft.Json.Formatting.Indented))
    End Sub

    ''' <summary>
    ''' The index in UserList of the user with this username, or -1.
    ''' </summary>
    Public Shared Function FindUserIndexByUserName(ByVal username As String) As Integer
        Return UserList.FindIndex(Function(user) user.Username = username)
    End Function

End Class
