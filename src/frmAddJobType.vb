''' <summary>
''' Adds a job type to the account. DialogResult is OK when the service took it.
''' </summary>
Public Class frmAddJobType

    Private Sub frmAddJobType_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The Job Types tab shows this form again without disposing it, so it starts empty.
        txtJobTypeName.Text = ""
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        If txtJobTypeName.Text = "" Then
            MsgBox("Please enter a job type")
            Exit Sub
        End If

        If BBCoreWSHelper.AddJobType(txtJobTypeName.Text) <> 0 Then
            Me.DialogResult = DialogResult.OK
        Else
            MsgBox("New Job Type Failed to Add")
            Me.DialogResult = DialogResult.Cancel
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtJobTypeName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtJobTypeName.KeyPress
        ' Backspace always passes, and other keys are dropped when the validator rejects them.
        If CStr(e.KeyChar) <> vbBack Then
            If Not ValidationHelper.ValidateKeyPressForPWXML(e.KeyChar) Then e.Handled = True
        End If
    End Sub
End Class
