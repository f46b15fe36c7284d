Imports System.Drawing.Printing
''' <summary>
''' Print preview of the nutrient maps of a sample plan: the field's details with the P, K, Mg and
''' pH maps and their legends on the first page, then the sample results of
''' CustomerData.SampleResults. frmPKReportFull adds the recommendation pages.
''' </summary>
Public Class frmPKReportOnly
    Public dialog As ModalHelper = New ModalHelper(Me) With {.anchorScope = frmMain}
    Dim currentPrintAction As Printing.PrintAction = System.Drawing.Printing.PrintAction.PrintToFile
    Public CustomerName As String
    Public FarmName As String
    Public FieldName As String
    Public SamplePlanDate As String
    Public FieldSize As String
    Public PFilename As String = ""
    Public KFilename As String = ""
    Public MgFilename As String = ""
    Public pHFilename As String = ""

    ''' <summary>
    ''' The fixed page of the sampling reports (frmSingleReport), 793 by 1136.
    ''' </summary>
    Protected Const pagewidth As Single = 793
    Protected Const pageheight As Single = 1136
    Private Const samplesPerColumn As Integer = 45

    ''' <summary>
    ''' Each page's drawing, in order; set at the start of each print or preview.
    ''' </summary>
    Private pages As New List(Of Action(Of Graphics))
    Private currentPage As Integer

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        currentPrintAction = e.PrintAction
        PrintDocument1.OriginAtMargins = False
        PrintDocument1.DefaultPageSettings.Landscape = False
        PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
        pages.Clear()
        AddPages(pages)
        currentPage = 0
    End Sub

    ''' <summary>
    ''' The nutrient map page, then a page for each 90 samples.
    ''' </summary>
    Protected Overridable Sub AddPages(pages As List(Of Action(Of Graphics)))
        pages.Add(AddressOf DrawNutrientPage)
        For first = 0 To CustomerData.SampleResults.Count - 1 Step samplesPerColumn * 2
            Dim firstSample As Integer = first
            pages.Add(Sub(g) DrawSamplesPage(g, firstSample))
        Next
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Preview graphics start at the page corner, printer graphics at the printable area.
        If currentPrintAction = System.Drawing.Printing.PrintAction.PrintToPreview Then
            e.Graphics.TranslateTransform(e.PageSettings.PrintableArea.X, e.PageSettings.PrintableArea.Y)
        End If
        pages(currentPage)(e.Graphics)
        currentPage += 1
        e.HasMorePages = currentPage < pages.Count
    End Sub

    ''' <summary>
    ''' Title, report date, rule and logo at the top of every page.
    ''' </summary>
    Protected Sub DrawHeader(g As Graphics, title As String)
        ReportHelper.DrawCenterText(g, title, 24, pagewidth / 2, 30, True)
        ReportHelper.DrawCenterText(g, "Report Date: " + Now.ToShortDateString, 10, pagewidth / 2, 70, True)
        Using linePen As New Pen(Color.Black, 2)
            g.DrawLine(linePen, 30, 100, pagewidth - 10, 100)
        End Using
        If IO.File.Exists(FileHelper.DataFolder & "logo.png") Then
            Using img As New Bitmap(FileHelper.DataFolder & "logo.png")
                g.DrawImage(img, 100, 30, 100, 50)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' A boxed map with its title and, to its right, the legend beside its image; a map whose
    ''' image is missing leaves the box empty.
    ''' </summary>
    Protected Shared Sub DrawMapBox(g As Graphics, title As String, pngFilename As String, x As Single, y As Single, width As Single, height As Single)
        g.DrawRectangle(Pens.Black, x, y, width, height)
        ReportHelper.DrawCenterText(g, title, 10, x + width / 2, y + 5, True)
        Dim side As Single = Math.Min(width - 100, height - 35)
        If Not IO.File.Exists(pngFilename) Then Exit Sub
        Using img As New Bitmap(pngFilename)
            g.DrawImage(img, x + 10, y + 25, side, side)
        End Using
        Dim legend As New SnapshotLegend(False)
        legend.ReadLegend(legend.LegendFileNameFromFilename(pngFilename))
        For c = 0 To legend.colors.Count - 1
            Using colorBrush As New SolidBrush(legend.colors(c))
                g.FillRectangle(colorBrush, x + side + 20, y + 25 + c * 12, 12, 12)
            End Using
            ReportHelper.DrawLeftText(g, legend.text(c), 7, x + side + 35, y + 25 + c * 12)
        Next
    End Sub

    ''' <summary>
    ''' Label and value rows from y, in columns of rowsPerColumn 370 apart.
    ''' </summary>
    Protected Shared Sub DrawDetails(g As Graphics, labels As String(), values As String(), y As Single, rowsPerColumn As Integer)
        For i = 0 To labels.Length - 1
            Dim x As Single = 50 + (i \ rowsPerColumn) * 370
            ReportHelper.DrawLeftBoldText(g, labels(i), 10, x, y + (i Mod rowsPerColumn) * 18)
            ReportHelper.DrawLeftText(g, values(i), 10, x + 120, y + (i Mod rowsPerColumn) * 18)
        Next
    End Sub

    Private Sub DrawNutrientPage(g As Graphics)
        DrawHeader(g, "P, K, Mg and pH Report")
        g.DrawRectangle(Pens.Black, 30, 110, pagewidth - 40, 70)
        DrawDetails(g, {"Customer:", "Farm:", "Field:", "Sample Date:", "Field Size (ha):"}, {CustomerName, FarmName, FieldName, SamplePlanDate, FieldSize}, 120, 3)

        Dim boxwidth As Single = (pagewidth - 50) / 2
        Dim boxheight As Single = 320
        DrawMapBox(g, "P Map", PFilename, 30, 200, boxwidth, boxheight)
        DrawMapBox(g, "K Map", KFilename, 40 + boxwidth, 200, boxwidth, boxheight)
        DrawMapBox(g, "Mg Map", MgFilename, 30, 210 + boxheight, boxwidth, boxheight)
        DrawMapBox(g, "pH Map", pHFilename, 40 + boxwidth, 210 + boxheight, boxwidth, boxheight)
    End Sub

    ''' <summary>
    ''' Up to two columns of samples from firstSample on.
    ''' </summary>
    Private Sub DrawSamplesPage(g As Graphics, firstSample As Integer)
        DrawHeader(g, "Sample Results")
        Dim headings As String() = {"Sample Id", "P", "K", "Mg", "pH"}
        For i = firstSample To Math.Min(CustomerData.SampleResults.Count, firstSample + samplesPerColumn * 2) - 1
            Dim x As Single = 50 + ((i - firstSample) \ samplesPerColumn) * 370
            If (i - firstSample) Mod samplesPerColumn = 0 Then
                For h = 0 To headings.Length - 1
                    ReportHelper.DrawLeftBoldText(g, headings(h), 10, x + h * 70, 120)
                Next
            End If
            Dim sample = CustomerData.SampleResults(i)
            Dim cells As String() = {sample.SampleRef, sample.SamplePValue.ToString, sample.SampleKValue.ToString, sample.SampleMgValue.ToString, sample.SamplePhValue.ToString}
            For h = 0 To cells.Length - 1
                ReportHelper.DrawLeftText(g, cells(h), 10, x + h * 70, 145 + ((i - firstSample) Mod samplesPerColumn) * 20)
            Next
        Next
    End Sub

    Private Sub frmPKReportOnly_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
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
