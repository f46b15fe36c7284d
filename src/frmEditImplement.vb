''' <summary>
''' Changes an implement's name, width or work switch. DialogResult is OK on success, Abort when
''' the service refuses, and Cancel when dismissed.
''' </summary>
Public Class frmEditImplement
    Public ImplementGuid As String
    Public ImplementName As String
    Public ImplementWidth As Double
    Public ImplementSwitch As Boolean

    Private Sub frmEditImplement_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtImplementName.Text = ImplementName
        numWidth.Value = CDec(ImplementWidth)
        chkSwitch.Checked = ImplementSwitch
    End Sub

    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        If txtImplementName.Text = "" Then
            MsgBox("Please enter an implement name")
            Exit Sub
        ElseIf Len(txtImplementName.Text) > 50 Then
            MsgBox("The implement name is too long")
            Exit Sub
        End If

        If BBCoreWSHelper.EditImplement(ImplementGuid, txtImplementName.Text, numWidth.Value, chkSwitch.Checked) Then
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

    Private Sub txtImplementName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtImplementName.KeyPress
        ' Backspace always passes, and other keys are dropped when the validator rejects them.
        If CStr(e.KeyChar) <> vbBack Then
            If Not ValidationHelper.ValidateKeyPressForPWXML(e.KeyChar) Then e.Handled = True
        End If
    End Sub
End Class
