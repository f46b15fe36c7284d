Imports BlackBoxCore.BlackBoxWS

''' <summary>
''' Lists the scout records a device sent and draws the selected one on the job map, with its device,
''' operator, start and end in the labels below the list.
''' </summary>
Public Class frmDisplayScoutRecords
    Private records As DeviceFileDTO() = {}

    Private Sub frmDisplayScoutRecords_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MapHelper.JobMap.Dock = DockStyle.Fill
        pnlMap.Controls.Add(MapHelper.JobMap)
        cboDevice.Items.Clear()
        For Each device As Device In CustomerData.Devices
            cboDevice.Items.Add(device.DeviceDisplayName)
        Next
        If cboDevice.Items.Count > 0 Then cboDevice.SelectedIndex = 0
    End Sub

    Private Sub cboDevice_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDevice.SelectedIndexChanged
        records = BBCoreWSHelper.GetListOfDeviceFiles(CustomerData.Devices(cboDevice.SelectedIndex).Guid, BBCoreWSHelper.DeviceScoutFolder)
        lstRecords.Items.Clear()
        For Each record As DeviceFileDTO In records
            lstRecords.Items.Add(record.Filename)
        Next
    End Sub

    Private Sub lstRecords_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstRecords.SelectedIndexChanged
        If lstRecords.SelectedIndex = -1 Then Return
        Dim device As Device = CustomerData.Devices(cboDevice.SelectedIndex)
        Dim text As String = BBCoreWSHelper.GetDeviceFile(device.Guid, BBCoreWSHelper.DeviceScoutFolder, records(lstRecords.SelectedIndex).Filename)
        MapHelper.JobMap.Overlays.Clear()
        MapHelper.ZoomToMinMaxForJob(MapHelper.AddScoutFileAsAppliedMapForJob(text, device.Guid))
    End Sub
End Class
