''' <summary>
''' Adds an operator to the account. DialogResult is OK when the service took it.
''' </summary>
Public Class frmAddOperator

    Private Sub frmAddOperator_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The Operators tab shows this form again without disposing it, so it starts empty.
        txtOperatorName.Text = ""
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        If txtOperatorName.Text = "" Then
            MsgBox("Please enter an operator name")
            Exit Sub
        End If

        If BBCoreWSHelper.AddOperator(txtOperatorName.Text) <> "" Then
            Me.DialogResult = DialogResult.OK
        Else
            MsgBox("New Operator Failed to Add")
            Me.DialogResult = DialogResult.Cancel
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtOperatorName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtOperatorName.KeyPress
        ' Backspace always passes, and other keys are dropped when the validator rejects them.
        If CStr(e.KeyChar) <> vbBack Then
            If Not ValidationHelper.ValidateKeyPressForPWXML(e.KeyChar) Then e.Handled = True
        End If
    End Sub
End Class
