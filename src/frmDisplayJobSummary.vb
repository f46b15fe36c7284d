''' <summary>
''' One row for each job the devices recorded (each master record they sent): the device, the
''' operator, and the times of the job's start and of its last position.
''' </summary>
Public Class frmDisplayJobSummary

    Private Sub frmDisplayJobSummary_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        grdJobs.Rows.Clear()
        For Each device As Device In CustomerData.Devices
            For Each record As BlackBoxWS.DeviceFileDTO In BBCoreWSHelper.GetListOfDeviceFiles(device.Guid, BBCoreWSHelper.DeviceMasterRecordsFolder)
                Dim operatorName As String = ""
                Dim startDate As String = ""
                Dim endDate As String = ""
                ' Read as MapHelper.AddMasterRecordAsAppliedMapForJob reads it: "H" field 8 is the
                ' operator, the first "S" field 5 the start, and each "P" field 1 a position's time.
                For Each line As String In BBCoreWSHelper.GetDeviceFile(device.Guid, BBCoreWSHelper.DeviceMasterRecordsFolder, record.Filename).Split("~"c)
                    Dim fields() As String = line.Split("|"c)
                    If fields(0) = "H" And fields.Length > 8 Then operatorName = fields(8)
                    If fields(0) = "S" And fields.Length > 5 And startDate = "" Then startDate = fields(5)
                    If fields(0) = "P" And fields.Length > 1 Then endDate = fields(1)
                Next
                grdJobs.Rows.Add(device.Name, operatorName, startDate, endDate, record.Filename)
            Next
        Next
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
