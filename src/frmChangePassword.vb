''' <summary>
''' Changes the password this program saves for a user, the one Login signs in with. The account's
''' password itself is kept by the server; this form brings the saved copy in line with it.
''' </summary>
Public Class frmChangePassword

    ''' <summary>
    ''' The user whose password changes; frmEditUser sets it before the form is shown.
    ''' </summary>
    Public username As String = ""

    Private Sub frmChangePassword_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtUsername.Text = username
        txtPassword.Text = ""
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' The saved sign-in is one username with its password, so both are written together.
        Settings.username = username
        Settings.password = txtPassword.Text
        Settings.WriteSettings()

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
