Imports BlackBoxCore.BlackBoxWS

''' <summary>
''' Lists the logs a device sent; View shows the selected one in frmShowLog.
''' </summary>
Public Class frmViewLogs
    Public SelectedDeviceGuid As String
    Public SelectedDeviceName As String
    Private logs As DeviceFileDTO() = {}

    Private Sub frmViewLogs_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "Device Logs - " & SelectedDeviceName
        logs = BBCoreWSHelper.GetListOfDeviceFiles(SelectedDeviceGuid, BBCoreWSHelper.DeviceLogsFolder)
        lstLogs.Items.Clear()
        For Each log As DeviceFileDTO In logs
            lstLogs.Items.Add(log.Filename)
        Next
    End Sub

    Private Sub btnView_Click(sender As Object, e As EventArgs) Handles btnView.Click
        If lstLogs.SelectedIndex < 0 Then
            MsgBox("Please select a log first", vbOKOnly, "Problem")
            Return
        End If
        ' A log's lines come joined by '|', as the Last Log button reads them.
        frmShowLog.DeviceName = SelectedDeviceName
        frmShowLog.DeviceLog = BBCoreWSHelper.GetDeviceFile(SelectedDeviceGuid, BBCoreWSHelper.DeviceLogsFolder, logs(lstLogs.SelectedIndex).Filename).Replace("|", Environment.NewLine)
        frmShowLog.ShowDialog()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
