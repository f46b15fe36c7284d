''' <summary>
''' Dialog that creates a farm through BBCoreWSHelper for the customer in SelectedCustomerGuid,
''' which the caller must set before Add is pressed. A non-empty returned guid counts as success:
''' the farm is added to the local CustomerData and that customer's farmCount goes up. The outcome
''' goes back through DialogResult: OK on success, Cancel on failure or cancel.
''' </summary>
Public Class frmAddFarm
    Public dialog As New ModalHelper(Me) With {.anchorScope = frmMain}
    Public SelectedCustomerGuid As String

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        If txtFarmName.Text = "" Then
            MsgBox("Please enter a farm name")
            Exit Sub
        End If

        Dim guidResult As String

        guidResult = BBCoreWSHelper.AddFarm(SelectedCustomerGuid, txtFarmName.Text)

        If guidResult <> "" Then
            Dim CustIndex As Integer
            CustIndex = CustomerData.GetCustomerIndexFromGuid(SelectedCustomerGuid)
            ' At -1 the customer is missing locally, so the local copy stays unchanged, but the
            ' dialog still returns OK.
            If CustIndex <> -1 Then
                CustomerData.AddFarm(CustIndex, txtFarmName.Text, guidResult, 1, 0)
                CustomerData.GetCustomerFromGuid(SelectedCustomerGuid).farmCount += 1
            End If

            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            MsgBox("New Farm Failed to Add")
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtFarmName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFarmName.KeyPress
        ' Backspace always passes; any other key is swallowed unless ValidateKeyPressForPWXML
        ' accepts it.
        If e.KeyChar = vbBack Then

        ElseIf ValidationHelper.ValidateKeyPressForPWXML(e.KeyChar) Then
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub frmAddFarm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dialog.UpdateSizeAndPosition()
    End Sub
End Class
