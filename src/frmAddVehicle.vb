''' <summary>
''' Adds a vehicle to the account. DialogResult is OK when the service took it.
''' </summary>
Public Class frmAddVehicle

    Private Sub frmAddVehicle_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The Vehicles tab shows this form again without disposing it, so it starts empty.
        txtVehicleName.Text = ""
        txtRegistration.Text = ""
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        If txtVehicleName.Text = "" Then
            MsgBox("Please enter a vehicle name")
            Exit Sub
        End If

        If BBCoreWSHelper.AddVehicle(txtVehicleName.Text, txtRegistration.Text) <> "" Then
            Me.DialogResult = DialogResult.OK
        Else
            MsgBox("New Vehicle Failed to Add")
            Me.DialogResult = DialogResult.Cancel
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtVehicleName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtVehicleName.KeyPress
        ' Backspace always passes, and other keys are dropped when the validator rejects them.
        If CStr(e.KeyChar) <> vbBack Then
            If Not ValidationHelper.ValidateKeyPressForPWXML(e.KeyChar) Then e.Handled = True
        End If
    End Sub
End Class
