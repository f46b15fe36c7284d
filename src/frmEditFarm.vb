''' <summary>
''' Renames the farm currently selected in CustomerStore. Load fills the text box with that farm's
''' name. The edit button checks the entry and sends the new name through BBCoreWSHelper.EditFarm.
''' On success it renames the in-memory farm, deletes that farm's local storage and closes with OK.
''' A failed call closes with Abort and cancel closes with Cancel; both clear NewFarmName, so it
''' holds a name only after OK.
''' </summary>
Public Class frmEditFarm
    Public NewFarmName As String

    Public dialog As New ModalHelper(Me) With {
        .anchorScope = frmMain
        }

    Private Sub frmEditFarm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim state As CustomerState = CustomerStore.GetState()

        If state.selectedCustomer IsNot Nothing AndAlso state.selectedFarm IsNot Nothing Then
            txtFarmName.Text = state.selectedFarm.Name
        End If

        dialog.UpdateSizeAndPosition()
    End Sub

    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        Dim state As CustomerState = CustomerStore.GetState()

        ' An empty name is refused, and so is one over 50 characters; a 51-character name shows
        ' the too-long message and leaves the dialog open.
        If txtFarmName.Text = "" Then
            MsgBox("Please enter a farm name")
            Exit Sub
        ElseIf Len(txtFarmName.Text) > 50 Then
            MsgBox("The farm name is too long")
            Exit Sub
        End If
        ' Both the customer and farm Guids are used below, so a missing selection stops here
        ' before the service is called.
        If state.selectedCustomer Is Nothing OrElse state.selectedFarm Is Nothing Then
            MsgBox("Please select a farm")
            Exit Sub
        End If
        NewFarmName = txtFarmName.Text

        If BBCoreWSHelper.EditFarm(state.selectedFarm.Guid, txtFarmName.Text) Then
            If state.selectedCustomer IsNot Nothing AndAlso state.selectedFarm IsNot Nothing Then
                ' The local name changes only after the service has accepted the rename.
                state.selectedFarm.Name = NewFarmName
            End If
            ' Local storage for this customer and farm is deleted only when the rename succeeds.
            FileHelper.DeleteLocalStorageForThisFarm(state.selectedCustomer.Guid, state.selectedFarm.Guid)
            DialogResult = DialogResult.OK
            Me.Close()
        Else
            NewFarmName = ""
            DialogResult = DialogResult.Abort
            Me.Close()
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        NewFarmName = ""
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtFarmName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFarmName.KeyPress
        ' Backspace always passes so the user can still delete text; any other key is swallowed
        ' when ValidateKeyPressForPWXML rejects it.
        If CStr(e.KeyChar) <> vbBack Then
            If Not ValidationHelper.ValidateKeyPressForPWXML(e.KeyChar) Then e.Handled = True
        End If
    End Sub
End Class
