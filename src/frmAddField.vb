''' <summary>
''' Dialog that creates a field under the farm selected in the CustomerStore state, through
''' BBCoreWSHelper. A successful add is mirrored into the local CustomerData, and that farm's
''' fieldCount goes up. The selected customer and farm are read from a state snapshot taken on each
''' click, so both must be set before Add runs. Pressing Enter on the form runs the same Add
''' handler.
''' </summary>
Public Class frmAddField
    Public dialog As New ModalHelper(Me) With {.anchorScope = frmMain}

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        Dim customerState As CustomerState = CustomerStore.GetState()

        If txtFieldName.Text = "" Then
            MsgBox("Please enter a field name")
            Exit Sub
        End If

        Dim guidResult As String

        guidResult = BBCoreWSHelper.AddField(customerState.selectedFarm.Guid, txtFieldName.Text)

        If guidResult <> "" Then
            Dim CustIndex As Integer
            CustIndex = CustomerData.GetCustomerIndexFromGuid(customerState.selectedCustomer.Guid)
            ' The customer lookup and the farm lookup must both succeed before local data changes;
            ' otherwise the server-side field stays and the dialog still returns OK.
            If CustIndex <> -1 Then
                Dim FarmIndex As Integer = CustomerData.GetFarmIndexFromGuid(customerState.selectedCustomer.Guid, customerState.selectedFarm.Guid)
                If FarmIndex <> -1 Then
                    CustomerData.AddField(CustIndex, FarmIndex, txtFieldName.Text, guidResult, 1, 0, 0, False)
                    CustomerData.GetFarmFromGuid(customerState.selectedCustomer.Guid, customerState.selectedFarm.Guid).fieldCount += 1
                End If
            End If

            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            MsgBox("New Field Failed to Add")
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtFieldName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFieldName.KeyPress
        If e.KeyChar = vbBack Then

        ElseIf ValidationHelper.ValidateKeyPressForPWXML(e.KeyChar) Then
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub frmAddField_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dialog.UpdateSizeAndPosition()
    End Sub

    Private Sub frmAddField_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        ' Enter calls the Add handler directly, so an empty name still hits the name check there.
        If e.KeyChar = vbCr Then
            btnAdd_Click(sender, e)
        End If
    End Sub
End Class
