''' <summary>
''' Lets the user tick the devices to send the ticked jobs to. SelectedDeviceGuids holds their
''' guids after OK, and is empty after Cancel.
''' </summary>
Public Class frmSelectDevices
    Public SelectedDeviceGuids As New List(Of String)

    Private Sub frmSelectDevices_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SelectedDeviceGuids.Clear()
        clbDevices.Items.Clear()
        For Each device As Device In CustomerData.Devices
            clbDevices.Items.Add(device.DeviceDisplayName)
        Next
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        For Each index As Integer In clbDevices.CheckedIndices
            SelectedDeviceGuids.Add(CustomerData.Devices(index).Guid)
        Next
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
