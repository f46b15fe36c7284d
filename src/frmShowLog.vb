''' <summary>
''' Shows one log a device sent, read-only.
''' </summary>
Public Class frmShowLog
    Public DeviceName As String
    Public DeviceLog As String

    Private Sub frmShowLog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "Device Log - " & DeviceName
        txtLog.Text = DeviceLog
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
