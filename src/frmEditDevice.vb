''' <summary>
''' Changes a device's name, type, model or tracking. DialogResult is OK on success, Abort when the
''' service refuses, and Cancel when dismissed.
''' </summary>
Public Class frmEditDevice
    Public DeviceGuid As String
    Public DeviceName As String
    Public DeviceType As Integer
    Public DeviceModel As Integer
    Public DeviceTracking As Boolean

    Private Sub frmEditDevice_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtDeviceName.Text = DeviceName
        frmAddDevice.FillList(cboDeviceType, CustomerData.DeviceTypes, DeviceType.ToString)
        frmAddDevice.FillList(cboDeviceModel, CustomerData.DeviceModels, DeviceModel.ToString)
        chkTracking.Checked = DeviceTracking
    End Sub

    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        If txtDeviceName.Text = "" Then
            MsgBox("Please enter a device name")
            Exit Sub
        ElseIf Len(txtDeviceName.Text) > 50 Then
            MsgBox("The device name is too long")
            Exit Sub
        End If

        If BBCoreWSHelper.EditDevice(DeviceGuid, txtDeviceName.Text, frmAddDevice.SelectedId(cboDeviceType, CustomerData.DeviceTypes), frmAddDevice.SelectedId(cboDeviceModel, CustomerData.DeviceModels), chkTracking.Checked) Then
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

    Private Sub txtDeviceName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDeviceName.KeyPress
        ' Backspace always passes, and other keys are dropped when the validator rejects them.
        If CStr(e.KeyChar) <> vbBack Then
            If Not ValidationHelper.ValidateKeyPressForPWXML(e.KeyChar) Then e.Handled = True
        End If
    End Sub
End Class
