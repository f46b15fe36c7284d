''' <summary>
''' Renames the field currently selected in CustomerStore. Load fills the text box when a customer,
''' farm and field are all selected. The edit button checks the entry and sends it through
''' BBCoreWSHelper.EditField. On success it renames the in-memory field, deletes that field's local
''' job storage and closes with OK. Failure closes with Abort and cancel closes with Cancel, both
''' leaving NewFieldName empty.
''' </summary>
Public Class frmEditField
    Public NewFieldName As String

    Public dialog As New ModalHelper(Me) With {
       .anchorScope = frmMain
       }

    Private Sub EditField_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim state As CustomerState = CustomerStore.GetState()

        If state.selectedCustomer IsNot Nothing AndAlso state.selectedFarm IsNot Nothing AndAlso state.selectedField IsNot Nothing Then
            txtFieldName.Text = state.selectedField.Name
        End If

        dialog.UpdateSizeAndPosition()
    End Sub

    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        Dim state As CustomerState = CustomerStore.GetState()

        ' The same limits apply as for farm names: the name must not be empty and may have at most
        ' 50 characters.
        If txtFieldName.Text = "" Then
            MsgBox("Please enter a field name")
            Exit Sub
        ElseIf Len(txtFieldName.Text) > 50 Then
            MsgBox("The field name is too long")
            Exit Sub
        End If
        NewFieldName = txtFieldName.Text

        ' The service call comes first; the local name and storage change only if it returns True.
        If BBCoreWSHelper.EditField(state.selectedField.Guid, txtFieldName.Text) Then
            If state.selectedCustomer IsNot Nothing AndAlso state.selectedFarm IsNot Nothing AndAlso state.selectedField IsNot Nothing Then
                state.selectedField.Name = NewFieldName
            End If
            ' Local job storage is cleared by the field's Guid alone.
            FileHelper.DeleteLocalStorageJobsFaster(state.selectedField.Guid)

            DialogResult = DialogResult.OK
            Me.Close()
        Else
            ' Abort, unlike Cancel, tells the caller that the service refused or failed the
            ' rename.
            NewFieldName = ""
            DialogResult = DialogResult.Abort
            Me.Close()
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        NewFieldName = ""
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtFieldName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFieldName.KeyPress
        ' Backspace always passes; any other key that ValidateKeyPressForPWXML rejects is marked
        ' handled and never reaches the text box.
        If CStr(e.KeyChar) <> vbBack Then
            If Not ValidationHelper.ValidateKeyPressForPWXML(e.KeyChar) Then e.Handled = True
        End If
    End Sub
End Class
