' Runs one wizard step in which the user ticks fields of the selected farm, previews their
' boundaries on a map, and on Next builds a farm report from them. Load reads the report filename
' and template from the parent wizard's wizardData, copies the main map's view and fills the list.
' The customer store's state-change event rebuilds the list whenever a farm is selected.
' ProcessNextButton turns the ticked fields into GUIDs and then runs the steps in order: fetch
' records, compute indexes, download files, compute VRT statistics, build maps and build the
' report. The template decides which map and statistics steps run.
Imports System.Threading

Public Class FarmReportSelectFields
    Implements IsWizardForm

    ''' <summary>
    ''' Set from Parent in Load and read by UpdateButtons, so it must be assigned before InitForm
    ''' runs.
    ''' </summary>
    Private wizardForm As WizardView
    ''' <summary>
    ''' Replaced as a whole by PoplateFields on every farm selection; BuildFieldList turns it into
    ''' the check list.
    ''' </summary>
    Private fields As New List(Of FieldBasic)
    ''' <summary>
    ''' Rebuilt from the ticked items each time Next is pressed, never kept between presses.
    ''' </summary>
    Private selectedFieldGuids As New List(Of String)
    Private mapReport As New List(Of FarmpHDetailReport)
    ''' <summary>
    ''' Serves both as the on-screen preview and as the map surface handed to FarmMapBuilder when
    ''' the report is built.
    ''' </summary>
    Private WithEvents mapDisplay As New MapFarmReport
    ''' <summary>
    ''' Holds the main map's centre and zoom from Load; CheckBoxUpdated returns the preview to this
    ''' view when nothing is ticked.
    ''' </summary>
    Private startPoint As New GMap.NET.PointLatLng
    Private startZoom As Double
    Private reportFilename As String
    Private reportTemplate As New FarmReportTemplate

    Private Sub FarmReportSelectFields_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Must come before InitForm, whose UpdateButtons reads wizardForm.PreviousButton.
        wizardForm = Me.Parent
        EventInit()
        InitForm()
        ClearError()

        Try
            ' Any exception here, such as missing wizardData entries or a failed cast, ends Load
            ' before the map is set up or the field list is built.
            reportFilename = wizardForm.wizardData(0)
            reportTemplate = wizardForm.wizardData(1)
        Catch ex As Exception
            Exit Sub
        End Try

        ' Copies the main map's current centre and zoom so the preview opens on the same view.
        InitMap(MapHelper.MainMap.ViewArea.LocationMiddle, MapHelper.MainMap.Zoom)
        ' StartPos and StartZoom are set before InitEvents and Init are called.
        mapDisplay.StartPos = startPoint
        mapDisplay.StartZoom = startZoom
        mapDisplay.InitEvents()
        mapDisplay.Init(MapPanel.Width, MapPanel.Height, reportTemplate.MapStyle)
        Me.MapPanel.Controls.Add(mapDisplay.Map)
        ' Fills the field list and disables the main farm tree once the map control is in place.
        render()
    End Sub

    ''' <summary>
    ''' Paint keeps the main farm tree disabled on every repaint; the list is built by Load and by
    ''' a change of farm, so the user's checks stay.
    ''' </summary>
    Private Sub FarmReportSelectFields_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        frmMain.treFarmFieldList.Enabled = False
    End Sub

    Private Sub EventInit()
        ' Subscribes to a shared store event; the Disposed handler removes it, so a closed step
        ' stops receiving state changes.
        AddHandler CustomerStore.stateChange, AddressOf HandleCustomerStateChange
    End Sub

    Private Sub FarmReportSelectFields_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        RemoveHandler CustomerStore.stateChange, AddressOf HandleCustomerStateChange
    End Sub

    Private Sub InitForm()
        UpdateButtons()
        ButtonHelper.UpdateGeneralButtonStyle(SelectAllButton)
        ButtonHelper.UpdateGeneralButtonStyle(SelectNoneButton)
    End Sub

    Public Sub render()
        ' Reads the store's current state, the same path HandleCustomerStateChange takes with the
        ' state it is given.
        RenderLayout(CustomerStore.GetState)
        frmMain.treFarmFieldList.Enabled = False
    End Sub

    Private Sub RenderLayout(ByVal customerState As CustomerState)
        ' Closes open dialogs before the layout is rebuilt.
        DialogHelper.CloseDialogs()
        Me.Dock = System.Windows.Forms.DockStyle.Fill
        ' Only a farm selection refreshes the list; other selection types leave the current list
        ' and its checks as they are.
        If customerState.getSelectedType.Equals(CustomerSelectedType.FARM) Then
            'Populate the fields
            PoplateFields()
            ' BuildFieldList clears the items first, so a farm change drops every earlier check.
            BuildFieldList()
        End If
    End Sub

    Public Sub InitMap(ByVal startP As GMap.NET.PointLatLng, ByVal startZ As Double)
        ' Copies latitude and longitude into the existing field rather than storing the caller's
        ' point.
        startPoint.Lat = startP.Lat
        startPoint.Lng = startP.Lng
        startZoom = startZ
    End Sub

    Private Sub UpdateButtons()
        wizardForm.PreviousButton.Visible = True
    End Sub

    Private Sub SelectAllButton_Click(sender As Object, e As EventArgs) Handles SelectAllButton.Click
        For i As Integer = 0 To CheckedListBoxOfFields.Items.Count - 1
            CheckedListBoxOfFields.SetItemCheckState(i, CheckState.Checked)
        Next
        CheckBoxUpdated()
    End Sub

    Private Sub SelectNoneButton_Click(sender As Object, e As EventArgs) Handles SelectNoneButton.Click
        For i As Integer = 0 To CheckedListBoxOfFields.Items.Count - 1
            CheckedListBoxOfFields.SetItemCheckState(i, CheckState.Unchecked)
        Next
        CheckBoxUpdated()
    End Sub

    Private Sub MapPanel_Resize(sender As Object, e As EventArgs) Handles MapPanel.Resize
        ' Keeps the map square with its side equal to the panel's smaller dimension; an 800 by 500
        ' panel gives a 500 by 500 map.
        If MapPanel.Height > MapPanel.Width Then
            mapDisplay.Map.Width = MapPanel.Width
            mapDisplay.Map.Height = MapPanel.Width
        Else
            mapDisplay.Map.Width = MapPanel.Height
            mapDisplay.Map.Height = MapPanel.Height
        End If
    End Sub

    Private Sub HandleCustomerStateChange(ByVal customerState As CustomerState)
        RenderLayout(customerState)
    End Sub

    Public Sub UpdateNextButton(ByRef nextButton As System.Windows.Forms.Button) Implements IsWizardForm.UpdateNextButton
        ' Renames the wizard's Next button for this final step.
        nextButton.Text = "Build Report"
    End Sub

    Private Sub PoplateFields()
        Dim farmGuid As String = CustomerStore.GetState.selectedFarm.Guid
        ' Fetches this farm's fields from the reporting web service; the result fully replaces the
        ' previous list.
        fields = FieldForReportingWS.GetFieldsByFarmGUID(farmGuid)
    End Sub

    Private Sub BuildFieldList()
        ' These names are bound as properties of each FieldBasic item; every item is added
        ' unchecked.
        CheckedListBoxOfFields.DisplayMember = "DisplayName"
        CheckedListBoxOfFields.ValueMember = "Value"
        CheckedListBoxOfFields.Items.Clear()
        For Each fieldItem As FieldBasic In fields
            CheckedListBoxOfFields.Items.Add(fieldItem, False)
        Next
    End Sub

    Private Sub ClearError()
        ErrorLabel.Visible = False
    End Sub

    Private Sub ShowError(ByVal ErrorText As String)
        ErrorLabel.Text = ErrorText
        ErrorLabel.Visible = True
    End Sub

    Private Sub CheckBoxUpdated()
        ' With nothing ticked the boundary overlay is cleared and the view returns to the Load
        ' position; otherwise every checked boundary is redrawn.
        If CheckedListBoxOfFields.CheckedItems.Count = 0 Then
            mapDisplay.ClearOverlays("Boundary")
            mapDisplay.Map.Position = startPoint
            mapDisplay.Map.Zoom = startZoom
        Else
            BuildBoundaryMaps()
        End If
    End Sub

    Private Sub CheckedListBoxOfFields_SelectedValueChanged(sender As Object, e As EventArgs) Handles CheckedListBoxOfFields.SelectedValueChanged
        ' Refreshes the map on a selection change as well as on a check change.
        CheckBoxUpdated()
    End Sub

    Private Sub CheckedListBoxOfFields_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles CheckedListBoxOfFields.ItemCheck
        ' ItemCheck fires before the check state changes, so the refresh runs once it has applied.
        Me.BeginInvoke(New MethodInvoker(AddressOf CheckBoxUpdated))
    End Sub

    Private Sub BuildBoundaryMaps()
        ' Clears the "Boundary" overlay first so unticked fields disappear, then adds each ticked
        ' field and zooms to the combined extent.
        mapDisplay.ClearOverlays("Boundary")
        For i As Long = 0 To CheckedListBoxOfFields.CheckedItems.Count - 1
            Dim field As FieldBasic = CheckedListBoxOfFields.CheckedItems(i)
            mapDisplay.AddFieldBoundaryForFarm(field.Guid.ToString)
        Next i
        mapDisplay.ZoomToExtents(mapDisplay.getExtents())
    End Sub

    Private Sub UpdateSelectedFieldGuids()
        ' Mirrors the checked items, in list order, as GUID strings for the report service call.
        selectedFieldGuids.Clear()
        For i As Long = 0 To CheckedListBoxOfFields.CheckedItems.Count - 1
            Dim field As FieldBasic = CheckedListBoxOfFields.CheckedItems(i)
            selectedFieldGuids.Add(field.Guid.ToString)
        Next i
    End Sub

    Private Sub DownloadAllFiles(summaryRecords As ReportingWS.FarmPKReportDTO())
        'Show the progress bar
        frmStatus.UpdateProgressText("Downloading files")
        ' Each record needs 21 files: the boundary, and five for each of P, K, Mg and pH (nutrient
        ' plus four years). Three fields give 63. Keep this in step with the calls below.
        Dim totalCount As Integer = summaryRecords.Count * 21
        ' Passes one less than the file count; for three records that is 63 files and a value of
        ' 62.
        frmStatus.SetProgressBarCount(totalCount - 1)
        frmStatus.TopMost = True
        frmStatus.Show()
        ' Lets the status window paint before the loop below starts its downloads.
        System.Windows.Forms.Application.DoEvents()
        Thread.Sleep(10)


        Dim currentCount As Short = 0
        ' The running count is carried by SetProgressValue's return value, not incremented here.
        frmStatus.SetProgressValue(currentCount)
        ' Download all files that are needed
        For Each summaryRecord In summaryRecords
            WebSync.CheckLocalFileAndDownload(summaryRecord.FieldBoundaryFilename, False)
            currentCount = frmStatus.SetProgressValue(currentCount)
            WebSync.CheckLocalFileAndDownload(summaryRecord.P.Nutrient.Filename, False)
            currentCount = frmStatus.SetProgressValue(currentCount)
            WebSync.CheckLocalFileAndDownload(summaryRecord.P.VRTYear1.Filename, False)
            currentCount = frmStatus.SetProgressValue(currentCount)
            WebSync.CheckLocalFileAndDownload(summaryRecord.P.VRTYear2.Filename, False)
            currentCount = frmStatus.SetProgressValue(currentCount)
            WebSync.CheckLocalFileAndDownload(summaryRecord.P.VRTYear3.Filename, False)
            currentCount = frmStatus.SetProgressValue(currentCount)
            WebSync.CheckLocalFileAndDownload(summaryRecord.P.VRTYear4.Filename, False)
            currentCount = frmStatus.SetProgressValue(currentCount)

            WebSync.CheckLocalFileAndDownload(summaryRecord.K.Nutrient.Filename, False)
            currentCount = frmStatus.SetProgressValue(currentCount)
            WebSync.CheckLocalFileAndDownload(summaryRecord.K.VRTYear1.Filename, False)
            currentCount = frmStatus.SetProgressValue(currentCount)
            WebSync.CheckLocalFileAndDownload(summaryRecord.K.VRTYear2.Filename, False)
            currentCount = frmStatus.SetProgressValue(currentCount)
            WebSync.CheckLocalFileAndDownload(summaryRecord.K.VRTYear3.Filename, False)
            currentCount = frmStatus.SetProgressValue(currentCount)
            WebSync.CheckLocalFileAndDownload(summaryRecord.K.VRTYear4.Filename, False)
            currentCount = frmStatus.SetProgressValue(currentCount)

            WebSync.CheckLocalFileAndDownload(summaryRecord.Mg.Nutrient.Filename, False)
            currentCount = frmStatus.SetProgressValue(currentCount)
            WebSync.CheckLocalFileAndDownload(summaryRecord.Mg.VRTYear1.Filename, False)
            currentCount = frmStatus.SetProgressValue(currentCount)
            WebSync.CheckLocalFileAndDownload(summaryRecord.Mg.VRTYear2.Filename, False)
            currentCount = frmStatus.SetProgressValue(currentCount)
            WebSync.CheckLocalFileAndDownload(summaryRecord.Mg.VRTYear3.Filename, False)
            currentCount = frmStatus.SetProgressValue(currentCount)
            WebSync.CheckLocalFileAndDownload(summaryRecord.Mg.VRTYear4.Filename, False)
            currentCount = frmStatus.SetProgressValue(currentCount)

            WebSync.CheckLocalFileAndDownload(summaryRecord.pH.Nutrient.Filename, False)
            currentCount = frmStatus.SetProgressValue(currentCount)
            WebSync.CheckLocalFileAndDownload(summaryRecord.pH.VRTYear1.Filename, False)
            currentCount = frmStatus.SetProgressValue(currentCount)
            WebSync.CheckLocalFileAndDownload(summaryRecord.pH.VRTYear2.Filename, False)
            currentCount = frmStatus.SetProgressValue(currentCount)
            WebSync.CheckLocalFileAndDownload(summaryRecord.pH.VRTYear3.Filename, False)
            currentCount = frmStatus.SetProgressValue(currentCount)
            WebSync.CheckLocalFileAndDownload(summaryRecord.pH.VRTYear4.Filename, False)
            currentCount = frmStatus.SetProgressValue(currentCount)
        Next

        ' Hides the status window only after every record's files have been requested.
        frmStatus.Hide()
    End Sub

    ''' <summary>
    ''' Rounds the reading, then tests each band; the bands do not overlap, so at most one
    ''' assignment applies. Values below 0 or at 9999 and above stay 0. Math.Round rounds halves to
    ''' even: 12.6 becomes 13 and gives 1, while 12.5 becomes 12 and gives -1.
    ''' </summary>
    Private Function CalculatePIndex(ByVal ppm As Single) As Short
        Dim index As Short = 0
        ppm = Math.Round(ppm)

        If ppm >= 0 And ppm < 10 Then
            index = 0
        End If
        If ppm >= 10 And ppm < 13 Then
            index = -1
        End If
        If ppm >= 13 And ppm < 16 Then
            index = 1
        End If
        If ppm >= 16 And ppm < 21 Then
            index = -2
        End If
        If ppm >= 21 And ppm < 26 Then
            index = 2
        End If
        If ppm >= 26 And ppm < 36 Then
            index = -3
        End If
        If ppm >= 36 And ppm < 46 Then
            index = 3
        End If
        If ppm >= 46 And ppm < 58 Then
            index = -4
        End If
        If ppm >= 58 And ppm < 71 Then
            index = 4
        End If
        If ppm >= 71 And ppm < 85 Then
            index = -5
        End If
        If ppm >= 85 And ppm < 9999 Then
            index = 5
        End If

        Return index
    End Function

    ''' <summary>
    ''' Uses the same banding as CalculatePIndex with potassium limits: 120.4 rounds to 120 and
    ''' gives 1, 120.6 rounds to 121 and gives -2, and 9999 or more gives 0.
    ''' </summary>
    Private Function CalculateKIndex(ByVal ppm As Single) As Short
        Dim index As Short = 0
        ppm = Math.Round(ppm)

        If ppm >= 0 And ppm < 61 Then
            index = 0
        End If
        If ppm >= 61 And ppm < 91 Then
            index = -1
        End If
        If ppm >= 91 And ppm < 121 Then
            index = 1
        End If
        If ppm >= 121 And ppm < 181 Then
            index = -2
        End If
        If ppm >= 181 And ppm < 241 Then
            index = 2
        End If
        If ppm >= 241 And ppm < 321 Then
            index = -3
        End If
        If ppm >= 321 And ppm < 401 Then
            index = 3
        End If
        If ppm >= 401 And ppm < 501 Then
            index = -4
        End If
        If ppm >= 501 And ppm < 601 Then
            index = 4
        End If
        If ppm >= 601 And ppm < 751 Then
            index = -5
        End If
        If ppm >= 751 And ppm < 9999 Then
            index = 5
        End If

        Return index
    End Function

    ''' <summary>
    ''' Uses magnesium limits, and the signed codes stop at -3: 176 to 250 gives 4 and 251 to 9998
    ''' gives 5. For example, 50.5 rounds to 50 and gives 1, while 51 gives -2.
    ''' </summary>
    Private Function CalculateMgIndex(ByVal ppm As Single) As Short
        Dim index As Short = 0
        ppm = Math.Round(ppm)

        If ppm >= 0 And ppm < 26 Then
            index = 0
        End If
        If ppm >= 26 And ppm < 33 Then
            index = -1
        End If
        If ppm >= 33 And ppm < 51 Then
            index = 1
        End If
        If ppm >= 51 And ppm < 76 Then
            index = -2
        End If
        If ppm >= 76 And ppm < 101 Then
            index = 2
        End If
        If ppm >= 101 And ppm < 138 Then
            index = -3
        End If
        If ppm >= 138 And ppm < 176 Then
            index = 3
        End If
        If ppm >= 176 And ppm < 251 Then
            index = 4
        End If
        If ppm >= 251 And ppm < 9999 Then
            index = 5
        End If

        Return index
    End Function

    ''' <summary>
    ''' Fills the P, K and Mg index fields of each record's nutrient summary and of every sample,
    ''' changing the records in place; pH gets no index here.
    ''' </summary>
    Private Sub UpdateIndexes(ByRef summaryRecords As ReportingWS.FarmPKReportDTO())
        For Each record In summaryRecords
            record.P.Nutrient.MinimumIndex = CalculatePIndex(record.P.Nutrient.MinimumValue)
            record.P.Nutrient.MaximumIndex = CalculatePIndex(record.P.Nutrient.MaximumValue)
            record.P.Nutrient.AverageIndex = CalculatePIndex(record.P.Nutrient.AverageValue)

            record.K.Nutrient.MinimumIndex = CalculateKIndex(record.K.Nutrient.MinimumValue)
            record.K.Nutrient.MaximumIndex = CalculateKIndex(record.K.Nutrient.MaximumValue)
            record.K.Nutrient.AverageIndex = CalculateKIndex(record.K.Nutrient.AverageValue)

            record.Mg.Nutrient.MinimumIndex = CalculateMgIndex(record.Mg.Nutrient.MinimumValue)
            record.Mg.Nutrient.MaximumIndex = CalculateMgIndex(record.Mg.Nutrient.MaximumValue)
            record.Mg.Nutrient.AverageIndex = CalculateMgIndex(record.Mg.Nutrient.AverageValue)

            For Each sample In record.Samples
                sample.PIndex = CalculatePIndex(sample.PResult)
                sample.KIndex = CalculateKIndex(sample.KResult)
                sample.MgIndex = CalculateMgIndex(sample.MgResult)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Only the years enabled in the template are computed; the other years keep whatever values
    ''' the service returned.
    ''' </summary>
    Private Sub CalculateMinMaxOfVRTMaps(ByRef summaryRecords As ReportingWS.FarmPKReportDTO(), template As FarmReportTemplate)
        For Each record In summaryRecords
            If template.Year1 Then
                CalculateMinMaxOfMap(record.P.VRTYear1.Filename, record.P.VRTYear1)
                CalculateMinMaxOfMap(record.K.VRTYear1.Filename, record.K.VRTYear1)
                CalculateMinMaxOfMap(record.Mg.VRTYear1.Filename, record.Mg.VRTYear1)
                CalculateMinMaxOfMap(record.pH.VRTYear1.Filename, record.pH.VRTYear1)
            End If
            If template.Year2 Then
                CalculateMinMaxOfMap(record.P.VRTYear2.Filename, record.P.VRTYear2)
                CalculateMinMaxOfMap(record.K.VRTYear2.Filename, record.K.VRTYear2)
                CalculateMinMaxOfMap(record.Mg.VRTYear2.Filename, record.Mg.VRTYear2)
                CalculateMinMaxOfMap(record.pH.VRTYear2.Filename, record.pH.VRTYear2)
            End If
            If template.Year3 Then
                CalculateMinMaxOfMap(record.P.VRTYear3.Filename, record.P.VRTYear3)
                CalculateMinMaxOfMap(record.K.VRTYear3.Filename, record.K.VRTYear3)
                CalculateMinMaxOfMap(record.Mg.VRTYear3.Filename, record.Mg.VRTYear3)
                CalculateMinMaxOfMap(record.pH.VRTYear3.Filename, record.pH.VRTYear3)
            End If
            If template.Year4 Then
                CalculateMinMaxOfMap(record.P.VRTYear4.Filename, record.P.VRTYear4)
                CalculateMinMaxOfMap(record.K.VRTYear4.Filename, record.K.VRTYear4)
                CalculateMinMaxOfMap(record.Mg.VRTYear4.Filename, record.Mg.VRTYear4)
                CalculateMinMaxOfMap(record.pH.VRTYear4.Filename, record.pH.VRTYear4)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads the first rate of each polygon in a downloaded VRT file to set the map's minimum,
    ''' maximum and average. If the file fails to load, vrtMap is left unchanged; if it has no
    ''' polygons, all three become 0. For rates 0, 40 and 60 it gives a minimum of 0, a maximum of
    ''' 60 and an average of 50.
    ''' </summary>
    Private Sub CalculateMinMaxOfMap(filename As String, ByRef vrtMap As ReportingWS.FarmPKReportVRTMapDTO)
        Dim pwxml As New Patchwork.Libraries.PWXML.Win32.PWXML

        Dim firstValue As Boolean = True
        Dim mapMin As Single = 0.0
        Dim mapMax As Single = 0.0
        Dim totalForAverage As Double = 0.0
        Dim totalForAverageCounter As Long = 0

        ' If filename is empty create min max average zeros and exit
        If filename = "" Then
            vrtMap.MinimumValue = 0.0
            vrtMap.MaximumValue = 0.0
            vrtMap.AverageValue = 0.0
            Exit Sub
        End If

        ' Expects DownloadAllFiles to have already placed the file under local storage.
        If pwxml.LoadXMLFile(FileHelper.LocalStorage & filename) Then
            pwxml.ReadWholeJob()

            ' Process each polygon, getting the rate and updating the max,min,average values
            ' Average is only for non zero values, zero nozzles means the value is off
            For Each poly In pwxml.PWXMLPolyVRTPolygons
                If firstValue Then
                    ' Seeding from the first polygon stops the initial 0 from becoming the minimum
                    ' or maximum when every rate is above or below zero.
                    mapMin = poly.Rates(0)
                    mapMax = poly.Rates(0)
                    If poly.Rates(0) <> 0 Then
                        totalForAverage = poly.Rates(0)
                        totalForAverageCounter += 1
                    End If
                    firstValue = False
                Else
                    mapMin = Math.Min(mapMin, poly.Rates(0))
                    mapMax = Math.Max(mapMax, poly.Rates(0))
                    If poly.Rates(0) <> 0 Then
                        totalForAverage += poly.Rates(0)
                        totalForAverageCounter += 1
                    End If
                End If
            Next

            vrtMap.MinimumValue = mapMin
            vrtMap.MaximumValue = mapMax
            ' Guards against dividing by zero when every rate was 0.
            If totalForAverageCounter = 0 Then
                vrtMap.AverageValue = 0.0
            Else
                vrtMap.AverageValue = totalForAverage / totalForAverageCounter
            End If
        End If
    End Sub

    Public Function ProcessNextButton() As Boolean Implements IsWizardForm.ProcessNextButton
        ' The GUID list must be rebuilt before the empty check, because it is not kept in step
        ' with the ticks.
        UpdateSelectedFieldGuids()

        If selectedFieldGuids.Count = 0 Then
            ShowError("Please select a field before building the report")
            ' Returning False keeps the wizard on this step with the error shown.
            Return False
        End If

        Me.Cursor = Cursors.WaitCursor

        ' Clears the temp folder before anything new is produced for this report.
        FileHelper.EmptyTempFolder()

        If selectedFieldGuids.Count > 0 Then
            ' Get list of records
            UtilHelper.ShowPleaseWait("Retrieving data for report")
            ' One service call returns a record for each selected field GUID; every later step
            ' works on this same array.
            Dim summaryRecords As ReportingWS.FarmPKReportDTO() = PKReportWS.GetFarmPKReportRecordsByFieldGUIDs(selectedFieldGuids)
            ' Indexes are filled in before the report is built, so the builder sees them.
            UpdateIndexes(summaryRecords)
            UtilHelper.HidePleaseWait()

            ' Download all files needed
            DownloadAllFiles(summaryRecords)


            ' Build maps
            UtilHelper.ShowPleaseWait("Building report")
            ' VRT statistics are needed by either the application maps or the sample results
            ' table, and they run only after the files are downloaded.
            If reportTemplate.SectionApplicationMaps Or reportTemplate.SectionSampleResultsTable Then
                ' Calculate min, max and average of each vrt file
                CalculateMinMaxOfVRTMaps(summaryRecords, reportTemplate)
            End If
            If reportTemplate.SectionFarmMap Then
                ' Build farm map showing field boundaries
                FarmMapBuilder.BuildFarmBoundaryMap(mapDisplay, summaryRecords)
            End If
            If reportTemplate.SectionFarmNutrientMaps Then
                ' Build farm maps for P Index, K Index, Mg Index, pH
                FarmMapBuilder.BuildNutrientFarmMaps(mapDisplay, summaryRecords, reportTemplate)
            End If
            If reportTemplate.SectionFarmNutrientAndApplicationCombined Then
                ' Build farm maps combining Soil Type with Application rate and Nutrient Index with application rate
                FarmMapBuilder.BuildCombinedApplicationFarmMaps(mapDisplay, summaryRecords, reportTemplate)
            End If

            ' Build Report
            FarmReportBuilder.Build(summaryRecords, reportTemplate, reportFilename, CustomerStore.GetState.selectedCustomer, CustomerStore.GetState.selectedFarm)

            UtilHelper.HidePleaseWait()
        End If


        ' The cursor is reset only on this path; the empty-selection return happens before the
        ' wait cursor is set.
        Me.Cursor = Cursors.Default
        Return True
    End Function

    Public Sub ProcessCancelButton() Implements IsWizardForm.ProcessCancelButton
        ' Cancel only releases the report document held by FarmReportBuilder.
        FarmReportBuilder.ReleaseDocument()
    End Sub
End Class
