''' <summary>
''' Renames a vehicle or changes its registration. DialogResult is OK on success, Abort when the
''' service refuses, and Cancel when dismissed.
''' </summary>
Public Class frmEditVehicle
    Public VehicleGuid As String
    Public VehicleName As String
    Public VehicleRegistration As String

    Private Sub frmEditVehicle_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtVehicleName.Text = VehicleName
        txtRegistration.Text = VehicleRegistration
    End Sub

    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        If txtVehicleName.Text = "" Then
            MsgBox("Please enter a vehicle name")
            Exit Sub
        ElseIf Len(txtVehicleName.Text) > 50 Then
            MsgBox("The vehicle name is too long")
            Exit Sub
        End If

        If BBCoreWSHelper.EditVehicle(VehicleGuid, txtVehicleName.Text, txtRegistration.Text) Then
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

    Private Sub txtVehicleName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtVehicleName.KeyPress
        ' Backspace always passes, and other keys are dropped when the validator rejects them.
        If CStr(e.KeyChar) <> vbBack Then
            If Not ValidationHelper.ValidateKeyPressForPWXML(e.KeyChar) Then e.Handled = True
        End If
    End Sub
End Class
