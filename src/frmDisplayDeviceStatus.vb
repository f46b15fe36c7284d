''' <summary>
''' One row a device: its last reported position and speed, and the commands (jobs to sync or
''' archive, log requests) waiting for its next sync.
''' </summary>
Public Class frmDisplayDeviceStatus

    Private Sub frmDisplayDeviceStatus_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BBCoreWSHelper.UpdateListOfDeviceLocations()
        grdStatus.Rows.Clear()
        For Each device As Device In CustomerData.Devices
            Dim waiting As String = String.Join(", ", BBCoreWSHelper.GetListOfDeviceCommands(device.Guid).Select(Function(c) c.Command))
            ' As on the tracking map, a device with X or Y at 0 has no position yet.
            If device.X <> 0 And device.Y <> 0 Then
                grdStatus.Rows.Add(device.Name, device.LastUpdated.ToString, device.Y.ToString, device.X.ToString, device.Speed.ToString, waiting)
            Else
                grdStatus.Rows.Add(device.Name, "", "", "", "", waiting)
            End If
        Next
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
