''' <summary>
''' Previews and prints a farm boundary report from BoundaryFieldList, BoundaryTotalSize and
''' BoundaryFarmName. PrintPage draws one page per call: title, date, logo and table rows. The first
''' page also carries the map image, and the page holding the last row carries the total. PageNumber
''' is shared state. It is reset on Load and before printing, advanced after each page, and used
''' both to choose rows and to show the page count. The Previous and Next buttons move
''' PrintPreviewControl1.StartPage through the rendered pages.
''' </summary>
Public Class frmBoundaryReport

    Private printAction As Printing.PrintAction = Printing.PrintAction.PrintToFile

    Public BoundaryFieldList As New List(Of BoundaryReportField)
    Public BoundaryTotalSize As Double
    Public BoundaryFarmName As String
    Private PageNumber As Int16 = 1
    Public dialog As New ModalHelper(Me) With {.anchorScope = frmMain}

    Private Sub frmBoundaryReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        '--- Reset page number
        PageNumber = 1
        ResizeControls()
        PrintPreviewControl1.AutoZoom = True

        dialog.UpdateSizeAndPosition()

    End Sub

    Private Sub frmBoundaryReport_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        ResizeControls()

    End Sub

    Private Sub PrintDocument1_BeginPrint(sender As Object, e As Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint

        ' Records whether this run renders the preview or a printer, because PrintPage offsets the
        ' origin only for preview.
        printAction = e.PrintAction

        ' With OriginAtMargins False, drawing coordinates start at the printable area's top-left
        ' rather than at the margins.
        PrintDocument1.OriginAtMargins = False
        '--- Portrait
        PrintDocument1.DefaultPageSettings.Landscape = False

        ' Applies the printer chosen in the print dialog at the start of each print run.
        PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings

    End Sub

    Private Sub PrintDocument1_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Dim g As Graphics = e.Graphics
        Dim marginBounds As RectangleF = e.MarginBounds
        Dim pageBounds As RectangleF = e.PageSettings.PrintableArea

        '--- Printed the preview page, the location of origin is always (0, 0)
        If printAction = Printing.PrintAction.PrintToPreview Then
            g.TranslateTransform(pageBounds.X, pageBounds.Y)
        End If

        ' Layout uses fixed coordinates. The map is a 760-unit square, which is the page width
        ' minus 30 on each side.
        Dim pagewidth As Single = 820

        Dim imageArea As Single = pagewidth - 60

        '--- Draw Title
        ReportHelper.DrawCenterText(g, "Farm Boundary Report", 24, pagewidth / 2, 30, True)
        '--- Draw Content
        ReportHelper.DrawCenterText(g, "Report Date: " + Now().ToShortDateString, 10, pagewidth / 2, 70, False)

        Using linePen As New Pen(Color.Black, 2)
            g.DrawLine(linePen, 30, 100, pagewidth - 30, 100)
        End Using

        '--- Draw logo
        Try
            ' A missing or unreadable logo throws; the exception is swallowed, and the page prints
            ' without it.
            Dim mylogo As Bitmap = New Bitmap(FileHelper.DataFolder + "logo.png")
            If Not IsNothing(mylogo) Then
                e.Graphics.DrawImage(mylogo, 100, 30, 100, 50)
                mylogo.Dispose()
            End If
        Catch ex As Exception

        End Try

        Dim rowStart As Int16 = 0
        Dim rowEnd As Int16 = 0

        Dim rowsPerPage As Int16 = 10
        Dim canPrintMoreRows As Boolean = False

        ' Fewer than 10 rows fit on one page. Otherwise page 1 holds rows 0-9 and later pages hold
        ' 48 each. For example, with 60 rows: page 1 holds 0-9, page 2 holds 10-57 (48*0+10 to
        ' 10+48-1), and page 3 holds 58-59.
        If BoundaryFieldList.Count < rowsPerPage Then
            rowStart = 0
            rowEnd = BoundaryFieldList.Count - 1
            canPrintMoreRows = False
        Else
            '--- First Page
            If PageNumber > 1 Then rowsPerPage = 48

            rowStart = If(PageNumber = 0, 0, rowsPerPage * (PageNumber - 2) + 10)
            rowEnd = 10 + rowsPerPage * (PageNumber - 1) - 1

            ' Clamps to the last index; exactly 10 rows gives rowEnd 9, which ends on page 1.
            If rowEnd >= BoundaryFieldList.Count - 1 Then
                rowEnd = BoundaryFieldList.Count - 1
                canPrintMoreRows = False
            Else
                canPrintMoreRows = True
            End If

        End If

        '--- Draw Map
        If rowStart = 0 Then
            Try
                Dim mymap As Bitmap = New Bitmap(FileHelper.DataFolder + "map.png")
                e.Graphics.DrawImage(mymap, 30, 120, imageArea, imageArea)
                mymap.Dispose()
            Catch ex As Exception

            End Try
        End If

        Dim recY As Long
        recY = If(rowStart = 0, 130 + imageArea, 130)

        '--- Draw Farm Name
        ReportHelper.DrawCenterText(g, "Farm: " + BoundaryFarmName, 16, (pagewidth / 2), (recY - 5), True)

        '--- Draw Table Header
        g.DrawLine(Pens.Black, 100, recY + 19, pagewidth - 100, recY + 19)

        recY = recY + 20

        ReportHelper.DrawLeftText(g, "No.", 10, 120, recY)
        ReportHelper.DrawLeftText(g, "Field Name", 10, 250, recY)
        ReportHelper.DrawLeftText(g, "Boundary Size (ha)", 10, 550, recY)
        g.DrawLine(Pens.Black, 100, recY - 1, 100, recY + 19)
        g.DrawLine(Pens.Black, 230, recY - 1, 230, recY + 19)
        g.DrawLine(Pens.Black, 530, recY - 1, 530, recY + 19)
        g.DrawLine(Pens.Black, pagewidth - 100, recY - 1, pagewidth - 100, recY + 19)
        g.DrawLine(Pens.Black, 100, recY + 19, pagewidth - 100, recY + 19)

        recY = recY + 20

        For row As Int16 = rowStart To rowEnd
            ReportHelper.DrawLeftText(g, BoundaryFieldList(row).FieldNumber.ToString, 10, 120, recY)
            ReportHelper.DrawLeftText(g, BoundaryFieldList(row).FieldName, 10, 250, recY)
            ' Sizes show three decimals, e.g. 12.34567 prints as 12.346.
            ReportHelper.DrawLeftText(g, Math.Round(BoundaryFieldList(row).FieldSize, 3).ToString, 10, 550, recY)
            g.DrawLine(Pens.Black, 100, recY - 1, 100, recY + 19)
            g.DrawLine(Pens.Black, 230, recY - 1, 230, recY + 19)
            g.DrawLine(Pens.Black, 530, recY - 1, 530, recY + 19)
            g.DrawLine(Pens.Black, pagewidth - 100, recY - 1, pagewidth - 100, recY + 19)
            g.DrawLine(Pens.Black, 100, recY + 19, pagewidth - 100, recY + 19)
            recY = recY + 20
        Next

        ' The total appears only on the page holding the last row. An empty list gives rowEnd -1,
        ' which equals Count-1, so the total still prints under an empty table.
        If rowEnd = BoundaryFieldList.Count - 1 Then
            ReportHelper.DrawCenterText(g, "Total Area (ha): " + Math.Round(BoundaryTotalSize, 3).ToString, 12, pagewidth / 2, recY, True)
        End If


        e.HasMorePages = canPrintMoreRows
        ' PageNumber ends one past the number of pages drawn, which UpdatePageNumber relies on.
        PageNumber += 1


        '--- Update page number
        UpdatePageNumber()

    End Sub

    Private Sub frmBoundaryReport_Invalidated(sender As Object, e As InvalidateEventArgs) Handles Me.Invalidated

        '--- Reset origin
        PrintDocument1.OriginAtMargins = False

    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click

        ' The preview already advanced PageNumber, so it is reset for row selection to start again
        ' at page 1.
        PageNumber = 1

        PrintDialog1.UseEXDialog = True
        If PrintDialog1.ShowDialog = DialogResult.OK Then
            PrintDocument1.Print()
        End If

        ' The form closes whether or not the dialog was confirmed.
        Me.Close()

    End Sub

    Private Sub btnZoomIn_Click(sender As Object, e As EventArgs) Handles btnZoomIn.Click

        ' Each click doubles or halves the zoom, e.g. 1.0 to 2.0. Setting Zoom also switches off
        ' the AutoZoom set on Load.
        PrintPreviewControl1.Zoom *= 2

    End Sub

    Private Sub btnZoomOut_Click(sender As Object, e As EventArgs) Handles btnZoomOut.Click

        PrintPreviewControl1.Zoom /= 2

    End Sub

    Private Sub ResizeControls()

        ' Keeps the buttons 70 units above the form's bottom edge and fits the preview above them;
        ' called on Load and Resize.
        btnPrint.Top = Me.Height - 70
        btnZoomIn.Top = Me.Height - 70
        btnZoomOut.Top = Me.Height - 70
        PrintPreviewControl1.Height = Me.Height - 75

    End Sub

    Private Sub UpdatePageNumber()
        ' StartPage is zero-based, hence +1, and PageNumber-1 is the page count. For example,
        ' three pages drawn leave PageNumber at 4, shown as "1/3".
        lblPageNumber.Text = (PrintPreviewControl1.StartPage + 1).ToString + "/" + (PageNumber - 1).ToString
    End Sub

    Private Sub btnPrevious_Click(sender As Object, e As EventArgs) Handles btnPrevious.Click
        If PrintPreviewControl1.StartPage = 0 Then Exit Sub
        PrintPreviewControl1.StartPage -= 1

        UpdatePageNumber()
    End Sub

    Private Sub btnNextPage_Click(sender As Object, e As EventArgs) Handles btnNextPage.Click
        If PrintPreviewControl1.StartPage = PageNumber - 1 Then Exit Sub
        PrintPreviewControl1.StartPage += 1

        UpdatePageNumber()
    End Sub


    Private Sub PrintDocument1_EndPrint(sender As Object, e As Printing.PrintEventArgs) Handles PrintDocument1.EndPrint

        ' Refreshes the label once the whole run has finished and PageNumber holds its final
        ' value.
        UpdatePageNumber()

    End Sub
End Class
