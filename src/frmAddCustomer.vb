''' <summary>
''' Makes a customer on the server. On OK the callers reload the customer list
''' (CustomerTree.ResetFarmFieldTree), which brings the new customer into CustomerData.
''' </summary>
Public Class frmAddCustomer
    Public dialog As New ModalHelper(Me) With {.anchorScope = frmMain}

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' An empty name stops here and keeps the dialog open.
        If txtCompanyName.Text = "" Then
            MsgBox("Please enter a customer name")
            Exit Sub
        End If

        ' The customer is made with no external id. Nothing comes back when the connection was lost
        ' and not retried.
        Dim response As RecordingWS.CustomerResponse = CustomerInfoWS.AddCustomerWithExternalId(txtCompanyName.Text, "")

        If response IsNot Nothing Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            MsgBox("New Customer Failed to Add")
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtCompanyName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCompanyName.KeyPress
        ' Backspace always passes so text can be deleted; any other character is dropped unless
        ' ValidateKeyPressForPWXML accepts it.
        If e.KeyChar = vbBack Then

        ElseIf ValidationHelper.ValidateKeyPressForPWXML(e.KeyChar) Then
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub frmAddCustomer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dialog.UpdateSizeAndPosition()
    End Sub
End Class
