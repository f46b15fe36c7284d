''' <summary>
''' Renames an operator. DialogResult is OK on success, Abort when the service refuses, and Cancel
''' when dismissed.
''' </summary>
Public Class frmEditOperator
    Public OperatorGuid As String
    Public OperatorName As String

    Private Sub frmEditOperator_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtOperatorName.Text = OperatorName
    End Sub

    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        If txtOperatorName.Text = "" Then
            MsgBox("Please enter an operator name")
            Exit Sub
        ElseIf Len(txtOperatorName.Text) > 50 Then
            MsgBox("The operator name is too long")
            Exit Sub
        End If

        If BBCoreWSHelper.EditOperator(OperatorGuid, txtOperatorName.Text) Then
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.Abort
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
