Imports System.Drawing.Printing
''' <summary>
''' Print preview of the pH report of a sample plan processed without a lime product: the field's
''' details, the pH map with its legend and the sample results of CustomerData.SampleResults.
''' </summary>
Public Class frmSingleReportNoLime
    Public dialog As ModalHelper = New ModalHelper(Me) With {.anchorScope = frmMain}
    Dim currentPrintAction As Printing.PrintAction = System.Drawing.Printing.PrintAction.PrintToFile
    Public CustomerName As String
    Public FarmName As String
    Public FieldName As String
    Public SamplePlanDate As String
    Public FieldSize As String
    Public phFilename As String = ""

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        ' PrintPage tells the preview from real printing by this.
        currentPrintAction = e.PrintAction
        PrintDocument1.OriginAtMargins = False
        PrintDocument1.DefaultPageSettings.Landscape = False
        PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
    End Sub

    ''' <summary>
    ''' The same fixed page as frmSingleReport (793 by 1136): details and the pH map down the left,
    ''' the sample results down the right, on one page.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim g As Graphics = e.Graphics
        If currentPrintAction = System.Drawing.Printing.PrintAction.PrintToPreview Then
            g.TranslateTransform(e.PageSettings.PrintableArea.X, e.PageSettings.PrintableArea.Y)
        End If
        Dim pagewidth As Single = 793
        Dim pageheight As Single = 1136
        Dim boxwidth As Single = pagewidth / 2 - 30
        Dim boxheight As Single = pageheight / 5
        Dim boxtop2 As Single = boxheight + boxheight / 2 + 30

        g.DrawRectangle(Drawing.Pens.Black, 30, boxheight / 2, boxwidth, boxheight + 20)
        g.DrawRectangle(Drawing.Pens.Black, 30, boxtop2, boxwidth, boxheight)
        g.DrawRectangle(Drawing.Pens.Black, pagewidth / 2 + 30, boxheight / 2, boxwidth, boxheight * 4 + 50)

        ReportHelper.DrawCenterText(g, "pH Report", 24, pagewidth / 2, 30, True)
        ReportHelper.DrawCenterText(g, "Report Date: " + Now.ToShortDateString, 10, pagewidth / 2, 70, True)
        Using linePen As New Pen(Color.Black, 2)
            g.DrawLine(linePen, 30, 100, pagewidth - 10, 100)
        End Using
        If IO.File.Exists(FileHelper.DataFolder & "logo.png") Then
            Using img As New Bitmap(FileHelper.DataFolder & "logo.png")
                g.DrawImage(img, 100, 30, 100, 50)
            End Using
        End If

        Dim labels As String() = {"Customer:", "Farm:", "Field:", "Sample Date:", "Field Size (ha):", "Minimum pH:", "Maximum pH:", "Average pH:"}
        Dim values As String() = {CustomerName, FarmName, FieldName, SamplePlanDate, FieldSize, Math.Round(CustomerData.CalcMinpHSampleValue, 2).ToString,
                                  Math.Round(CustomerData.CalcMaxpHSampleValue, 2).ToString, Math.Round(CustomerData.CalcAveragepHSampleValue, 2).ToString}
        For i = 0 To labels.Length - 1
            ReportHelper.DrawLeftBoldText(g, labels(i), 10, 50, boxheight / 2 + 15 + i * 18)
            ReportHelper.DrawLeftText(g, values(i), 10, 170, boxheight / 2 + 15 + i * 18)
        Next

        ReportHelper.DrawCenterText(g, "pH Map", 10, boxwidth / 2 + 40, boxtop2 + 10, True)
        If IO.File.Exists(phFilename) Then
            Using img As New Bitmap(phFilename)
                g.DrawImage(img, 40, boxtop2 + 30, boxheight - 40, boxheight - 40)
            End Using
            Dim legend As New SnapshotLegend(False)
            legend.ReadLegend(legend.LegendFileNameFromFilename(phFilename))
            For c = 0 To legend.colors.Count - 1
                Using colorBrush As New SolidBrush(legend.colors(c))
                    g.FillRectangle(colorBrush, 300, boxtop2 + 10 + c * 14, 14, 14)
                End Using
                ReportHelper.DrawLeftText(g, legend.text(c), 7, 320, boxtop2 + 10 + c * 14)
            Next
        End If

        ' Sample Id and pH pairs run down in columns of 42, the first at the box's left.
        ReportHelper.DrawCenterText(g, "Sample Results", 10, pagewidth / 2 + boxwidth / 2 + 40, boxheight / 2 + 20, True)
        For column = 0 To (CustomerData.SampleResults.Count - 1) \ 42
            ReportHelper.DrawCenterText(g, "Sample Id", 10, pagewidth / 2 + 80 + column * 140, boxheight / 2 + 40, True)
            ReportHelper.DrawCenterText(g, "pH", 10, pagewidth / 2 + 150 + column * 140, boxheight / 2 + 40, True)
        Next
        For i = 0 To CustomerData.SampleResults.Count - 1
            Dim x As Single = pagewidth / 2 + (i \ 42) * 120
            ReportHelper.DrawLeftText(g, CustomerData.SampleResults(i).SampleRef, 10, x + 80, boxheight / 2 + 60 + (i Mod 42) * 20)
            ReportHelper.DrawLeftText(g, CustomerData.SampleResults(i).SamplePhValue.ToString, 10, x + 140, boxheight / 2 + 60 + (i Mod 42) * 20)
        Next

        e.HasMorePages = False
    End Sub

    Private Sub frmSingleReportNoLime_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PrintDocument1.OriginAtMargins = False
        dialog.UpdateSizeAndPosition()
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        PrintDialog1.UseEXDialog = True
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PrintDocument1.PrintController = New Printing.StandardPrintController()
            PrintDocument1.Print()
        End If
        Me.Close()
    End Sub

    Private Sub btnZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoomIn.Click
        PrintPreviewControl1.Zoom *= 2
    End Sub

    Private Sub btnZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoomOut.Click
        PrintPreviewControl1.Zoom /= 2
    End Sub

End Class
