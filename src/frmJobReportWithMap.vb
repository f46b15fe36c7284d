Imports System.Drawing.Printing
''' <summary>
''' Print preview of the map captured from the main map (DataFolder mapreport.png) with the jobs
''' ticked in the job list: when each ended, its type, layer, operator and size.
''' frmJobReportWithVRTMap adds each VRT's rates.
''' </summary>
Public Class frmJobReportWithMap
    ''' <summary>
    ''' Sizes and places the dialog against frmMain when the form loads.
    ''' </summary>
    Public dialog As ModalHelper = New ModalHelper(Me) With {.anchorScope = frmMain}
    ''' <summary>
    ''' BeginPrint overwrites this for every print or preview run, so PrintPage can tell whether it
    ''' is drawing into the on-screen preview.
    ''' </summary>
    Dim currentPrintAction As Printing.PrintAction = System.Drawing.Printing.PrintAction.PrintToFile
    ''' <summary>
    ''' The ticked jobs; frmMain empties and refills it before each report.
    ''' </summary>
    Public SelectedJobGuids As New List(Of String)

    ''' <summary>
    ''' Every position on the page is laid out against this fixed size, not the printer's page
    ''' bounds; centred text sits at pagewidth / 2 = 396.5.
    ''' </summary>
    Protected Const pagewidth As Single = 793
    Protected Const pageheight As Single = 1136

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        currentPrintAction = e.PrintAction
        PrintDocument1.OriginAtMargins = False
        PrintDocument1.DefaultPageSettings.Landscape = False
        ' Printing uses whatever printer and options were last chosen in the print dialog.
        PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
    End Sub

    ''' <summary>
    ''' One page: the field, the square map and a row for each ticked job of CustomerData.Jobs.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim g As Graphics = e.Graphics
        ' Only the preview is shifted, by the printable area's X and Y offsets, so that it places
        ' items as a real printer does.
        If currentPrintAction = System.Drawing.Printing.PrintAction.PrintToPreview Then
            g.TranslateTransform(e.PageSettings.PrintableArea.X, e.PageSettings.PrintableArea.Y)
        End If
        Dim state As CustomerState = CustomerStore.GetState()

        ' The title is the form's caption, so each report form prints its own title.
        ReportHelper.DrawCenterText(g, Me.Text, 24, pagewidth / 2, 30, True)
        ReportHelper.DrawCenterText(g, "Report Date: " + Now.ToShortDateString, 10, pagewidth / 2, 70, True)
        Using linePen As New Pen(Color.Black, 2)
            g.DrawLine(linePen, 30, 100, pagewidth - 10, 100)
        End Using
        ' The logo is optional; without the file, the header is drawn without it.
        If IO.File.Exists(FileHelper.DataFolder & "logo.png") Then
            Using img As New Bitmap(FileHelper.DataFolder & "logo.png")
                g.DrawImage(img, 100, 30, 100, 50)
            End Using
        End If

        Dim labels As String() = {"Customer:", "Farm:", "Field:"}
        ' A customer, farm and field must be selected in the store, because their names are read
        ' here.
        Dim values As String() = {state.selectedCustomer.CompanyName, state.selectedFarm.Name, state.selectedField.Name}
        ' The rows are 18 apart, at y = 115, 133 and 151.
        For i = 0 To labels.Length - 1
            ReportHelper.DrawLeftBoldText(g, labels(i), 10, 50, 115 + i * 18)
            ReportHelper.DrawLeftText(g, values(i), 10, 150, 115 + i * 18)
        Next

        Dim mapside As Single = 560
        ' The square's left edge is (793 - 560) / 2 = 116.5, and its bottom edge is at 180 + 560 =
        ' 740, just above the headings at 760.
        g.DrawRectangle(Pens.Black, (pagewidth - mapside) / 2, 180, mapside, mapside)
        If IO.File.Exists(FileHelper.DataFolder & "mapreport.png") Then
            Using img As New Bitmap(FileHelper.DataFolder & "mapreport.png")
                g.DrawImage(img, (pagewidth - mapside) / 2, 180, mapside, mapside)
            End Using
        End If

        Dim headings As String() = {"Date", "Type", "Layer", "Operator", "Size (ha)"}
        ' The five columns are 140 apart, at x = 50, 190, 330, 470 and 610.
        For h = 0 To headings.Length - 1
            ReportHelper.DrawLeftBoldText(g, headings(h), 9, 50 + h * 140, 760)
        Next
        Dim y As Single = 780
        ' Rows follow the order of SelectedJobGuids, and any guid not found in CustomerData is
        ' skipped.
        For Each jobGuid As String In SelectedJobGuids
            Dim job As Job = CustomerData.FindJobByGuid(jobGuid)
            If job Is Nothing Then Continue For
            ' The size is rounded to three places, so 12.34567 prints as 12.346.
            Dim cells As String() = {job.EndOfJob.ToShortDateString, job.OperationType, job.LayerName, job.OperatorName, Math.Round(job.JobSize, 3).ToString}
            For h = 0 To cells.Length - 1
                ReportHelper.DrawLeftText(g, cells(h), 9, 50 + h * 140, y)
            Next
            ' With the base DrawJobDetails, rows land 16 apart, at y = 780, 796 and so on.
            y = DrawJobDetails(g, job, y + 16)
        Next

        ' The report is always a single page.
        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' Anything drawn under a job's row; returns the y of the next row.
    ''' </summary>
    Protected Overridable Function DrawJobDetails(g As Graphics, job As Job, y As Single) As Single
        ' The base report draws nothing under a row, so the y it was given is the y of the next
        ' row.
        Return y
    End Function

    Private Sub frmJobReportWithMap_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PrintDocument1.OriginAtMargins = False
        dialog.UpdateSizeAndPosition()
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        PrintDialog1.UseEXDialog = True
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' StandardPrintController prints without the progress dialog that PrintDocument shows
            ' by default.
            PrintDocument1.PrintController = New Printing.StandardPrintController()
            PrintDocument1.Print()
        End If
        ' The form closes whether or not the user confirmed printing.
        Me.Close()
    End Sub

    Private Sub btnZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoomIn.Click
        ' Each click doubles or halves the zoom, so 1 becomes 2 and then 4.
        PrintPreviewControl1.Zoom *= 2
    End Sub

    Private Sub btnZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoomOut.Click
        PrintPreviewControl1.Zoom /= 2
    End Sub

End Class
