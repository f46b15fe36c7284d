' Lets the user tick fields of the selected farm, shows their boundaries on a satellite map, and
' writes a PDF report with the map and a table of fields. Init must run before the form loads,
' because Load reads the start position and zoom that Init stores. Each check change redraws the
' map overlays and enables or disables the run button. Running the report captures the map into a
' bitmap, builds the PDF in the temp folder, opens it in the viewer if the save worked, and closes
' the dialog.
Imports System.ComponentModel
Imports System.IO
Imports System.Drawing.Printing
Imports GMap.NET
Imports NetTopologySuite.Geometries

Public Class FarmBoundaryReportDialog

    ''' <summary>
    ''' Centers the dialog over the main form; Load calls UpdateSizeAndPosition on it before doing
    ''' anything else.
    ''' </summary>
    Public dialog As ModalHelper = New ModalHelper(Me) With {
     .anchorScope = frmMain,
     .anchorPoint = AnchorPoint.MIDDLE_CENTER
     }

    ''' <summary>
    ''' Holds one entry per field of the selected farm, in the farm's order; these objects are the
    ''' items of the checked list box.
    ''' </summary>
    Dim fields As List(Of FieldBasicBoundary) = New List(Of FieldBasicBoundary)
    Dim selectedFieldGuids As List(Of String) = New List(Of String)
    Dim mapReport As List(Of FarmpHMapReport) = New List(Of FarmpHMapReport)
    ''' <summary>
    ''' Map wrapper whose control is placed inside MapPanel on Load and later rendered into
    ''' BoundaryMapBmp.
    ''' </summary>
    Private WithEvents mapDisplay As MapFarmReport = New MapFarmReport()
    ''' <summary>
    ''' Created once on Load at MapPanel's size, overwritten by each run with the map image, then
    ''' scaled into the PDF.
    ''' </summary>
    Private BoundaryMapBmp As Bitmap
    ''' <summary>
    ''' BuildPDF sets this to true only after Save returns without an exception; the run handler
    ''' opens the viewer only when it is true.
    ''' </summary>
    Private reportSaved As Boolean

    ''' <summary>
    ''' Holds the position from Init; it is used to start the map and to reset it when no field is
    ''' checked.
    ''' </summary>
    Private startPoint As PointLatLng = New PointLatLng()
    Private startZoom As Double

    ''' <summary>
    ''' The run button stays disabled until a field is checked; with no fields the list is hidden
    ''' and an error is shown, but the map is still set up.
    ''' </summary>
    Private Sub FarmBoundaryReportDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        dialog.UpdateSizeAndPosition()

        RunReportButton.Enabled = False

        PoplateFields()

        If (fields.Count = 0) Then
            ShowError("There are no fields for this farm.")
        Else
            BuildFieldList()
        End If

        mapDisplay.StartPos = startPoint
        ' The map's start zoom takes an integer, so a fractional zoom is rounded here, while the
        ' reset path assigns the full Double.
        mapDisplay.StartZoom = CInt(startZoom)
        mapDisplay.InitEvents()
        mapDisplay.Init(MapPanel.Width, MapPanel.Height, MapType.Satellite)
        MapPanel.Controls.Add(mapDisplay.Map)

        BoundaryMapBmp = New Bitmap(MapPanel.Width, MapPanel.Height)
    End Sub

    ''' <summary>
    ''' Copies latitude and longitude into the existing point; call this before showing the dialog,
    ''' since Load uses these values.
    ''' </summary>
    Public Sub Init(startP As PointLatLng, startZ As Double)
        startPoint.Lat = startP.Lat
        startPoint.Lng = startP.Lng
        startZoom = startZ

    End Sub

    ''' <summary>
    ''' Builds one entry per farm field, numbered from 1 in the farm's field order.
    ''' </summary>
    Private Sub PoplateFields()
        Dim kv0 = CustomerStore.GetState().selectedFarm.Guid
        Dim farm As Farm = CustomerStore.GetState().selectedFarm

        Dim FieldIndex As Integer = 1
        For Each field As Field In farm.Fields
            Dim fieldBound As FieldBasicBoundary = New FieldBasicBoundary
            fieldBound.Guid = New Guid(field.Guid)
            fieldBound.Name = field.Name
            fieldBound.Size = field.sizeCropArea
            fieldBound.Index = FieldIndex
            fields.Add(fieldBound)
            FieldIndex = FieldIndex + 1
        Next field

    End Sub

    Private Sub BuildFieldList()
        ' The list shows each item's DisplayName; items are added unchecked, so the report starts
        ' with an empty selection.
        CheckedListBoxOfFields.DisplayMember = "DisplayName"
        CheckedListBoxOfFields.ValueMember = "Value"
        CheckedListBoxOfFields.Items.Clear()

        For Each fld In fields
            Me.CheckedListBoxOfFields.Items.Add(fld, False)
        Next
    End Sub

    ''' <summary>
    ''' Hides the list and disables the run button, so no report can be started once the message is
    ''' shown.
    ''' </summary>
    Private Sub ShowError(ErrorText As String)
        CheckedListBoxOfFields.Visible = False
        RunReportButton.Enabled = False

        ErrorLabel.Text = ErrorText
        ErrorLabel.Visible = True
    End Sub

    ''' <summary>
    ''' Runs after any check change; with nothing checked it removes the "Boundary" overlays and
    ''' returns the map to the start view, otherwise it redraws all checked boundaries.
    ''' </summary>
    Private Sub CheckBoxUpdated()

        If (CheckedListBoxOfFields.CheckedItems.Count() = 0) Then

            ' reset the map
            mapDisplay.ClearOverlays("Boundary")
            mapDisplay.Map.Position = startPoint
            mapDisplay.Map.Zoom = startZoom

            RunReportButton.Enabled = False
        Else

            ' update map to show the selected fields
            BuildBoundaryMaps()

            RunReportButton.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Refreshing on selection change as well keeps the map in step when a click changes the
    ''' selected item.
    ''' </summary>
    Private Sub CheckedListBoxOfFields_SelectedValueChanged(sender As Object, e As EventArgs) Handles CheckedListBoxOfFields.SelectedValueChanged
        CheckBoxUpdated()
    End Sub

    Private Sub CheckedListBoxOfFields_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles CheckedListBoxOfFields.ItemCheck
        ' ItemCheck is raised before the check state changes, so the refresh runs afterwards.
        BeginInvoke(New MethodInvoker(AddressOf CheckBoxUpdated))
    End Sub


    ''' <summary>
    ''' Clears every overlay and redraws from scratch, numbering each checked field by its position
    ''' in CheckedItems plus one; the PDF table uses the same order, so map label 1 and table row 1
    ''' are the same field.
    ''' </summary>
    Private Sub BuildBoundaryMaps()
        mapDisplay.ClearAllOverlays()

        For index As Long = 0 To CheckedListBoxOfFields.CheckedItems.Count() - 1

            Dim fld As FieldBasicBoundary = CType(CheckedListBoxOfFields.CheckedItems.Item(CInt(index)), FieldBasicBoundary)

            mapDisplay.AddFieldBoundaryForFarmBoundaryReport(fld.Guid.ToString(), index + 1)
        Next

        ' Fits the view to the combined extent of the boundaries just added.
        mapDisplay.ZoomToExtents(mapDisplay.getExtents)
    End Sub

    ''' <summary>
    ''' Draws a frame that starts two margins down and one margin in from each side and ends one
    ''' margin above the bottom. It adds a rule one inner-width below the frame's top, which marks
    ''' off a square as wide as the content.
    ''' </summary>
    Private Sub DrawLayout(ByVal doc As C1.C1Pdf.C1PdfDocument, ByVal pageWidth As Single, ByVal pageHeight As Single, ByVal margin As Single)
        doc.DrawRectangle(New Pen(Color.Black), margin, margin * 2, pageWidth - (margin * 2), pageHeight - (margin * 3))
        doc.DrawLine(New Pen(Color.Black), margin, (margin * 2) + (pageWidth - (margin * 2)), pageWidth - margin, (margin * 2) + (pageWidth - (margin * 2)))
    End Sub

    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
        Me.Close()
    End Sub

    Private Sub SelectAllButton_Click(sender As Object, e As EventArgs) Handles SelectAllButton.Click
        For I As Integer = 0 To CheckedListBoxOfFields.Items.Count() - 1
            CheckedListBoxOfFields.SetItemCheckState(I, CheckState.Checked)
        Next
        ' Refreshes the map and button at once after every item's state has been set.
        CheckBoxUpdated()
    End Sub

    Private Sub SelectNoneButton_Click(sender As Object, e As EventArgs) Handles SelectNoneButton.Click
        For I As Integer = 0 To CheckedListBoxOfFields.Items.Count() - 1
            CheckedListBoxOfFields.SetItemCheckState(I, CheckState.Unchecked)
        Next
        CheckBoxUpdated()
    End Sub
    ''' <summary>
    ''' Lays the page out top to bottom with a vertical cursor; the margin is 5% of the page width
    ''' and every other position is an offset from it.
    ''' </summary>
    Private Sub BuildPDF(ByVal reportFilename)
        Dim BoundaryReport As C1.C1Pdf.C1PdfDocument = New C1.C1Pdf.C1PdfDocument
        BoundaryReport.ImageQuality = C1.C1Pdf.ImageQualityEnum.High
        BoundaryReport.Landscape = False
        BoundaryReport.PaperKind = PaperKind.A4
        BoundaryReport.ViewerPreferences.FitWindow = True
        BoundaryReport.ViewerPreferences.PageMode = C1.C1Pdf.PageModeEnum.Automatic
        BoundaryReport.ViewerPreferences.PageLayout = C1.C1Pdf.PageLayoutEnum.SinglePage
        Dim pdfHeight As Single = BoundaryReport.PageRectangle.Height
        Dim pdfWidth As Single = BoundaryReport.PageRectangle.Width
        Dim margin As Double = pdfWidth * 0.05

        Dim farm As Farm = CustomerStore.GetState().selectedFarm

        PDFHelper.DrawLogo(BoundaryReport)
        PDFHelper.DrawCenterText(BoundaryReport, 18, Color.Black, "Farm Boundary Report", margin, "Arial", pdfWidth)
        PDFHelper.DrawCenterText(BoundaryReport, 9, Color.Black, "Report Date: " + Now.ToShortDateString, margin + 26, "Arial", pdfWidth)

        ' The title sits at the margin, the date 26 below it and this thick rule 50 below it,
        ' above the map square that starts 60 below the margin.
        BoundaryReport.DrawLine(New Pen(Color.Black, 2), margin, margin + 50, pdfWidth - margin, margin + 50)

        ' draw the map
        BoundaryReport.DrawImage(BoundaryMapBmp, New RectangleF(margin, margin + 60, pdfWidth - (margin * 2), pdfWidth - (margin * 2)), ContentAlignment.TopLeft, C1.C1Pdf.ImageSizeModeEnum.Scale)

        ' the farm
        Dim TextBlock As Long = margin + 70 + (pdfWidth - (margin * 2))
        ' For a page 600 wide: the margin is 30, the map square is 540 wide from 90 to 630, the
        ' farm name goes at 640 and the table header at 670. TextBlock is a Long, so fractional
        ' positions are rounded.
        PDFHelper.DrawCenterText(BoundaryReport, 18, Color.Black, "Farm: " + farm.Name, TextBlock, "Arial", pdfWidth)

        ' do the table of results
        TextBlock += +30

        BoundaryReport.DrawLine(New Pen(Color.Black, 1), margin, TextBlock, pdfWidth - margin, TextBlock)
        BoundaryReport.DrawString("No.", New Font("Arial", 10), New SolidBrush(Color.Black), New PointF(margin + 10, TextBlock))
        BoundaryReport.DrawString("Field Name", New Font("Arial", 10), New SolidBrush(Color.Black), New PointF(margin + 150, TextBlock))
        BoundaryReport.DrawString("Boundary Size (ha)", New Font("Arial", 10), New SolidBrush(Color.Black), New PointF(margin + 400, TextBlock))

        ' Column dividers sit at the left edge, at 140 and 390 past the margin, and at the right
        ' edge; each runs from one unit above the row to its bottom rule 15 below.
        BoundaryReport.DrawLine(New Pen(Color.Black, 1), margin, TextBlock - 1, margin, TextBlock + 15)
        BoundaryReport.DrawLine(New Pen(Color.Black, 1), margin + 140, TextBlock - 1, margin + 140, TextBlock + 15)
        BoundaryReport.DrawLine(New Pen(Color.Black, 1), margin + 390, TextBlock - 1, margin + 390, TextBlock + 15)
        BoundaryReport.DrawLine(New Pen(Color.Black, 1), pdfWidth - margin, TextBlock - 1, pdfWidth - margin, TextBlock + 15)

        BoundaryReport.DrawLine(New Pen(Color.Black, 1), margin, TextBlock + 15, pdfWidth - margin, TextBlock + 15)
        ' Each row takes 16 units: 15 of cell height plus the 1-unit rule.
        TextBlock = TextBlock + 16

        Dim Index As Long
        Dim totalArea = CDbl(0)
        ' Row numbers are Index + 1, which matches the labels that BuildBoundaryMaps places on the
        ' map.
        For Index = 0 To CheckedListBoxOfFields.CheckedItems.Count() - 1
            Dim fld As FieldBasicBoundary = CType(CheckedListBoxOfFields.CheckedItems.Item(CInt(Index)), FieldBasicBoundary)
            If Not fld Is Nothing Then
                BoundaryReport.DrawString((Index + 1).ToString, New Font("Arial", 10), New SolidBrush(Color.Black), New PointF(margin + 10, TextBlock))
                BoundaryReport.DrawString(fld.Name, New Font("Arial", 10), New SolidBrush(Color.Black), New PointF(margin + 150, TextBlock))
                ' Sizes are shown rounded to three decimals, so 12.34567 becomes 12.346; the total
                ' below adds up the unrounded sizes and rounds once.
                BoundaryReport.DrawString(Math.Round(fld.Size, 3).ToString, New Font("Arial", 10), New SolidBrush(Color.Black), New PointF(margin + 400, TextBlock))

                BoundaryReport.DrawLine(New Pen(Color.Black, 1), margin, TextBlock - 1, margin, TextBlock + 15)
                BoundaryReport.DrawLine(New Pen(Color.Black, 1), margin + 140, TextBlock - 1, margin + 140, TextBlock + 15)
                BoundaryReport.DrawLine(New Pen(Color.Black, 1), margin + 390, TextBlock - 1, margin + 390, TextBlock + 15)
                BoundaryReport.DrawLine(New Pen(Color.Black, 1), pdfWidth - margin, TextBlock - 1, pdfWidth - margin, TextBlock + 15)

                BoundaryReport.DrawLine(New Pen(Color.Black, 1), margin, TextBlock + 15, pdfWidth - margin, TextBlock + 15)
                TextBlock = TextBlock + 16
                totalArea += fld.Size
            End If
            ' Checked after each row against a fixed depth of 800; when passed, the table header
            ' is redrawn at the top margin of a new page and later rows continue beneath it.
            If TextBlock > 800 Then ' new page
                BoundaryReport.NewPage()
                TextBlock = margin
                BoundaryReport.DrawLine(New Pen(Color.Black, 1), margin, TextBlock, pdfWidth - margin, TextBlock)
                BoundaryReport.DrawString("No.", New Font("Arial", 10), New SolidBrush(Color.Black), New PointF(margin + 10, TextBlock))
                BoundaryReport.DrawString("Field Name", New Font("Arial", 10), New SolidBrush(Color.Black), New PointF(margin + 150, TextBlock))
                BoundaryReport.DrawString("Boundary Size (ha)", New Font("Arial", 10), New SolidBrush(Color.Black), New PointF(margin + 400, TextBlock))

                BoundaryReport.DrawLine(New Pen(Color.Black, 1), margin, TextBlock - 1, margin, TextBlock + 15)
                BoundaryReport.DrawLine(New Pen(Color.Black, 1), margin + 140, TextBlock - 1, margin + 140, TextBlock + 15)
                BoundaryReport.DrawLine(New Pen(Color.Black, 1), margin + 390, TextBlock - 1, margin + 390, TextBlock + 15)
                BoundaryReport.DrawLine(New Pen(Color.Black, 1), pdfWidth - margin, TextBlock - 1, pdfWidth - margin, TextBlock + 15)

                BoundaryReport.DrawLine(New Pen(Color.Black, 1), margin, TextBlock + 15, pdfWidth - margin, TextBlock + 15)
                TextBlock = TextBlock + 16

            End If
        Next
        ' The total is drawn at the cursor just below the last row, on whichever page that row
        ' ended.
        PDFHelper.DrawCenterText(BoundaryReport, 12, Color.Black, "Total Area (ha): " + Math.Round(totalArea, 3).ToString, TextBlock, "Arial", pdfWidth)

        ' Reset first so a failed save leaves it false; on failure the user gets a message and no
        ' viewer opens.
        reportSaved = False
        Try
            BoundaryReport.Save(reportFilename)
            reportSaved = True
        Catch ex As Exception
            MsgBox("Unable to write the PDF file. The file could be open in another program.")
        End Try
    End Sub

    ''' <summary>
    ''' Collects the checked field Guids, then renders the map and report only if at least one was
    ''' checked.
    ''' </summary>
    Private Sub RunReportButton_Click(sender As Object, e As EventArgs) Handles RunReportButton.Click
        Me.Cursor = Cursors.WaitCursor
        ' Lets the wait cursor paint before the PDF work blocks the UI thread.
        System.Windows.Forms.Application.DoEvents()


        For index As Long = 0 To CheckedListBoxOfFields.CheckedItems.Count() - 1

            Dim fld As FieldBasicBoundary = CType(CheckedListBoxOfFields.CheckedItems.Item(CInt(index)), FieldBasicBoundary)

            selectedFieldGuids.Add(fld.Guid.ToString())

        Next

        If (selectedFieldGuids.Count > 0) Then
            ' The file name is fixed, so each run overwrites the previous report in the temp
            ' folder.
            Dim reportFilename As String = FileHelper.TempFolder + "FarmMapReport.pdf"

            ' Captures the map as it is now shown, with the boundaries and zoom from the last
            ' check change, into the bitmap that BuildPDF embeds.
            mapDisplay.Map.DrawToBitmap(BoundaryMapBmp, New Rectangle(0, 0, MapPanel.Width, MapPanel.Height))

            BuildPDF(reportFilename)
            Me.Cursor = Cursors.Default
            ' The viewer opens only when saving succeeded and a file is at the path.
            If reportSaved AndAlso System.IO.File.Exists(reportFilename) Then
                ' Only the name passed to the viewer carries the farm name; the file on disk keeps
                ' the fixed temp name.
                Dim reportName As String = CustomerStore.GetState().selectedFarm.Name + "-FarmMap.pdf"
                PDFViewer.Init(reportFilename, reportName)
                PDFViewer.dialog.Open()
            End If
            ' The dialog closes whether or not the save succeeded.
            Me.Close()
        Else
            ' Reached only when no field is checked at the time of the click.
            ShowError("No data was returned from the server.")
        End If
    End Sub

End Class
