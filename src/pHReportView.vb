''' <summary>
''' Renders a label as a hover-highlighted tile that opens a wizard for building a pH farm report
''' when clicked. The mouse enter and leave handlers set the border colour field and invalidate the
''' label, so Paint redraws all four 3-pixel sides in slate gray, dark while hovered and light
''' otherwise. The click runs without checking the selected customer type.
''' </summary>
Public Class pHReportView
    Private borderColour As System.Drawing.Color = Drawing.Color.LightSlateGray

    Private Sub FarmReportLabel_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles FarmReportLabel.Paint
        ControlPaint.DrawBorder(e.Graphics, FarmReportLabel.ClientRectangle, borderColour, 3, ButtonBorderStyle.Solid, borderColour, 3, ButtonBorderStyle.Solid, borderColour, 3, ButtonBorderStyle.Solid, borderColour, 3, ButtonBorderStyle.Solid)
    End Sub

    Private Sub FarmReportPanel_MouseIn()
        borderColour = Drawing.Color.DarkSlateGray
        ' Invalidate queues a repaint, so the border is redrawn through FarmReportLabel_Paint
        ' using the new colour.
        FarmReportLabel.Invalidate()
    End Sub

    Private Sub FarmReportPanel_MouseOut()
        borderColour = Drawing.Color.LightSlateGray
        FarmReportLabel.Invalidate()
    End Sub

    Private Sub FarmReportLabel_MouseEnter(sender As Object, e As EventArgs) Handles FarmReportLabel.MouseEnter
        FarmReportPanel_MouseIn()
    End Sub

    Private Sub FarmReportLabel_MouseLeave(sender As Object, e As EventArgs) Handles FarmReportLabel.MouseLeave
        FarmReportPanel_MouseOut()
    End Sub

    Private Sub FarmReportLabel_Click(sender As Object, e As EventArgs) Handles FarmReportLabel.Click
        Dim breadcrum() As String = {CompanyName, "pH Farm Report"}
        ' The controls are handed over in this order: pH-only section selection, pH-only field
        ' selection, then the report viewer.
        Dim someNames As New List(Of UserControl)
        someNames.Add(New FarmReportpHOnlySelectSections())
        someNames.Add(New FarmReportpHOnlySelectFields())
        someNames.Add(New ReportViewer())
        frmMain.ReportLayout.showWizardView(someNames, "Build Farm Report", breadcrum)
    End Sub

End Class
