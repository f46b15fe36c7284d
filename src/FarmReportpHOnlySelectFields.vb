' Lets the user pick fields of the selected farm and then builds a farm pH report from them, as
' one step of a wizard. Load reads the report filename and template from the wizard's data, fills
' a checked list with the farm's fields, and sets up a map that shows the boundaries of the
' checked fields. When the user presses Next, ProcessNextButton collects the checked field GUIDs
' and fetches the report records. It then downloads their files, computes lime-map statistics and
' draws the farm maps before handing everything to the report builder. A change of customer state
' while the form is open rebuilds the field list.
Imports System.Runtime.CompilerServices
Imports GMap.NET

Public Class FarmReportpHOnlySelectFields
    Implements IsWizardForm

    Private wizardForm As WizardView
    Private fields As New List(Of FieldBasic)
    Private selectedFieldGuids As New List(Of String)
    Private mapReport As New List(Of FarmpHDetailReport)
    ''' <summary>
    ''' Map shown in MapPanel; it also serves as the drawing surface the farm map builders use
    ''' during ProcessNextButton.
    ''' </summary>
    Private WithEvents mapDisplay As MapFarmReport = New MapFarmReport
    ''' <summary>
    ''' View to return to when no field is checked; set by InitMap from the main map during Load.
    ''' </summary>
    Private startPoint As PointLatLng = New PointLatLng()
    Private startZoom As Double
    Private reportFilename As String
    Private reportTemplate As FarmReportpHOnlyTemplate = New FarmReportpHOnlyTemplate()

    Private Sub FarmReportpHOnlySelectFields_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        wizardForm = Parent

        ' Two steps run before the wizard data is read: subscribing to store changes and setting
        ' the wizard buttons. They still happen even if that read fails.
        TemplateSettingsHelper.Load()
        EventInit()

        InitForm()

        ClearError()

        ' wizardData(0) holds the output filename and wizardData(1) holds the template. If either
        ' read throws, Load stops here, leaving the map uninitialised and the field list unbuilt.
        Try
            reportFilename = wizardForm.wizardData(0)
            reportTemplate = wizardForm.wizardData(1)
        Catch ex As Exception
            Return
        End Try

        ' The start view is captured before mapDisplay.Init so that StartPos and StartZoom carry
        ' the main map's current centre and zoom.
        InitMap(MapHelper.MainMap.ViewArea.LocationMiddle, MapHelper.MainMap.Zoom)
        mapDisplay.StartPos = startPoint
        mapDisplay.StartZoom = startZoom
        mapDisplay.InitEvents()
        mapDisplay.Init(MapPanel.Width, MapPanel.Height, reportTemplate.MapStyle)
        MapPanel.Controls.Add(mapDisplay.Map)

        render()
    End Sub

    ''' <summary>
    ''' Paint keeps the main farm tree disabled on every repaint; the list is built by Load and by
    ''' a change of farm, so the user's checks stay.
    ''' </summary>
    Private Sub FarmReportpHOnlySelectFields_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        frmMain.treFarmFieldList.Enabled = False
    End Sub

    Private Sub EventInit()
        AddHandler CustomerStore.stateChange, AddressOf HandleCustomerStateChange
    End Sub

    Private Sub FarmReportpHOnlySelectFields_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Paired with EventInit. Without this, the store's event would keep calling RenderLayout
        ' on a form that has already been disposed.
        RemoveHandler CustomerStore.stateChange, AddressOf HandleCustomerStateChange
    End Sub

    Private Sub InitForm()
        UpdateButtons()

        Call ButtonHelper.UpdateGeneralButtonStyle(SelectAllButton)
        Call ButtonHelper.UpdateGeneralButtonStyle(SelectNoneButton)
    End Sub

    Sub render()
        RenderLayout(CustomerStore.GetState())
        frmMain.treFarmFieldList.Enabled = False
    End Sub

    Private Sub RenderLayout(customerState As CustomerState)
        DialogHelper.CloseDialogs()
        Me.Dock = DockStyle.Fill

        ' Only a farm selection repopulates the list. Other selection types leave the current
        ' fields and checks untouched.
        If customerState.getSelectedType.Equals(CustomerSelectedType.FARM) Then
            PoplateFields()
            BuildFieldList()
        End If
    End Sub
    ''' <summary>
    ''' Copies the latitude and longitude into startPoint rather than keeping the passed value.
    ''' </summary>
    Public Sub InitMap(ByVal startP As PointLatLng, ByVal startZ As Double)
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
        Next i
        CheckBoxUpdated()
    End Sub

    Private Sub SelectNoneButton_Click(sender As Object, e As EventArgs) Handles SelectNoneButton.Click
        For i As Integer = 0 To CheckedListBoxOfFields.Items.Count - 1
            CheckedListBoxOfFields.SetItemCheckState(i, CheckState.Unchecked)
        Next i
        CheckBoxUpdated()
    End Sub

    ''' <summary>
    ''' Keeps the map square, with each side equal to the smaller panel dimension. For example, a
    ''' 400×300 panel gives a 300×300 map.
    ''' </summary>
    Private Sub MapPanel_Resize(sender As Object, e As EventArgs) Handles MapPanel.Resize
        If MapPanel.Height > MapPanel.Width Then
            mapDisplay.Map.Width = MapPanel.Width
            mapDisplay.Map.Height = MapPanel.Width
        Else
            mapDisplay.Map.Width = MapPanel.Height
            mapDisplay.Map.Height = MapPanel.Height
        End If
    End Sub

    ''' <summary>
    ''' Called by the store's stateChange event after EventInit subscribes it. A farm change
    ''' refetches the fields and clears every check.
    ''' </summary>
    Private Sub HandleCustomerStateChange(customerState As CustomerState)
        RenderLayout(customerState)
    End Sub

    Public Sub UpdateNextButton(ByRef nextButton As Button) Implements IsWizardForm.UpdateNextButton
        nextButton.Text = "Build Report"
    End Sub

    Private Sub PoplateFields()
        Dim farmGuid As String = CustomerStore.GetState().selectedFarm.Guid
        fields = FieldForReportingWS.GetFieldsByFarmGUID(farmGuid)
    End Sub

    ''' <summary>
    ''' Every field is added unchecked, so rebuilding the list discards the user's earlier
    ''' selection.
    ''' </summary>
    Private Sub BuildFieldList()
        CheckedListBoxOfFields.DisplayMember = "DisplayName"
        CheckedListBoxOfFields.ValueMember = "Value"

        CheckedListBoxOfFields.Items.Clear()
        For Each field In fields
            CheckedListBoxOfFields.Items.Add(field, False)
        Next
    End Sub

    Private Sub ClearError()
        ErrorLabel.Visible = False
    End Sub

    Private Sub ShowError(ErrorText As String)
        ErrorLabel.Text = ErrorText
        ErrorLabel.Visible = True
    End Sub

    ''' <summary>
    ''' With no checks, this removes the boundary overlay and returns the map to the start view.
    ''' Otherwise it redraws the boundaries of all checked fields.
    ''' </summary>
    Private Sub CheckBoxUpdated()

        If CheckedListBoxOfFields.CheckedItems.Count = 0 Then
            mapDisplay.ClearOverlays("Boundary")
            mapDisplay.Map.Position = startPoint
            mapDisplay.Map.Zoom = startZoom

        Else
            BuildBoundaryMaps()
        End If
    End Sub

    Private Sub CheckedListBoxOfFields_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles CheckedListBoxOfFields.ItemCheck
        ' ItemCheck is raised before the check state changes, so the refresh runs afterwards.
        BeginInvoke(New MethodInvoker(AddressOf CheckBoxUpdated))
    End Sub

    ''' <summary>
    ''' Redraws from scratch each time: it clears the overlay, adds one boundary per checked field,
    ''' then zooms to the combined extents.
    ''' </summary>
    Private Sub BuildBoundaryMaps()

        mapDisplay.ClearOverlays("Boundary")

        Dim i As Long
        For i = 0 To CheckedListBoxOfFields.CheckedItems.Count - 1
            Dim f As FieldBasic = CheckedListBoxOfFields.CheckedItems.Item(i)
            mapDisplay.AddFieldBoundaryForFarm(f.Guid.ToString)
        Next
        mapDisplay.ZoomToExtents(mapDisplay.getExtents)
    End Sub

    Private Sub UpdateSelectedFieldGuids()
        selectedFieldGuids.Clear()
        Dim i As Long
        For i = 0 To CheckedListBoxOfFields.CheckedItems.Count - 1
            Dim f As FieldBasic = CheckedListBoxOfFields.CheckedItems.Item(i)
            selectedFieldGuids.Add(f.Guid.ToString)
        Next
    End Sub

    ''' <summary>
    ''' Each record has four files: the boundary, the pH nutrient map and two yearly VRT maps. The
    ''' progress bar's maximum is therefore four times the record count minus one; for example, 3
    ''' records give 11. Files are fetched before CalculateMinMaxOfMap because it reads them from
    ''' local storage.
    ''' </summary>
    Private Sub DownloadAllFiles(summaryRecords As BlackBoxCore.ReportingWS.FarmpHReportDTO())

        frmStatus.UpdateProgressText("Downloading files")
        frmStatus.SetProgressBarCount((summaryRecords.Count * 4) - 1)
        frmStatus.TopMost = True
        frmStatus.Show()
        Application.DoEvents()
        System.Threading.Thread.Sleep(10)
        Dim posCounter As Short = 0
        frmStatus.SetProgressValue(posCounter)

        For Each chr As ReportingWS.FarmpHReportDTO In summaryRecords
            With chr

                WebSync.CheckLocalFileAndDownload(.FieldBoundaryFilename, False) : posCounter = frmStatus.SetProgressValue(posCounter)

                ' pH
                WebSync.CheckLocalFileAndDownload(.pH.Nutrient.Filename, False) : posCounter = frmStatus.SetProgressValue(posCounter)
                WebSync.CheckLocalFileAndDownload(.pH.VRTYear1.Filename, False) : posCounter = frmStatus.SetProgressValue(posCounter)
                WebSync.CheckLocalFileAndDownload(.pH.VRTYear2.Filename, False) : posCounter = frmStatus.SetProgressValue(posCounter)

            End With
        Next
        frmStatus.Hide()
    End Sub

    ''' <summary>
    ''' The template's Year1 and Year2 flags decide which VRT maps get statistics. The results are
    ''' written into the records that are later passed to the report builder.
    ''' </summary>
    Private Sub CalculateMinMaxOfLimeMaps(ByRef summaryRecords As BlackBoxCore.ReportingWS.FarmpHReportDTO(), template As FarmReportpHOnlyTemplate)
        For Each chr As ReportingWS.FarmpHReportDTO In summaryRecords
            With chr
                If template.Year1 Then Call CalculateMinMaxOfMap(.pH.VRTYear1.Filename, .pH.VRTYear1)
                If template.Year2 Then Call CalculateMinMaxOfMap(.pH.VRTYear2.Filename, .pH.VRTYear2)
            End With
        Next
    End Sub

    ''' <summary>
    ''' Scans the first rate of each VRT polygon. Min and max include zero rates, but the average
    ''' skips them. For example, rates 0, 2 and 4 give min 0, max 4 and average 3. An empty filename
    ''' zeroes all three values. If the file does not load, vrtMap is left unchanged.
    ''' </summary>
    Private Sub CalculateMinMaxOfMap(filename As String, ByRef vrtMap As ReportingWS.FarmpHReportVRTMapDTO)
        Dim pwXML As New Patchwork.Libraries.PWXML.Win32.PWXML
        Dim min As Single
        Dim max As Single
        Dim total As Double
        Dim first As Boolean = True
        Dim min1Set As Boolean = False
        Dim min2Set As Boolean = False
        Dim totalCount As Long = 0

        If filename = "" Then
            vrtMap.MinimumValue = 0
            vrtMap.MaximumValue = 0
            vrtMap.AverageValue = 0
            Return
        End If

        If pwXML.LoadXMLFile(FileHelper.LocalStorage & filename) Then

            pwXML.ReadWholeJob()
            For Each vrt In pwXML.PWXMLPolyVRTPolygons
                ' The first polygon seeds min and max so that they do not start from the default
                ' zero.
                If first Then
                    min = vrt.Rates(0)
                    max = vrt.Rates(0)
                    If Not vrt.Rates(0) = 0 Then
                        total = vrt.Rates(0)
                        totalCount = totalCount + 1
                    End If
                    first = False
                Else
                    min = Math.Min(min, vrt.Rates(0))
                    max = Math.Max(max, vrt.Rates(0))
                    If Not vrt.Rates(0) = 0 Then
                        total = total + vrt.Rates(0)
                        totalCount = totalCount + 1
                    End If
                End If
            Next

            vrtMap.MinimumValue = min
            vrtMap.MaximumValue = max
            ' Guards against dividing by zero when every rate is zero or there are no polygons; in
            ' the no-polygon case min and max also stay at zero.
            If totalCount = 0 Then
                vrtMap.AverageValue = 0
            Else
                vrtMap.AverageValue = total / totalCount
            End If

        End If
    End Sub

    ''' <summary>
    ''' Returns False only when no field is checked, which keeps the wizard on this step. Otherwise
    ''' it returns True, even when the service finds no records and no report is built.
    ''' </summary>
    Public Function ProcessNextButton() As Boolean Implements IsWizardForm.ProcessNextButton

        UpdateSelectedFieldGuids()

        If selectedFieldGuids.Count = 0 Then
            ShowError("Please select a field before building the report")
            Return False
        Else
            Cursor = Cursors.WaitCursor
            ' The temp folder is emptied before anything is downloaded or drawn for the new
            ' report.
            Call FileHelper.EmptyTempFolder()

            If selectedFieldGuids.Count = 0 Then
                MsgBox("No records were found for this selection of fields")
                Return False
            Else
                Call UtilHelper.ShowPleaseWait("Retrieving data for report")
                Dim summaryRecords() As ReportingWS.FarmpHReportDTO = pHReportingWS.GetFarmpHReportRecordsByFieldGUIDs(selectedFieldGuids)

                Call UtilHelper.HidePleaseWait()
                If summaryRecords.Count > 0 Then

                    DownloadAllFiles(summaryRecords)

                    Call UtilHelper.ShowPleaseWait("Building report")

                    ' Statistics are computed before Build so that the builder sees the filled-in
                    ' minimum, maximum and average values.
                    If Me.reportTemplate.SectionLimeMaps = True Then Call CalculateMinMaxOfLimeMaps(summaryRecords, reportTemplate)


                    ' Both map builders draw on mapDisplay, so they run after the downloads and
                    ' before the document is built.
                    If reportTemplate.SectionFarmMap Then FarmMapBuilder.BuildFarmBoundaryMappHOnly(mapDisplay, summaryRecords)

                    If reportTemplate.SectionFarmpHMaps Then FarmMapBuilder.BuildpHOnlyFarmMaps(mapDisplay, summaryRecords, reportTemplate)

                    FarmReportBuilderpHOnly.Build(summaryRecords, reportTemplate, reportFilename, CustomerStore.GetState.selectedCustomer, CustomerStore.GetState.selectedFarm)

                    Call UtilHelper.HidePleaseWait()
                End If

                Cursor = Cursors.Default

                Return True
            End If

        End If

    End Function

    ''' <summary>
    ''' Cancel releases the builder's document through FarmReportBuilder.ReleaseDocument.
    ''' </summary>
    Public Sub ProcessCancelButton() Implements IsWizardForm.ProcessCancelButton
        Call FarmReportBuilder.ReleaseDocument()
    End Sub

End Class
