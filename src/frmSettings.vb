''' <summary>
''' Picks the user to sign in with from the users saved on this computer, or adds one. The user
''' picked is the one Settings signs in with, so frmEditUser and frmChangePassword work on it; a
''' newly picked user has no saved password until one is entered there. Leaving the form with no
''' user picked leaves the username and password empty.
''' </summary>
Public Class frmSettings

    Public dialog As New ModalHelper(Me) With {.anchorScope = My.Forms.frmMain}

    Private Sub frmSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FillUserList()
        dialog.UpdateSizeAndPosition()
    End Sub

    ''' <summary>
    ''' Lists the saved users in the order of Users.UserList, so a list index is a UserList index,
    ''' and selects the one signed in with.
    ''' </summary>
    Private Sub FillUserList()
        lstUsers.Items.Clear()
        For Each user As Users.User In Users.UserList
            lstUsers.Items.Add(user.Name & " (" & user.Username & ")")
        Next
        lstUsers.SelectedIndex = Users.FindUserIndexByUserName(Settings.username)
    End Sub

    Private Sub lstUsers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstUsers.SelectedIndexChanged
        If lstUsers.SelectedIndex = -1 Then Exit Sub
        Dim picked As String = Users.UserList(lstUsers.SelectedIndex).Username
        ' The saved password belongs to the user signed in with until now.
        If picked <> Settings.username Then
            Settings.username = picked
            Settings.password = ""
        End If
    End Sub

    Private Sub btnAddUser_Click(sender As Object, e As EventArgs) Handles btnAddUser.Click
        frmAddUser.FirstSetup = False
        If frmAddUser.ShowDialog() = Windows.Forms.DialogResult.OK Then
            FillUserList()
        End If
        frmAddUser.Dispose()
    End Sub

    Private Sub btnEditUser_Click(sender As Object, e As EventArgs) Handles btnEditUser.Click
        If lstUsers.SelectedIndex = -1 Then Exit Sub
        frmEditUser.UserIndex = CShort(lstUsers.SelectedIndex)
        frmEditUser.ShowDialog()
        FillUserList()
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' However the form is left, the pick is saved and signed in with, so the program goes on as
    ''' that user.
    ''' </summary>
    Private Sub frmSettings_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If lstUsers.SelectedIndex = -1 Then
            Settings.username = ""
            Settings.password = ""
        End If
        Settings.WriteSettings()
        If Settings.username <> "" Then BBCoreWSHelper.Login()
    End Sub
End Class
