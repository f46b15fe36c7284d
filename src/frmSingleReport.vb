' Lays out a one-page pH and lime report for a single field on PrintDocument1 and sends it to the
' printer chosen in PrintDialog1. The caller sets the public string fields and image paths before
' the form prints. PrintPage then draws them with the sample list from CustomerData.SampleResults.
' BeginPrint runs first on every print pass, including previews. It records the print action,
' which PrintPage uses to line up preview output with printed output, and it copies the dialog's
' printer settings. Each map legend is read from a legend file whose name SnapshotLegend derives
' from that map's image path.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Public Class frmSingleReport
    ''' <summary>
    ''' Sized and placed by UpdateSizeAndPosition in the Load handler, relative to frmMain.
    ''' </summary>
    Public dialog As ModalHelper = New ModalHelper(Me) With {.anchorScope = frmMain}
    ''' <summary>
    ''' Holds PrintToFile until BeginPrint overwrites it; PrintPage only checks whether it equals
    ''' PrintToPreview.
    ''' </summary>
    Dim currentPrintAction As Printing.PrintAction = System.Drawing.Printing.PrintAction.PrintToFile
    ''' <summary>
    ''' These strings are drawn exactly as given, with no formatting, so the caller must format
    ''' numbers and dates before printing.
    ''' </summary>
    Public CustomerName As String
    Public FarmName As String
    Public FieldName As String
    Public SamplePlanDate As String
    Public FieldSize As String
    Public LimeProduct As String
    Public TargetpH As String
    Public TotalLime As String
    Public TotalLime2 As String
    Public MinpH As String
    Public MaxpH As String
    Public AveragepH As String
    ''' <summary>
    ''' Paths of the map images; if a path is empty or the file is missing, the Bitmap constructor
    ''' throws, the Catch swallows it and that box stays blank.
    ''' </summary>
    Public phFilename As String = ""
    Public LimeFilename1 As String = ""
    Public LimeFilename2 As String = ""


    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object,
        ByVal e As System.Drawing.Printing.PrintEventArgs) _
        Handles PrintDocument1.BeginPrint
        currentPrintAction = e.PrintAction

        PrintDocument1.OriginAtMargins = False
        PrintDocument1.DefaultPageSettings.Landscape = False

        ' Copying the dialog's settings here means the printer picked in btnPrint_Click is the one
        ' that receives the job.
        PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
    End Sub
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object,
         ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
         Handles PrintDocument1.PrintPage


        ' Get the Graphics object.
        Dim g As Graphics = e.Graphics
        Dim marginBounds As RectangleF = e.MarginBounds
        Dim pageAreaAdjusted As RectangleF = e.PageSettings.PrintableArea
        ' With OriginAtMargins False, printer graphics start at the corner of the printable area,
        ' while preview graphics start at the paper edge; shifting the preview by the
        ' printable-area offset makes both place items at the same spot.
        If currentPrintAction = System.Drawing.Printing.PrintAction.PrintToPreview Then
            g.TranslateTransform(pageAreaAdjusted.X, pageAreaAdjusted.Y)
        End If


        ' Fixed layout size; every position below derives from these two values, not from the real
        ' page or margins.
        Dim pagewidth As Single = 793
        Dim pageheight As Single = 1136

        ' Worked values: boxwidth = 366.5, boxheight = 227.2, boxtop = 113.6, boxtop2 = 370.8,
        ' boxtop3 = 608, boxtop4 = 845.2; each left box ends 10 units above the next, and box 4
        ' ends at 1072.4.
        Dim boxwidth As Single = pagewidth / 2 - 30
        Dim boxheight As Single = pageheight / 5

        Dim boxtop As Single = boxheight / 2

        Dim boxtop2 As Single = boxheight + boxheight / 2 + 30
        Dim boxtop3 As Single = boxheight * 2 + boxheight / 2 + 40
        Dim boxtop4 As Single = boxheight * 3 + boxheight / 2 + 50
        g.DrawRectangle(Drawing.Pens.Black, 30, boxtop, boxwidth, boxheight + 20)
        g.DrawRectangle(Drawing.Pens.Black, 30, boxtop2, boxwidth, boxheight)
        g.DrawRectangle(Drawing.Pens.Black, 30, boxtop3, boxwidth, boxheight)
        g.DrawRectangle(Drawing.Pens.Black, 30, boxtop4, boxwidth, boxheight)
        ' Right column at x = 426.5 runs from 113.6 for 958.8 units, so it ends at 1072.4, level
        ' with the bottom of box 4.
        g.DrawRectangle(Drawing.Pens.Black, pagewidth / 2 + 30, boxheight / 2, boxwidth, boxheight * 4 + 50)


        ' Title and date are centred on x = 396.5, half of pagewidth, above the rule drawn at y =
        ' 100.
        ReportHelper.DrawCenterText(g, "pH Report", 24, pagewidth / 2, 30, True)
        ReportHelper.DrawCenterText(g, "Report Date: " + Now.ToShortDateString, 10, pagewidth / 2, 70, True)
        Using linePen As New Pen(Color.Black, 2)
            g.DrawLine(linePen, 30, 100, pagewidth - 10, 100)
        End Using

        ' Logo comes from the data folder; any load failure is swallowed, so the report prints
        ' without it.
        Try
            Dim img As System.Drawing.Bitmap
            img = New System.Drawing.Bitmap(FileHelper.DataFolder & "logo.png")
            If Not IsNothing(img) Then
                e.Graphics.DrawImage(img, 100, 30, 100, 50)
                img.Dispose()
            End If
        Catch ex As Exception

        End Try
        ' Eleven label rows start at y = 113.6 + 15 = 128.6 and step by 18, so the last is at
        ' 308.6, inside the first box, which ends at 360.8.
        Dim linespacing As Integer = 15
        Dim rowheight As Integer = 18
        Dim ypos As Integer = linespacing


        ReportHelper.DrawLeftBoldText(g, "Customer:", 10, 50, boxheight / 2 + ypos)
        ypos = ypos + rowheight
        ReportHelper.DrawLeftBoldText(g, "Farm:", 10, 50, boxheight / 2 + ypos)


        ypos = ypos + rowheight
        ReportHelper.DrawLeftBoldText(g, "Field:", 10, 50, boxheight / 2 + ypos)

        ypos = ypos + rowheight
        ReportHelper.DrawLeftBoldText(g, "Sample Date:", 10, 50, boxheight / 2 + ypos)

        ypos = ypos + rowheight
        ReportHelper.DrawLeftBoldText(g, "Field Size (ha):", 10, 50, boxheight / 2 + ypos)

        ypos = ypos + rowheight
        ReportHelper.DrawLeftBoldText(g, "Lime Product:", 10, 50, boxheight / 2 + ypos)

        ypos = ypos + rowheight
        ReportHelper.DrawLeftBoldText(g, "Target pH:", 10, 50, boxheight / 2 + ypos)

        ypos = ypos + rowheight
        ReportHelper.DrawLeftBoldText(g, "Minimum pH:", 10, 50, boxheight / 2 + ypos)

        ypos = ypos + rowheight
        ReportHelper.DrawLeftBoldText(g, "Maximum pH:", 10, 50, boxheight / 2 + ypos)

        ypos = ypos + rowheight
        ReportHelper.DrawLeftBoldText(g, "Average pH:", 10, 50, boxheight / 2 + ypos)

        ypos = ypos + rowheight
        ReportHelper.DrawLeftBoldText(g, "Total Lime:", 10, 50, boxheight / 2 + ypos)


        ' Reset so each value sits on the same row as its label, offset to x = 140.
        ypos = linespacing
        ReportHelper.DrawLeftText(g, CustomerName, 10, 140, boxheight / 2 + ypos)

        ypos = ypos + rowheight
        ReportHelper.DrawLeftText(g, FarmName, 10, 140, boxheight / 2 + ypos)

        ypos = ypos + rowheight
        ReportHelper.DrawLeftText(g, FieldName, 10, 140, boxheight / 2 + ypos)

        ypos = ypos + rowheight
        ReportHelper.DrawLeftText(g, SamplePlanDate, 10, 140, boxheight / 2 + ypos)

        ypos = ypos + rowheight
        ReportHelper.DrawLeftText(g, FieldSize, 10, 140, boxheight / 2 + ypos)

        ypos = ypos + rowheight
        ReportHelper.DrawLeftText(g, LimeProduct, 10, 140, boxheight / 2 + ypos)

        ypos = ypos + rowheight
        ReportHelper.DrawLeftText(g, TargetpH, 10, 140, boxheight / 2 + ypos)

        ypos = ypos + rowheight
        ReportHelper.DrawLeftText(g, MinpH, 10, 140, boxheight / 2 + ypos)

        ypos = ypos + rowheight
        ReportHelper.DrawLeftText(g, MaxpH, 10, 140, boxheight / 2 + ypos)

        ypos = ypos + rowheight
        ReportHelper.DrawLeftText(g, AveragepH, 10, 140, boxheight / 2 + ypos)

        ypos = ypos + rowheight
        ReportHelper.DrawLeftText(g, TotalLime, 10, 140, boxheight / 2 + ypos)

        Try
            Dim img As System.Drawing.Bitmap
            img = New System.Drawing.Bitmap(phFilename)
            If Not IsNothing(img) Then
                ' Square image of side 187.2 at y = 390.8, which is 20 below boxtop2, leaving room
                ' for the heading at boxtop2 + 10.
                g.DrawImage(img, 40, boxheight + boxheight / 2 + 50, boxheight - 40, boxheight - 40)
                img.Dispose()
            End If
        Catch ex As Exception

        End Try

        ' Centred on x = 223.25, the middle of the left boxes; the legend sits to the right of the
        ' map at x = 300.
        ReportHelper.DrawCenterText(g, "pH Map", 10, boxwidth / 2 + 40, boxtop2 + 10, True)
        DrawpHLegend(g, phFilename, boxwidth, boxheight, boxtop2)

        Try
            Dim img As System.Drawing.Bitmap
            img = New System.Drawing.Bitmap(LimeFilename1)
            If Not IsNothing(img) Then
                ' Lime maps start 30 below their box top, lower than the pH map, to fit the
                ' heading plus the legend's unit line.
                g.DrawImage(img, 40, boxtop3 + 30, boxheight - 40, boxheight - 40)
                img.Dispose()
            End If
        Catch ex As Exception

        End Try
        ReportHelper.DrawCenterText(g, "Lime Map Year 1", 10, boxwidth / 2 + 40, boxtop3 + 10, True)

        Try
            ' Legend read or drawing errors are swallowed here, so a missing legend file leaves
            ' only the map.
            DrawLimeLegend(g, LimeFilename1, boxwidth, boxheight, boxtop3)
        Catch ex As Exception

        End Try

        Try
            Dim img As System.Drawing.Bitmap
            img = New System.Drawing.Bitmap(LimeFilename2)
            If Not IsNothing(img) Then
                g.DrawImage(img, 40, boxtop4 + 30, boxheight - 40, boxheight - 40)
                img.Dispose()
            End If
        Catch ex As Exception

        End Try
        ReportHelper.DrawCenterText(g, "Lime Map Year 2", 10, boxwidth / 2 + 40, boxtop4 + 10, True)
        Try
            DrawLimeLegend(g, LimeFilename2, boxwidth, boxheight, boxtop4)
        Catch ex As Exception

        End Try

        'Sample ID and pH
        If CustomerData.SampleResults.Count < 42 Then
            ' Up to 41 samples fit one column. With 42 or more, indexes 0 to 41 fill the first
            ' column and the rest start again at row 0 in a second column 120 to the right.
            ' Example: 50 samples put 42 to 49 on rows 0 to 7. Row i sits at y = 173.6 + 20i, so
            ' row 41 is at 993.6.
            ReportHelper.DrawCenterText(g, "Sample Results", 10, pagewidth / 2 + boxwidth / 2 + 40, boxheight / 2 + 20, True)
            ReportHelper.DrawCenterText(g, "Sample Id", 10, pagewidth / 2 + 80, boxheight / 2 + 40, True)
            ReportHelper.DrawCenterText(g, "pH", 10, pagewidth / 2 + 150, boxheight / 2 + 40, True)
            For i = 0 To CustomerData.SampleResults.Count - 1
                ReportHelper.DrawLeftText(g, CustomerData.SampleResults(i).SampleRef.ToString, 10, pagewidth / 2 + 80, boxheight / 2 + 60 + i * 20)
                ReportHelper.DrawLeftText(g, CustomerData.SampleResults(i).SamplePhValue.ToString, 10, pagewidth / 2 + 140, boxheight / 2 + 60 + i * 20)
            Next
        Else
            ReportHelper.DrawCenterText(g, "Sample Results", 10, pagewidth / 2 + boxwidth / 2 + 40, boxheight / 2 + 20, True)
            ReportHelper.DrawCenterText(g, "Sample Id", 10, pagewidth / 2 + 80, boxheight / 2 + 40, True)
            ReportHelper.DrawCenterText(g, "pH", 10, pagewidth / 2 + 150, boxheight / 2 + 40, True)
            ReportHelper.DrawCenterText(g, "Sample Id", 10, pagewidth / 2 + 220, boxheight / 2 + 40, True)
            ReportHelper.DrawCenterText(g, "pH", 10, pagewidth / 2 + 290, boxheight / 2 + 40, True)

            For i = 0 To 41
                ReportHelper.DrawLeftText(g, CustomerData.SampleResults(i).SampleRef.ToString, 10, pagewidth / 2 + 80, boxheight / 2 + 60 + i * 20)
                ReportHelper.DrawLeftText(g, CustomerData.SampleResults(i).SamplePhValue.ToString, 10, pagewidth / 2 + 140, boxheight / 2 + 60 + i * 20)
            Next

            For i = 42 To CustomerData.SampleResults.Count - 1
                ReportHelper.DrawLeftText(g, CustomerData.SampleResults(i).SampleRef.ToString, 10, pagewidth / 2 + 200, boxheight / 2 + 60 + (i - 42) * 20)
                ReportHelper.DrawLeftText(g, CustomerData.SampleResults(i).SamplePhValue.ToString, 10, pagewidth / 2 + 260, boxheight / 2 + 60 + (i - 42) * 20)
            Next
        End If

        ' Everything is drawn on one page.
        e.HasMorePages = False

    End Sub
    ''' <summary>
    ''' Draws one 12-unit colour swatch per legend colour at x = 300, with its label at x = 320,
    ''' under a kg/ha heading. The loop indexes legend.text by the colour index, so text needs at
    ''' least as many entries as colors.
    ''' </summary>
    Private Sub DrawLimeLegend(ByVal g As Graphics, ByVal LimeFilename As String, ByVal boxwidth As Single, ByVal boxheight As Single, ByVal boxtop As Single)


        Dim legend As New SnapshotLegend(False)
        legend.ReadLegend(legend.LegendFileNameFromFilename(LimeFilename))

        ReportHelper.DrawLeftText(g, "kg/ha", 7, 310, boxtop + 5)
        For c = 0 To legend.colors.Count - 1
            Using colorBrush As New SolidBrush(legend.colors(c))
                g.FillRectangle(colorBrush, 300, boxtop + 20 + c * 12, 12, 12)
            End Using
            ReportHelper.DrawLeftText(g, legend.text(c).ToString, 7, 320, boxtop + 20 + c * 12)
        Next

    End Sub

    ''' <summary>
    ''' Same scheme as DrawLimeLegend but with 14-unit swatches from boxtop + 10 and no unit
    ''' heading; the value drawn for each swatch comes from legend.text at the same index.
    ''' </summary>
    Private Sub DrawpHLegend(ByVal g As Graphics, ByVal phFilename As String, ByVal boxwidth As Single, ByVal boxheight As Single, ByVal boxtop As Single)


        Dim legend As New SnapshotLegend(False)
        legend.ReadLegend(legend.LegendFileNameFromFilename(phFilename))


        For c = 0 To legend.colors.Count - 1
            Using colorBrush As New SolidBrush(legend.colors(c))
                g.FillRectangle(colorBrush, 300, boxtop + 10 + c * 14, 14, 14)
            End Using
            ReportHelper.DrawLeftText(g, legend.text(c).ToString, 7, 320, boxtop + 10 + c * 14)
        Next

    End Sub


    Private Sub frmSingleReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Keeps coordinates measured from the page rather than the margins before the preview
        ' first renders.
        PrintDocument1.OriginAtMargins = False
        dialog.UpdateSizeAndPosition()

    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnPrint.Click
        ' Asks for the newer style of print dialog.
        PrintDialog1.UseEXDialog = True
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' StandardPrintController prints without the progress dialog that the default
            ' controller shows.
            PrintDocument1.PrintController = New Printing.StandardPrintController()
            PrintDocument1.Print()
        End If
        ' The form closes whether or not the user confirmed printing.
        Me.Close()
    End Sub


    Private Sub btnZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnZoomIn.Click
        ' Each click doubles or halves the preview zoom, with no limit in either direction.
        PrintPreviewControl1.Zoom *= 2
    End Sub

    Private Sub btnZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnZoomOut.Click
        PrintPreviewControl1.Zoom /= 2
    End Sub

End Class
