' Edits the selected customer's company name. On load, the text box is filled from the customer
' currently held in CustomerStore. Edit requires a name of 1 to 50 characters, sends it to the web
' service, updates the in-memory customer, and clears that customer's local storage when the
' service returns True. Both buttons set DialogResult so the caller can read NewCustomerName on
' OK.
Imports Boxed.Mapping

Public Class frmEditCustomer

  Public NewCustomerName As String
  Public dialog As New ModalHelper(Me) With {.anchorScope = frmMain}

  Private Sub frmEditCustomer_Load(sender As Object, e As EventArgs) Handles Me.Load
    Dim currentState As CustomerState = CustomerStore.GetState
    If currentState.selectedCustomer IsNot Nothing Then
      txtCompanyName.Text = currentState.selectedCustomer.CompanyName
    End If
    dialog.UpdateSizeAndPosition()
  End Sub

  Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
    Dim currentState As CustomerState = CustomerStore.GetState
    Dim currentCustomer As Customer = currentState.selectedCustomer
    If txtCompanyName.Text = "" Then
      MsgBox("Please enter a customer name")
      Exit Sub
    End If

    If Len(txtCompanyName.Text) > 50 Then
      MsgBox("The customer name is too long")
      Exit Sub
    End If

    ' The name is stored and OK is returned even when no customer is selected, in which case
    ' nothing is sent.
    NewCustomerName = txtCompanyName.Text
    If currentCustomer IsNot Nothing Then
      Dim change_id As Boolean = BBCoreWSHelper.EditCustomer(currentCustomer.Guid,
                                                             txtCompanyName.Text)
      ' The local name changes whatever the service returns.
      currentCustomer.CompanyName = NewCustomerName

      If change_id Then
        FileHelper.DeleteLocalStorageForThisCustomer(currentCustomer.Guid)
      End If
    End If
    Me.DialogResult = DialogResult.OK
    Me.Close()
  End Sub

  Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
    ' Clearing the name lets a caller that ignores DialogResult still see that nothing was chosen.
    NewCustomerName = ""
    Me.DialogResult = DialogResult.Cancel
    Me.Close()
  End Sub

  Private Sub txtCompanyName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCompanyName.KeyPress
    'https://msdn.microsoft.com/en-us/library/entt6k0r.aspx
    'There is no single function for this problem, even though the page title suggests
    'otherwise.  These examples are the way to go.
    'see the bottom of the linked page

    If e.KeyChar <> vbBack Then
      ' Backspace skips validation so the user can always delete; any other rejected key is
      ' discarded by setting Handled.
      If Not ValidationHelper.ValidateKeyPressForPWXML(e.KeyChar) Then
        e.Handled = True
      End If
    End If
  End Sub
End Class
