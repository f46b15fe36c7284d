''' <summary>
''' Adds a user to this computer and signs in with it. The username and password are checked by
''' signing in; a refused sign-in leaves the form open to try again. On success the user becomes
''' the one to sign in with (Settings) and joins the saved users (Users). At first setup frmMain
''' closes the program when the form is cancelled.
''' </summary>
Public Class frmAddUser

    ''' <summary>
    ''' Set by frmMain when no user is saved yet, as on the first run.
    ''' </summary>
    Public FirstSetup As Boolean = False

    Private Sub frmAddUser_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' At first setup there is no program to go back to: Cancel closes it.
        If FirstSetup Then Cancel_Button.Text = "Exit"
        ErrorLabel.Visible = False
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        If txtFriendlyName.Text = "" Then MsgBox("Please enter a friendly name", MsgBoxStyle.OkOnly, "Problem") : Exit Sub

        Dim previousUsername As String = Settings.username
        Dim previousPassword As String = Settings.password
        Settings.username = txtUsername.Text
        Settings.password = txtPassword.Text
        If BBCoreWSHelper.Login() = "" Then
            ' The user saved before stays the one to sign in with.
            Settings.username = previousUsername
            Settings.password = previousPassword
            ErrorLabel.Text = "Login failed. Please check the email address and password."
            ErrorLabel.Visible = True
            Exit Sub
        End If

        Dim userIndex As Integer = Users.FindUserIndexByUserName(txtUsername.Text)
        If userIndex = -1 Then
            Users.UserList.Add(New Users.User With {.Username = txtUsername.Text, .Name = txtFriendlyName.Text})
        Else
            Users.UserList(userIndex).Name = txtFriendlyName.Text
        End If
        Users.Write()
        Settings.WriteSettings()

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
