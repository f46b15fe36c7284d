''' <summary>
''' Lets the user change the friendly name of an existing user, identified by UserIndex, which must
''' be set before the form loads. The username is shown read-only. OK rejects an empty name, then
''' updates the entry in Users.UserList and saves it with Users.Write. A button opens the
''' password-change form for the same username.
''' </summary>
Public Class frmEditUser

    Public UserIndex As Short
    Public dialog As ModalHelper = New ModalHelper(Me) With {
        .anchorScope = My.Forms.frmMain
    }

    Private Sub frmEditUser_Load(sender As Object, e As EventArgs) Handles Me.Load

        If UserIndex <> -1 Then
            txtUsername.Text = Users.UserList(UserIndex).Username
            txtFriendlyName.Text = Users.UserList(UserIndex).Name
        Else
            ' Close is requested here, but the rest of Load still runs.
            Me.Close()
        End If

        txtUsername.Enabled = False

        dialog.UpdateSizeAndPosition()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' Only an exactly empty name is rejected; a name made only of spaces is accepted.
        If txtFriendlyName.Text = "" Then MsgBox("Please enter a frinedly name", MsgBoxStyle.OkOnly, "Problem") : Exit Sub
        Dim currentUserIndex As Short = UserIndex
        If currentUserIndex <> -1 Then
            Users.UserList(currentUserIndex).Name = txtFriendlyName.Text
            Users.Write()
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnChangePassword_Click(sender As Object, e As System.EventArgs) Handles btnChangePassword.Click
        ' Passes the username to the default password form instance before showing it modally.
        My.Forms.frmChangePassword.username = txtUsername.Text
        My.Forms.frmChangePassword.ShowDialog()
    End Sub
End Class
