Imports GMap.NET

''' <summary>
''' Farm pH detail report: one page for each ticked field with pH results, from the field's newest pH
''' summary record: its figures, pH map, lime maps and sample results.
''' </summary>
Public Class FarmpHDetailReportDialog

    ''' <summary>
    ''' Sized and placed by Load, centred on the main form.
    ''' </summary>
    Public dialog As New ModalHelper(Me) With
        {
            .anchorScope = frmMain,
            .anchorPoint = AnchorPoint.MIDDLE_CENTER
        }

    ''' <summary>
    ''' Filled on Load with the farm's fields; the list holds these FieldBasic objects, so its
    ''' checked items are read back as FieldBasic.
    ''' </summary>
    Private fields As New List(Of FieldBasic)
    Private WithEvents mapDisplay As New MapFarmReport()
    ''' <summary>
    ''' The view the map opens on, as Init gives it; CheckBoxUpdated also returns to it when no
    ''' field is ticked.
    ''' </summary>
    Private startPoint As New PointLatLng()
    Private startZoom As Double

    Private Sub FarmpHDetailReportDialog_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        dialog.UpdateSizeAndPosition()

        RunReportButton.Enabled = False

        ' With no fields, ShowError hides the list and keeps Run disabled, but the map is still
        ' built below.
        fields = FieldForReportingWS.GetFieldsByFarmGUID(CustomerStore.GetState.selectedFarm.Guid)
        If fields.Count = 0 Then
            ShowError("There are no fields for this farm.")
        Else
            ' DisplayName and Value are FieldBasic's properties, both taken from its Name and
            ' Guid.
            CheckedListBoxOfFields.DisplayMember = "DisplayName"
            CheckedListBoxOfFields.ValueMember = "Value"
            CheckedListBoxOfFields.Items.Clear()
            For Each field In fields
                ' Added unticked, so Run stays disabled until a tick calls CheckBoxUpdated.
                CheckedListBoxOfFields.Items.Add(field, False)
            Next
        End If

        ' The start view and events are set before Init builds the map at the panel's size; the
        ' map is then placed in the panel.
        mapDisplay.StartPos = startPoint
        mapDisplay.StartZoom = startZoom
        mapDisplay.InitEvents()
        mapDisplay.Init(MapPanel.Width, MapPanel.Height, MapType.Satellite)
        MapPanel.Controls.Add(mapDisplay.Map)

    End Sub

    ''' <summary>
    ''' Must be called before the form loads: the map opens on this view.
    ''' </summary>
    Sub Init(ByVal startP As PointLatLng, ByVal startZ As Double)
        startPoint.Lat = startP.Lat
        startPoint.Lng = startP.Lng
        startZoom = startZ
    End Sub

    ''' <summary>
    ''' Used on Load with no fields and after a run that finds no pH results; the dialog stays open
    ''' but with the list hidden nothing more can be run from it.
    ''' </summary>
    Private Sub ShowError(ErrorText As String)
        CheckedListBoxOfFields.Visible = False
        RunReportButton.Enabled = False
        ErrorLabel.Text = ErrorText
        ErrorLabel.Visible = True
    End Sub

    ''' <summary>
    ''' Redraws all boundaries from scratch: clears the "Boundary" overlays, then adds one per
    ''' ticked field and zooms to their combined extents. With none ticked it goes back to the start
    ''' view and disables Run.
    ''' </summary>
    Private Sub CheckBoxUpdated()
        mapDisplay.ClearOverlays("Boundary")
        If CheckedListBoxOfFields.CheckedItems.Count = 0 Then
            mapDisplay.Map.Position = startPoint
            mapDisplay.Map.Zoom = startZoom
            RunReportButton.Enabled = False
        Else
            For Each field As FieldBasic In CheckedListBoxOfFields.CheckedItems
                mapDisplay.AddFieldBoundaryForFarm(field.Guid.ToString)
            Next
            mapDisplay.ZoomToExtents(mapDisplay.getExtents())
            RunReportButton.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' A change of selected row with no change of tick redraws the same set of boundaries.
    ''' </summary>
    Private Sub CheckedListBoxOfFields_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles CheckedListBoxOfFields.SelectedValueChanged
        CheckBoxUpdated()
    End Sub

    Private Sub CheckedListBoxOfFields_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles CheckedListBoxOfFields.ItemCheck
        ' ItemCheck is raised before the check state changes, so the refresh runs afterwards.
        BeginInvoke(New MethodInvoker(AddressOf CheckBoxUpdated))
    End Sub

    ''' <summary>
    ''' Fetches a map of the record into LocalStorage and draws its snapshot; returns its file name,
    ''' or "" when the record has no such map.
    ''' </summary>
    Private Function GetMapFile(ByVal jobId As Long, ByVal layerName As String) As String
        ' Either a job with no file name or a file that can't be got locally gives "", which
        ' DrawMap skips; so a record with no second-year lime map leaves that space blank.
        Dim filename As String = BBCoreWSHelper.GetFilenameForJob(jobId)
        If filename = "" OrElse Not WebSync.CheckLocalFileAndDownload(filename, False) Then Return ""
        ' DrawMap reads the snapshot from the same local file name, so it must be made here first.
        Snapshot.CreateSnapshotFromPWXMLUsingMercator(FileHelper.BuildLocalFilename(filename), "", 1000, 1000, False, layerName, Color.AliceBlue, "", Nothing)
        Return filename
    End Function

    ''' <summary>
    ''' The map's snapshot under its title with its legend to the right; nothing when the record
    ''' has no such map. The pH map takes the pH legend, lime maps the rate legend.
    ''' </summary>
    Private Sub DrawMap(doc As C1.C1Pdf.C1PdfDocument, title As String, filename As String, x As Single, y As Single, side As Single)
        If filename = "" Then Exit Sub
        doc.DrawString(title, New Font("Arial", 10, FontStyle.Bold), Brushes.Black, New PointF(x, y))
        ' Scaled into a side-by-side square 15 below the title; the bitmap is disposed once drawn.
        Using img As New Bitmap(Snapshot.SnapShotFileNameFromFilename(FileHelper.BuildLocalFilename(filename)))
            doc.DrawImage(img, New RectangleF(x, y + 15, side, side), ContentAlignment.TopLeft, C1.C1Pdf.ImageSizeModeEnum.Scale)
        End Using
        ' The legend is chosen by the title text, so renaming "pH Map" in AddFieldPage would give
        ' it the lime legend.
        If title = "pH Map" Then
            PDFHelper.DrawpHLegend(doc, x + side + 10, y + 15, filename)
        Else
            PDFHelper.DrawLimeLegend(doc, x + side + 10, y + 15, filename)
        End If
    End Sub

    ''' <summary>
    ''' Maps down the left of the page; the figures and the sample results down the right.
    ''' </summary>
    Private Sub AddFieldPage(doc As C1.C1Pdf.C1PdfDocument, fieldName As String, record As ReportpHHistoryRecord)
        Dim pageWidth As Single = doc.PageRectangle.Width
        Dim pageHeight As Single = doc.PageRectangle.Height
        ' With a page 600 wide the margin is 30 and the maps start at top 70.
        Dim margin As Single = pageWidth * 0.05
        Dim top As Single = margin * 2 + 10
        Dim farm As Farm = CustomerStore.GetState().selectedFarm

        PDFHelper.DrawLogo(doc)
        PDFHelper.DrawCenterText(doc, 18, Color.Black, farm.Name & " - " & fieldName & " - pH", margin, "Arial", pageWidth)

        ' Maps sit 240 apart: 15 for the title, 200 for the image and 25 of gap.
        DrawMap(doc, "pH Map", GetMapFile(record.phJobId, "pH"), margin, top, 200)
        DrawMap(doc, "Lime Map Year 1", GetMapFile(record.LimeJobId, "Lime"), margin, top + 240, 200)
        DrawMap(doc, "Lime Map Year 2", GetMapFile(record.LimeJobId2, "Lime"), margin, top + 480, 200)

        Dim font As New Font("Arial", 10)
        Dim boldFont As New Font("Arial", 10, FontStyle.Bold)
        ' The figures' labels start 50 right of the page centre; their values are 100 further
        ' right.
        Dim x As Single = pageWidth / 2 + 50
        Dim y As Single = top
        Dim details As String(,) = {
            {"Sample Date:", record.SamplePlanDate.ToShortDateString},
            {"Field Size (ha):", Math.Round(record.FieldSize, 3).ToString},
            {"Lime Product:", record.LimeProductName},
            {"Target pH:", Math.Round(record.TargetpH, 1).ToString},
            {"Minimum pH:", Math.Round(record.MinpH, 2).ToString},
            {"Maximum pH:", Math.Round(record.MaxpH, 2).ToString},
            {"Average pH:", Math.Round(record.AvpH, 2).ToString},
            {"Total Lime:", Math.Round((record.TotalLime + record.TotalLime2) / 1000, 4).ToString & " T"}}
        ' Eight rows, 14 apart.
        For i = 0 To details.GetLength(0) - 1
            doc.DrawString(details(i, 0), boldFont, Brushes.Black, New PointF(x, y))
            doc.DrawString(details(i, 1), font, Brushes.Black, New PointF(x + 100, y))
            y += 14
        Next

        ' Fills CustomerData.SampleResults with the plan's samples. They run down in columns of
        ' Sample Id and pH that fill the rest of the page from the left.
        BBCoreWSHelper.GetListOfpHValues(record.SampleJobId)
        ' From here, rows is how many 12-high sample rows fit below a 15-high header. With height
        ' 842, margin 30 and y = 70 + 8 × 14 + 20 = 202, (842 − 30 − 202 − 15) / 12 floors to 49.
        ' 120 samples then give columns 0 to 119 \ 49 = 2. With no samples, -1 \ 49 is 0, so one
        ' header pair is still drawn.
        y += 20
        Dim rows As Integer = CInt(Math.Floor((pageHeight - margin - y - 15) / 12))
        For column = 0 To (CustomerData.SampleResults.Count - 1) \ rows
            doc.DrawString("Sample Id", boldFont, Brushes.Black, New PointF(x + column * 110, y))
            doc.DrawString("pH", boldFont, Brushes.Black, New PointF(x + column * 110 + 60, y))
        Next
        For i = 0 To CustomerData.SampleResults.Count - 1
            ' i \ rows picks the column and i Mod rows the row; with 49 rows, i = 49 is the top of
            ' the second column.
            Dim position As New PointF(x + (i \ rows) * 110, y + 15 + (i Mod rows) * 12)
            doc.DrawString(CustomerData.SampleResults(i).SampleRef, font, Brushes.Black, position)
            doc.DrawString(CustomerData.SampleResults(i).SamplePhValue.ToString, font, Brushes.Black, New PointF(position.X + 60, position.Y))
        Next
    End Sub

#Region "Run Report Button Click"

    Private Sub RunReportButton_Click(sender As System.Object, e As System.EventArgs) Handles RunReportButton.Click
        ' DoEvents lets the wait cursor show before the blocking service calls.
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        Dim selectedFieldGuids As New List(Of String)
        For Each field As FieldBasic In CheckedListBoxOfFields.CheckedItems
            selectedFieldGuids.Add(field.Guid.ToString)
        Next

        Dim doc As New C1.C1Pdf.C1PdfDocument
        doc.PaperKind = Printing.PaperKind.A4
        doc.ViewerPreferences.FitWindow = True
        Dim pages As Integer = 0
        ' One record per ticked field, as the service returns them; that order is the page order.
        For Each detail As FarmpHDetailReport In pHReportingWS.GetFarmpHDetailReportRecordsByFieldGUIDs(selectedFieldGuids)
            ' Fills ReportHistoryHelper.ReportpHList with the field's records; the newest is
            ' reported.
            BBCoreWSHelper.GetListOfPHSummaryRecordsForField(detail.FieldGuid.ToString)
            ' A field with no pH summary records gets no page.
            If ReportHistoryHelper.ReportpHList.Count = 0 Then Continue For
            ' A new document already holds its first page.
            If pages > 0 Then doc.NewPage()
            ' OrderByDescending keeps list order among equal dates, so a tie picks the first such
            ' record.
            AddFieldPage(doc, detail.FieldName, ReportHistoryHelper.ReportpHList.OrderByDescending(Function(r) r.SamplePlanDate).First())
            pages += 1
        Next

        Me.Cursor = Cursors.Default
        ' The cursor is reset first so an error leaves it normal.
        If pages = 0 Then
            ShowError("No pH results were found for these fields.")
            Exit Sub
        End If

        ' A fixed temporary name, so each run overwrites the last file; the viewer offers the
        ' farm's name for saving.
        Dim PDFReportFilename As String = FileHelper.TempFolder & "FarmDetailReport.pdf"
        doc.Save(PDFReportFilename)
        PDFViewer.Init(PDFReportFilename, CustomerStore.GetState().selectedFarm.Name & "-FarmDetail.pdf")
        PDFViewer.dialog.Open()
        Me.Close()
    End Sub

#End Region

    Private Sub CancelButton_Click(sender As System.Object, e As System.EventArgs) Handles CancelButton.Click
        Me.Close()
    End Sub

#Region "Select All/None"

    ''' <summary>
    ''' The direct call refreshes the map once every tick is set.
    ''' </summary>
    Private Sub SelectAllButton_Click(sender As System.Object, e As System.EventArgs) Handles SelectAllButton.Click
        For i = 0 To CheckedListBoxOfFields.Items.Count - 1
            CheckedListBoxOfFields.SetItemCheckState(i, CheckState.Checked)
        Next
        CheckBoxUpdated()
    End Sub

    ''' <summary>
    ''' Clearing every tick leads CheckBoxUpdated back to the start view with Run disabled.
    ''' </summary>
    Private Sub SelectNoneButton_Click(sender As System.Object, e As System.EventArgs) Handles SelectNoneButton.Click
        For i = 0 To CheckedListBoxOfFields.Items.Count - 1
            CheckedListBoxOfFields.SetItemCheckState(i, CheckState.Unchecked)
        Next
        CheckBoxUpdated()
    End Sub

#End Region

End Class
