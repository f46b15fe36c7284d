Imports BlackBoxCore.BlackBoxWS

''' <summary>
''' Lists the master records a device sent (one for each job it ran) and draws the selected one on
''' the job map, with its device, operator, start and end in the labels below the list.
''' frmDisplayScoutRecords does the same for scout records.
''' </summary>
Public Class frmDisplayMasterRecord
    Private records As DeviceFileDTO() = {}

    Protected Overridable ReadOnly Property RecordsFolder As String
        Get
            Return BBCoreWSHelper.DeviceMasterRecordsFolder
        End Get
    End Property

    ''' <summary>
    ''' Adds the record to the job map and gives its extents.
    ''' </summary>
    Protected Overridable Function DrawRecord(ByVal record As String, ByVal deviceGuid As String) As MapExtents
        Return MapHelper.AddMasterRecordAsAppliedMapForJob(record)
    End Function

    Private Sub frmDisplayMasterRecord_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MapHelper.JobMap.Dock = DockStyle.Fill
        pnlMap.Controls.Add(MapHelper.JobMap)
        cboDevice.Items.Clear()
        For Each device As Device In CustomerData.Devices
            cboDevice.Items.Add(device.DeviceDisplayName)
        Next
        If cboDevice.Items.Count > 0 Then cboDevice.SelectedIndex = 0
    End Sub

    Private Sub cboDevice_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDevice.SelectedIndexChanged
        records = BBCoreWSHelper.GetListOfDeviceFiles(CustomerData.Devices(cboDevice.SelectedIndex).Guid, RecordsFolder)
        lstRecords.Items.Clear()
        For Each record As DeviceFileDTO In records
            lstRecords.Items.Add(record.Filename)
        Next
    End Sub

    Private Sub lstRecords_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstRecords.SelectedIndexChanged
        If lstRecords.SelectedIndex = -1 Then Return
        Dim deviceGuid As String = CustomerData.Devices(cboDevice.SelectedIndex).Guid
        Dim record As String = BBCoreWSHelper.GetDeviceFile(deviceGuid, RecordsFolder, records(lstRecords.SelectedIndex).Filename)
        MapHelper.JobMap.Overlays.Clear()
        MapHelper.ZoomToMinMaxForJob(DrawRecord(record, deviceGuid))
    End Sub
End Class
