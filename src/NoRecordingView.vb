' Makes the view fill its parent container as soon as it loads.
Imports System
Imports System.Windows.Forms

Public Class NoRecordingView
    Private Sub NoRecordingView_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dock = DockStyle.Fill
    End Sub
End Class
