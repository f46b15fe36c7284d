''' <summary>
''' Edits a scout device's settings, one "name=value" a line; the device takes them at its next
''' sync. DialogResult is OK on success, Abort when the service refuses, and Cancel when dismissed.
''' </summary>
Public Class frmSettingsScoutDevice
    Public DeviceGuid As String
    Public DeviceName As String

    Private Sub frmSettingsScoutDevice_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblDeviceName.Text = DeviceName
        txtSettings.Text = BBCoreWSHelper.GetDeviceSettings(DeviceGuid)
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If BBCoreWSHelper.EditDeviceSettings(DeviceGuid, txtSettings.Text) Then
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
End Class
