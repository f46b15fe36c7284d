''' <summary>
''' Adds an implement to the account with its working width and whether it has a work switch.
''' DialogResult is OK when the service took it.
''' </summary>
Public Class frmAddImplement

    Private Sub frmAddImplement_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The Implements tab shows this form again without disposing it, so it starts empty.
        txtImplementName.Text = ""
        numWidth.Value = 0
        chkSwitch.Checked = False
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        If txtImplementName.Text = "" Then
            MsgBox("Please enter an implement name")
            Exit Sub
        End If

        If BBCoreWSHelper.AddImplement(txtImplementName.Text, numWidth.Value, chkSwitch.Checked) <> "" Then
            Me.DialogResult = DialogResult.OK
        Else
            MsgBox("New Implement Failed to Add")
            Me.DialogResult = DialogResult.Cancel
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtImplementName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtImplementName.KeyPress
        ' Backspace always passes, and other keys are dropped when the validator rejects them.
        If CStr(e.KeyChar) <> vbBack Then
            If Not ValidationHelper.ValidateKeyPressForPWXML(e.KeyChar) Then e.Handled = True
        End If
    End Sub
End Class
