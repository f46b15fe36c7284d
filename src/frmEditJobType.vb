''' <summary>
''' Renames a job type. DialogResult is OK on success, Abort when the service refuses, and Cancel
''' when dismissed.
''' </summary>
Public Class frmEditJobType
    Public JobTypeId As String
    Public JobTypeName As String

    Private Sub frmEditJobType_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtJobTypeName.Text = JobTypeName
    End Sub

    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        If txtJobTypeName.Text = "" Then
            MsgBox("Please enter a job type")
            Exit Sub
        ElseIf Len(txtJobTypeName.Text) > 50 Then
            MsgBox("The job type is too long")
            Exit Sub
        End If

        If BBCoreWSHelper.EditJobType(JobTypeId, txtJobTypeName.Text) Then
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

    Private Sub txtJobTypeName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtJobTypeName.KeyPress
        ' Backspace always passes, and other keys are dropped when the validator rejects them.
        If CStr(e.KeyChar) <> vbBack Then
            If Not ValidationHelper.ValidateKeyPressForPWXML(e.KeyChar) Then e.Handled = True
        End If
    End Sub
End Class
