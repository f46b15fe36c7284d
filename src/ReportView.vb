''' <summary>
''' Switches a panel between three report sub-views using buttons and highlights the pressed button.
''' Each view instance is created once in a field and reused. Each click handler clears the panel,
''' adds its own view, resets all four buttons to AliceBlue and colors its own button
''' LightSlateGray. Load docks to fill the parent, and both Load and render simulate a PK button
''' click. The PK report is therefore shown first and again on every re-render.
''' </summary>
Public Class ReportView
    Implements HasForms

    Dim pkReportView As PKReportView = New PKReportView()
    Dim phReportView As pHReportView = New pHReportView()
    Dim carbonView As CarbonReportView = New CarbonReportView()
    Dim previousControl As CanRender

    Private Sub ReportView_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Dock = DockStyle.Fill

        'push the first button
        PKReportButton.PerformClick()

    End Sub

    Public Sub render()
        PKReportButton.PerformClick()
    End Sub

    Private Sub pkReportButton_Click(sender As Object, e As EventArgs) Handles PKReportButton.Click
        ' Clearing before Add keeps exactly one report view in the panel.
        ReportPanel.Controls.Clear()
        ReportPanel.Controls.Add(pkReportView)
        ' The reset must come before the highlight, or it would overwrite the pressed button's
        ' color.
        ResetButtons()
        PKReportButton.BackColor = Color.LightSlateGray
    End Sub

    Private Sub pHReportButton_Click(sender As Object, e As EventArgs) Handles pHReportButton.Click
        ReportPanel.Controls.Clear()
        ReportPanel.Controls.Add(phReportView)
        ResetButtons()
        pHReportButton.BackColor = Color.LightSlateGray
    End Sub


    Private Sub CarbonButton_Click(sender As Object, e As EventArgs) Handles CarbonButton.Click
        ReportPanel.Controls.Clear()
        ReportPanel.Controls.Add(carbonView)
        ResetButtons()
        CarbonButton.BackColor = Color.LightSlateGray
    End Sub

    Public Sub CloseForm() Implements HasForms.CloseForm

    End Sub

    Private Sub ResetButtons()
        PKReportButton.BackColor = Color.AliceBlue
        pHReportButton.BackColor = Color.AliceBlue
        MappingReportButton.BackColor = Color.AliceBlue
        CarbonButton.BackColor = Color.AliceBlue
    End Sub

End Class
