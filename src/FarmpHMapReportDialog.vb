' Lets the user check fields of the selected farm, previews their boundaries on a satellite map,
' then fetches pH report records for the checked fields. It renders a pH contour map and a lime
' map into bitmaps labelled with field names and writes a two-page A4 PDF, which opens in a
' viewer. Load reads startPoint and startZoom, which Init sets, to place the map. The map control,
' both bitmaps and totalLime1 are shared between steps: BuildpHMap must run first, because it
' stores each record's Extents, which BuildLimeMap reuses for labels, and BuildPDF needs both
' bitmaps.
Imports GMap.NET

Public Class FarmpHMapReportDialog

    ''' <summary>
    ''' Anchored to the middle centre of frmMain; Load calls UpdateSizeAndPosition before building
    ''' anything.
    ''' </summary>
    Public dialog As New ModalHelper(Me) With
        {
            .anchorScope = frmMain,
            .anchorPoint = AnchorPoint.MIDDLE_CENTER
        }

    ''' <summary>
    ''' Replaced wholesale by PoplateFields with the fields the web service returns for the selected
    ''' farm.
    ''' </summary>
    Private fields As New List(Of FieldBasic)
    ''' <summary>
    ''' Filled from the checked items when the report runs and sent as-is to the pH reporting
    ''' service.
    ''' </summary>
    Private selectedFieldGuids As New List(Of String)
    ''' <summary>
    ''' BuildPDF reads the first record's filenames for both legends, so it is only used after a
    ''' check that Count &gt; 0.
    ''' </summary>
    Private mapReport As New List(Of FarmpHMapReport)
    Private WithEvents mapDisplay As New MapFarmReport()
    ''' <summary>
    ''' Sized to MapPanel at load so the DrawToBitmap rectangle in the build methods covers the
    ''' whole bitmap.
    ''' </summary>
    Private pHMapBmp As Bitmap
    Private limeMapBmp As Bitmap
    ''' <summary>
    ''' View restored whenever no field is checked.
    ''' </summary>
    Private startPoint As New PointLatLng()
    Private startZoom As Double
    ''' <summary>
    ''' Sum of each record's TotalLime1, reset at the start of BuildLimeMap; BuildPDF divides it by
    ''' 1000 for tonnes.
    ''' </summary>
    Private totalLime1 As Double
    Private totalLime2 As Double


    Private Sub FarmpHMapReportDialog_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        dialog.UpdateSizeAndPosition()

        ' Stays disabled until at least one field is checked.
        RunReportButton.Enabled = False

        'now we want to populate the fields in the field select datagrid
        PoplateFields()

        ' With no fields, ShowError hides the list and shows the message instead.
        If fields.Count = 0 Then
            ShowError("There are no fields for this farm.")
        Else
            BuildFieldList()
        End If

        'Initialize and show the maps
        mapDisplay.StartPos = startPoint
        mapDisplay.StartZoom = startZoom
        mapDisplay.InitEvents()
        mapDisplay.Init(MapPanel.Width, MapPanel.Height, MapType.Satellite)

        MapPanel.Controls.Add(mapDisplay.Map)

        ' Both snapshots match the panel size, so the map image and the bitmap share pixel
        ' coordinates for label placement.
        pHMapBmp = New Bitmap(MapPanel.Width, MapPanel.Height)
        limeMapBmp = New Bitmap(MapPanel.Width, MapPanel.Height)

    End Sub

    ''' <summary>
    ''' Copies latitude and longitude into the existing startPoint rather than replacing it.
    ''' </summary>
    Sub Init(ByVal startP As PointLatLng, ByVal startZ As Double)
        startPoint.Lat = startP.Lat
        startPoint.Lng = startP.Lng
        startZoom = startZ
    End Sub

    Private Sub PoplateFields()
        Dim farmGUID As String = CustomerStore.GetState.selectedFarm.Guid
        fields = FieldForReportingWS.GetFieldsByFarmGUID(farmGUID)
    End Sub


    Private Sub BuildFieldList()
        ' Items are FieldBasic objects, so the list shows their DisplayName property.
        CheckedListBoxOfFields.DisplayMember = "DisplayName"
        CheckedListBoxOfFields.ValueMember = "Value"
        CheckedListBoxOfFields.Items.Clear()
        For Each field In fields
            CheckedListBoxOfFields.Items.Add(field, False)
        Next
    End Sub

    Private Sub ShowError(ErrorText As String)
        CheckedListBoxOfFields.Visible = False
        RunReportButton.Enabled = False
        ErrorLabel.Text = ErrorText
        ErrorLabel.Visible = True
    End Sub

    ''' <summary>
    ''' If nothing is checked, it removes the boundary overlay, restores the start view and disables
    ''' Run. Otherwise it redraws all checked boundaries.
    ''' </summary>
    Private Sub CheckBoxUpdated()
        If CheckedListBoxOfFields.CheckedItems.Count = 0 Then
            '!clear map!
            mapDisplay.ClearOverlays("Boundary")
            mapDisplay.Map.Position = startPoint
            mapDisplay.Map.Zoom = startZoom
            RunReportButton.Enabled = False
        Else
            BuildBoundaryMaps()
            RunReportButton.Enabled = True
        End If
    End Sub

    Private Sub CheckedListBoxOfFields_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles CheckedListBoxOfFields.SelectedValueChanged
        CheckBoxUpdated()
    End Sub

    Private Sub CheckedListBoxOfFields_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles CheckedListBoxOfFields.ItemCheck
        ' ItemCheck is raised before the check state changes, so the refresh runs afterwards.
        BeginInvoke(New MethodInvoker(AddressOf CheckBoxUpdated))
    End Sub

    ''' <summary>
    ''' Clears every boundary, then adds one per checked field and zooms to the combined extents of
    ''' what is on the map.
    ''' </summary>
    Private Sub BuildBoundaryMaps()
        'build list of loaded GUIDS to clear old ones
        mapDisplay.ClearOverlays("Boundary")

        For i As Long = 0 To CheckedListBoxOfFields.CheckedItems.Count - 1
            'might just have to pass in each field 1 by 1
            Dim currentField As FieldBasic = CheckedListBoxOfFields.CheckedItems.Item(CInt(i))
            mapDisplay.AddFieldBoundaryForFarm(currentField.Guid.ToString)
        Next

        mapDisplay.ZoomToExtents(mapDisplay.getExtents())
    End Sub

    ''' <summary>
    ''' Removes the boundary preview so only the contours appear. It keeps the extents AddContourMap
    ''' returns for each record, snapshots the zoomed map and writes each field name at its centre.
    ''' </summary>
    Private Sub BuildpHMap(farmreportrecords As List(Of FarmpHMapReport))
        mapDisplay.ClearOverlays("Boundary")

        For Each record As FarmpHMapReport In farmreportrecords
            record.Extents = mapDisplay.AddContourMap(record.pHMapFilename)
        Next

        mapDisplay.ZoomToExtents(mapDisplay.getExtents())
        ' Captures the view as it stands, so the zoom must come before this call.
        mapDisplay.Map.DrawToBitmap(pHMapBmp, New Rectangle(0, 0, MapPanel.Width, MapPanel.Height))
        Dim MyGraphics As Graphics = Graphics.FromImage(pHMapBmp)

        'draw field names
        For Each record As FarmpHMapReport In farmreportrecords
            Dim drawLocation As GPoint
            ' CenterY is the latitude and CenterX the longitude, since PointLatLng takes latitude
            ' first; the result is pixel coordinates in the map control.
            drawLocation = mapDisplay.Map.FromLatLngToLocal(New PointLatLng(record.Extents.CenterY(), record.Extents.CenterX()))
            ReportHelper.DrawCenterText(MyGraphics, record.FieldName, 9, drawLocation.X, drawLocation.Y, False, Color.Black)
        Next
        MyGraphics.Dispose()

    End Sub

    ''' <summary>
    ''' Replaces the contour layers with lime VRT layers and reuses the Extents stored by BuildpHMap
    ''' to place labels, so it must run after BuildpHMap.
    ''' </summary>
    Private Sub BuildLimeMap(farmreportrecords As List(Of FarmpHMapReport))
        totalLime1 = 0.0
        mapDisplay.ClearOverlays("ContourMaps")

        For Each record As FarmpHMapReport In farmreportrecords
            mapDisplay.AddVRTMap(record.Lime1Filename, False)
            totalLime1 += record.TotalLime1
        Next

        mapDisplay.ZoomToExtents(mapDisplay.getExtents())
        mapDisplay.Map.DrawToBitmap(limeMapBmp, New Rectangle(0, 0, MapPanel.Width, MapPanel.Height))
        Dim MyGraphics As Graphics = Graphics.FromImage(limeMapBmp)

        'draw field names
        For Each record As FarmpHMapReport In farmreportrecords
            Dim drawLocation As GPoint
            drawLocation = mapDisplay.Map.FromLatLngToLocal(New PointLatLng(record.Extents.CenterY(), record.Extents.CenterX()))
            ReportHelper.DrawCenterText(MyGraphics, record.FieldName, 9, drawLocation.X, drawLocation.Y, False, Color.Black)
        Next
        MyGraphics.Dispose()

        ' Leaves the map free of VRT layers so the boundary preview can be redrawn afterwards.
        mapDisplay.ClearOverlays("VRTMaps")

    End Sub

    ''' <summary>
    ''' Draws a frame from 2×margin down to one margin above the page bottom, plus a horizontal line
    ''' under the square image area. For a page width of 600, margin is 30, the image is 540 square
    ''' and the line sits at y 600.
    ''' </summary>
    Private Sub DrawLayout(doc As C1.C1Pdf.C1PdfDocument, pageWidth As Single, pageHeight As Single, margin As Single)
        doc.DrawRectangle(New Pen(Color.Black), margin, margin * 2, pageWidth - (margin * 2), pageHeight - (margin * 3))
        doc.DrawLine(New Pen(Color.Black), margin, (margin * 2) + (pageWidth - (margin * 2)), pageWidth - margin, (margin * 2) + (pageWidth - (margin * 2)))
    End Sub

    Private Sub BuildPDF(reportFilename)
        Dim doc As New C1.C1Pdf.C1PdfDocument
        doc.ImageQuality = C1.C1Pdf.ImageQualityEnum.High
        doc.Landscape = False
        doc.PaperKind = Printing.PaperKind.A4
        doc.ViewerPreferences.FitWindow = True
        doc.ViewerPreferences.PageMode = C1.C1Pdf.PageModeEnum.Automatic
        doc.ViewerPreferences.PageLayout = C1.C1Pdf.PageLayoutEnum.SinglePage

        Dim pageRect As RectangleF = doc.PageRectangle
        Dim pageHeight As Single = pageRect.Height
        Dim pageWidth As Single = pageRect.Width
        ' Margin is 5% of the page width and sets every position on both pages.
        Dim margin As Double = pageWidth * 0.05

        'Get the Farm
        Dim farm As Farm = CustomerStore.getState().selectedFarm

        'Draw name of farm
        PDFHelper.DrawLogo(doc)
        PDFHelper.DrawCenterText(doc, 18, Drawing.Color.Black, farm.Name & " - pH", margin, "Arial", pageWidth)

        ' The image box is square, with the same width and height, so the map fills the area above
        ' the divider.
        doc.DrawImage(pHMapBmp, New RectangleF(margin, margin * 2, pageWidth - (margin * 2), pageWidth - (margin * 2)), ContentAlignment.TopLeft, C1.C1Pdf.ImageSizeModeEnum.Scale)

        DrawLayout(doc, pageWidth, pageHeight, margin)
        ' Legend starts 50 units below the image area, in the space below DrawLayout's divider.
        PDFHelper.DrawpHLegend(doc, margin * 2, margin + 50 + (pageWidth - (margin * 2)), mapReport.First.pHMapFilename)

        doc.NewPage()
        PDFHelper.DrawLogo(doc)
        PDFHelper.DrawCenterText(doc, 18, Drawing.Color.Black, farm.Name & " - Lime", margin, "Arial", pageWidth)

        doc.DrawImage(limeMapBmp, New RectangleF(margin, margin * 2, pageWidth - (margin * 2), pageWidth - (margin * 2)), ContentAlignment.TopLeft, C1.C1Pdf.ImageSizeModeEnum.Scale)

        DrawLayout(doc, pageWidth, pageHeight, margin)
        PDFHelper.DrawLimeLegend(doc, margin * 2, margin + 50 + (pageWidth - (margin * 2)), mapReport.First.Lime1Filename)
        ' Example: records totalling 3840 give 3840 / 1000 = 3.84, printed as "3.84 tonnes".
        PDFHelper.DrawCenterText(doc, 14, Drawing.Color.Black, "Total Lime Required: " & Math.Round((totalLime1 / 1000), 2).ToString() & " tonnes", margin + 50 + (pageWidth - (margin * 2)), "Arial", pageWidth)

        'Save PDF file in the specified location
        doc.Save(reportFilename)
    End Sub

#Region "Run Report Button Click"

    Private Sub RunReportButton_Click(sender As System.Object, e As System.EventArgs) Handles RunReportButton.Click
        'Display hourglass and defer to Windows for screen updates
        Me.Cursor = Cursors.WaitCursor
        ' Lets the wait cursor appear before the blocking service call and rendering.
        Application.DoEvents()

        For i As Long = 0 To CheckedListBoxOfFields.CheckedItems.Count - 1
            Dim field As FieldBasic = CheckedListBoxOfFields.CheckedItems.Item(CInt(i))
            'add it to the list
            selectedFieldGuids.Add(field.Guid.ToString)
        Next

        mapReport = pHReportingWS.GetFarmpHMapReportRecordsByFieldGUIDs(selectedFieldGuids)
        'mapReport is a list of fields and record information

        If mapReport.Count > 0 Then
            ' Fixed name in the temp folder, so each run overwrites the previous report.
            Dim PDFReportFilename As String = FileHelper.TempFolder & "FarmMapReport.pdf"
            BuildpHMap(mapReport)
            BuildLimeMap(mapReport)
            ' Restores the boundary preview on the visible map after the report layers were drawn.
            BuildBoundaryMaps()
            BuildPDF(PDFReportFilename)

            'Restore the cursor and return program operations to the operator
            Me.Cursor = Cursors.Default
            ' The viewer opens only if the PDF was written; the dialog closes either way.
            If System.IO.File.Exists(PDFReportFilename) Then
                Dim customer As CustomerState = CustomerStore.getState()
                Dim outputReportName As String

                outputReportName = customer.selectedFarm.Name & "-FarmMap.pdf"

                PDFViewer.Init(PDFReportFilename, outputReportName)
                PDFViewer.dialog.Open()
            End If
            Me.Close()
        Else
            'This is the case where the server didn't send back a list
            Me.Cursor = Cursors.Default
            ' The dialog stays open in this case, with the field list replaced by the error.
            ShowError("No data was returned from the server.")
        End If
    End Sub

#End Region

#Region "Cancel Button Click"

    Private Sub CancelButton_Click(sender As System.Object, e As System.EventArgs) Handles CancelButton.Click
        Me.Close()
    End Sub

#End Region

#Region "Select All/None"

    ''' <summary>
    ''' Each SetItemCheckState raises ItemCheck, which posts CheckBoxUpdated for later; the direct
    ''' call refreshes the map and button immediately.
    ''' </summary>
    Private Sub SelectAllButton_Click(sender As System.Object, e As System.EventArgs) Handles SelectAllButton.Click
        Dim i As Integer
        For i = 0 To CheckedListBoxOfFields.Items.Count - 1
            CheckedListBoxOfFields.SetItemCheckState(i, CheckState.Checked)
        Next
        CheckBoxUpdated()
    End Sub

    Private Sub SelectNoneButton_Click(sender As System.Object, e As System.EventArgs) Handles SelectNoneButton.Click
        Dim i As Integer
        For i = 0 To CheckedListBoxOfFields.Items.Count - 1
            CheckedListBoxOfFields.SetItemCheckState(i, CheckState.Unchecked)
        Next
        CheckBoxUpdated()
    End Sub

#End Region

End Class
