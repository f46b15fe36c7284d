''' <summary>
''' Renders a label as a clickable tile that opens a wizard for building a carbon report. The mouse
''' enter and leave handlers switch the shared border colour between dark and light slate gray and
''' invalidate the label, so the next Paint redraws the border in the new colour. A click is refused
''' with a message unless the customer state's selected type is a farm.
''' </summary>
Public Class CarbonReportView
    Private borderColour As System.Drawing.Color = Drawing.Color.LightSlateGray

    Private Sub CarbonReportLabel_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles CarbonReportLabel.Paint
        ' Each of the four sides is drawn solid and 3 pixels wide inside the client area, using
        ' whatever colour the hover handlers last set.
        ControlPaint.DrawBorder(e.Graphics, CarbonReportLabel.ClientRectangle, borderColour, 3, ButtonBorderStyle.Solid, borderColour, 3, ButtonBorderStyle.Solid, borderColour, 3, ButtonBorderStyle.Solid, borderColour, 3, ButtonBorderStyle.Solid)
    End Sub

    Private Sub FarmReportPanel_MouseIn()
        borderColour = Drawing.Color.DarkSlateGray
        CarbonReportLabel.Invalidate()
    End Sub

    Private Sub FarmReportPanel_MouseOut()
        borderColour = Drawing.Color.LightSlateGray
        CarbonReportLabel.Invalidate()
    End Sub

    Private Sub CarbonReportLabel_MouseEnter(sender As Object, e As EventArgs) Handles CarbonReportLabel.MouseEnter
        FarmReportPanel_MouseIn()
    End Sub

    Private Sub CarbonReportLabel_MouseLeave(sender As Object, e As EventArgs) Handles CarbonReportLabel.MouseLeave
        FarmReportPanel_MouseOut()
    End Sub

    Private Sub CarbonReportLabel_Click(sender As Object, e As EventArgs) Handles CarbonReportLabel.Click
        ' Checked before any wizard control is created, so nothing is built or shown when the
        ' selection is not a farm.
        If Not CustomerStore.GetState().getSelectedType().Equals(CustomerSelectedType.FARM) Then
            MsgBox("Please select farm before running the Carbon Report")
            Exit Sub
        End If

        Dim breadcrum() As String = {CompanyName, "Carbon Report"}
        ' The controls are handed over in this order: field selection, then the report viewer.
        Dim someNames As New List(Of UserControl)
        someNames.Add(New CarbonReportSelectFields())
        someNames.Add(New ReportViewer())
        frmMain.ReportLayout.showWizardView(someNames, "Build Carbon Report", breadcrum)
    End Sub
End Class
