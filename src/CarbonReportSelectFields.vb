''' <summary>
''' Lets the user load a results CSV, choose a sampling depth, tick fields of the currently selected
''' farm, preview their boundaries on a satellite map and then build a PDF carbon report. CSV rows
''' are matched to fields by name through CustomerData, filtered by depth and kept once per field
''' guid in availableFields, which fills the checked list box. Ticking items redraws the boundary
''' overlays and zooms to them. Clearing every tick returns the map to the start view captured at
''' load. On Next, the checked items become selectedFieldGuids, and enriched copies go into
''' selectedFields for the map and report builders; the PDF path is passed to the wizard through
''' wizardData.
''' </summary>
Public Class CarbonReportSelectFields
    Implements IsWizardForm

    Private wizardForm As WizardView

    Private availableFields As New List(Of CarbonResult)
    Private selectedFieldGuids As New List(Of String)
    Private selectedFields As New List(Of CarbonResult)

    Private WithEvents mapDisplay As New MapFarmReport
    Private startPoint As New GMap.NET.PointLatLng

    Private startZoom As Double
    Private selectedCustomerIndex As Integer?
    Private selectedFarmIndex As Integer?
    Private selectedDepth As Integer

    Private Sub CarbonReportSelectFields_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The page sits two container levels below the WizardView, and UpdateButtons in InitForm
        ' uses wizardForm, so this assignment has to come first.
        wizardForm = Parent.Parent

        ' Clears the shared CSV rows so that data from an earlier run cannot appear in the field
        ' list before a file is chosen here.
        CSVData.CSVDataString.Clear()

        'Handle Events
        EventInit()

        'Initialize form elements
        InitForm()

        'Clear Errors
        ClearError()

        'Initialize map if needed
        InitMap(MapHelper.MainMap.ViewArea.LocationMiddle, MapHelper.MainMap.Zoom)
        ' InitMap above copied the main map's centre and zoom, so the report map opens on the same
        ' view. CheckBoxUpdated returns to these values when nothing is checked.
        mapDisplay.StartPos = startPoint
        mapDisplay.StartZoom = startZoom
        mapDisplay.InitEvents()

        mapDisplay.Init(MapPanel.Width, MapPanel.Height, MapType.Satellite)
        MapPanel.Controls.Add(mapDisplay.Map)

        ' Choosing the first entry sets selectedDepth to 30 through
        ' DepthComboBox_SelectedIndexChanged. Because the CSV rows were just cleared, the rebuilt
        ' list is empty.
        Me.DepthComboBox.SelectedIndex = 0

        render()
    End Sub

    Private Sub CarbonReportSelectFields_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' The customer and farm indexes are recomputed from the store on every paint;
        ' CalculateListOfAvailableFields needs them to look up field guids by name.
        selectedCustomerIndex = CustomerData.GetCustomerIndexFromGuid(CustomerStore.GetState.selectedCustomer.Guid)
        selectedFarmIndex = CustomerData.GetFarmIndexFromGuid(CustomerStore.GetState.selectedCustomer.Guid, CustomerStore.GetState.selectedFarm.Guid)

        render()
    End Sub

    Private Sub EventInit()
        ' The matching RemoveHandler is in the Disposed handler, so the store stops calling this
        ' page once it is disposed.
        AddHandler CustomerStore.stateChange, AddressOf HandleCustomerStateChange
    End Sub

    Private Sub CarbonReportSelectFields_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        RemoveHandler CustomerStore.stateChange, AddressOf HandleCustomerStateChange
    End Sub

    Private Sub InitForm()
        UpdateButtons()

        ButtonHelper.UpdateGeneralButtonStyle(SelectAllButton)

        ButtonHelper.UpdateGeneralButtonStyle(SelectNoneButton)
    End Sub

    Private Sub UpdateButtons()
        wizardForm.PreviousButton.Visible = False
        wizardForm.NextButton.Visible = True
    End Sub

    Public Sub render()
        RenderLayout(CustomerStore.GetState())
        ' The main field tree stays disabled while this page is shown, because render runs on load
        ' and again on every paint.
        frmMain.treFarmFieldList.Enabled = False
    End Sub

    Private Sub HandleCustomerStateChange(ByVal customerState As CustomerState)
        RenderLayout(customerState)
    End Sub

    Private Sub ClearError()
        ErrorLabel.Visible = False
    End Sub

    Private Sub ShowError(ByVal ErrorText As String)
        ErrorLabel.Text = ErrorText
        ErrorLabel.Visible = True
    End Sub

    Public Sub InitMap(ByVal startP As GMap.NET.PointLatLng, ByVal startZ As Double)
        startPoint.Lat = startP.Lat
        startPoint.Lng = startP.Lng
        startZoom = startZ
    End Sub

    Private Sub MapPanel_Resize(sender As Object, e As EventArgs) Handles MapPanel.Resize
        ' Keeps the map square, sized to the panel's shorter side. For example, a 400 by 300 panel
        ' gives a 300 by 300 map.
        If MapPanel.Height > MapPanel.Width Then
            mapDisplay.Map.Width = MapPanel.Width
            mapDisplay.Map.Height = MapPanel.Width
        Else
            mapDisplay.Map.Width = MapPanel.Height
            mapDisplay.Map.Height = MapPanel.Height
        End If
    End Sub

    Private Sub RenderLayout(ByVal customerState As CustomerState)
        'Close dialog boxes
        DialogHelper.CloseDialogs()
        Me.Dock = DockStyle.Fill
    End Sub

    Private Sub CSVFileButton_Click(sender As Object, e As EventArgs) Handles CSVFileButton.Click

        OpenFileDialog.Filter = "CSV File (*.csv)|*.csv"
        ' Blanking the name stops the dialog from preselecting the previously chosen file.
        OpenFileDialog.FileName = ""

        If (OpenFileDialog.ShowDialog() = DialogResult.OK) Then

            CSVFileTextBox.Text = OpenFileDialog.FileName
            ' The import fills CSVData.CSVDataString, which CalculateListOfAvailableFields reads;
            ' the list is then rebuilt for the current depth.
            CSVData.ImportCSVDataWithOptions(CSVFileTextBox.Text, True)
            UpdateFieldList()
        End If

    End Sub

    Private Sub DepthComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DepthComboBox.SelectedIndexChanged
        ' The chosen index becomes the depth that is compared with column 7 of each CSV row. Any
        ' other index leaves the previous depth in place.
        Select Case DepthComboBox.SelectedIndex
            Case 0
                selectedDepth = 30
            Case 1
                selectedDepth = 60
            Case 2
                selectedDepth = 90
        End Select

        UpdateFieldList()
    End Sub

    Private Sub AddToAvailableFields(ByVal fieldGuid As String, ByVal fieldName As String, ByVal row As CSVRowString)
        ' The first qualifying row for a field guid wins, and later rows for the same field are
        ' ignored.
        For Each field In availableFields
            If field.Guid = fieldGuid Then Exit Sub
        Next

        Dim newField As New CarbonResult()
        newField.Guid = fieldGuid
        newField.FieldName = fieldName

        ' Fixed column positions are used: 6 is bulk density, 7 is depth and 10 to 18 are results.
        ' Convert.ToSingle throws on non-numeric text, so one bad cell stops the whole list build.
        newField.ResultDepth = Convert.ToSingle(row.Values(7))
        newField.BulkDensityKgPerL = Convert.ToSingle(row.Values(6))
        ' The SIC value may carry a < or > prefix, which is removed so that "<0.1" parses as 0.1.
        newField.SICPercent = Convert.ToSingle(row.Values(10).Replace("<", "").Replace(">", ""))
        newField.TotalCarbonPercent = Convert.ToSingle(row.Values(11))
        newField.TotalNitrogenPercent = Convert.ToSingle(row.Values(12))
        newField.CNRatio = Convert.ToSingle(row.Values(13))
        newField.OrganicMatterPercent = Convert.ToSingle(row.Values(14))
        newField.SOCPercent = Convert.ToSingle(row.Values(15))
        newField.ActiveCarbonMgPerKg = Convert.ToSingle(row.Values(16))
        newField.ActiveCarbonPercent = Convert.ToSingle(row.Values(17))
        newField.OCSTPerHa = Convert.ToSingle(row.Values(18))

        availableFields.Add(newField)
    End Sub

    Private Sub CalculateListOfAvailableFields()
        'Find all rows in the results that could be used to produce this report
        For Each row As CSVRowString In CSVData.CSVDataString
            Dim fieldName As String = row.Values(5)
            ' Depth is parsed as an integer, so "30" is accepted but "30.0" raises a
            ' FormatException.
            Dim resultDepth As Integer = Convert.ToInt32(row.Values(7))

            Dim fieldGuid As String = CustomerData.GetFieldGuidByFieldName(selectedCustomerIndex, selectedFarmIndex, fieldName)
            ' An empty guid means the name was not found in the selected farm. Rows at any other
            ' depth are skipped as well.
            If fieldGuid <> "" And selectedDepth = resultDepth Then
                'Field found, add details to the list
                AddToAvailableFields(fieldGuid.ToString(), fieldName, row)
            End If
        Next
    End Sub

    Private Sub UpdateFieldList()
        ' The list is rebuilt from scratch after a depth or file change, so any previous ticks are
        ' lost.
        availableFields.Clear()
        CalculateListOfAvailableFields()

        Me.CheckedListBoxOfFields.DisplayMember = "DisplayName"
        Me.CheckedListBoxOfFields.ValueMember = "Value"

        CheckedListBoxOfFields.Items.Clear()

        For Each field In availableFields

            Me.CheckedListBoxOfFields.Items.Add(field, False)
        Next

        ' Every item was added unchecked, so this clears the boundary overlays and resets the map
        ' to the start view.
        CheckBoxUpdated()
    End Sub

    Public Sub UpdateNextButton(ByRef nextButton As Button) Implements IsWizardForm.UpdateNextButton
        nextButton.Text = "Build Report"
    End Sub

    Private Sub CheckBoxUpdated()
        If Me.CheckedListBoxOfFields.CheckedItems.Count = 0 Then
            ' With nothing checked, the overlays are removed and the map goes back to the position
            ' and zoom saved at load.
            mapDisplay.ClearOverlays("Boundary")
            mapDisplay.Map.Position = startPoint
            mapDisplay.Map.Zoom = startZoom
        Else
            BuildBoundaryMaps()
        End If
    End Sub

    Private Sub CheckedListBoxOfFields_SelectedValueChanged(sender As Object, e As EventArgs) Handles CheckedListBoxOfFields.SelectedValueChanged
        CheckBoxUpdated()
    End Sub

    Private Sub CheckedListBoxOfFields_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles CheckedListBoxOfFields.ItemCheck
        ' ItemCheck is raised before the check state changes, so the refresh runs afterwards.
        BeginInvoke(New MethodInvoker(AddressOf CheckBoxUpdated))
    End Sub

    Private Sub BuildBoundaryMaps()
        mapDisplay.ClearOverlays("Boundary")

        ' Each checked item is cast back to CarbonResult and its boundary is added by guid. The
        ' map then zooms to the combined extents of all boundaries.
        For i As Long = 0 To Me.CheckedListBoxOfFields.CheckedItems.Count - 1
            Dim thisField As CarbonResult = Me.CheckedListBoxOfFields.CheckedItems(i)
            mapDisplay.AddFieldBoundaryForFarm(thisField.Guid)
        Next i

        mapDisplay.ZoomToExtents(mapDisplay.getExtents())
    End Sub


    Private Sub SelectAllButton_Click(sender As Object, e As EventArgs) Handles SelectAllButton.Click
        ' Each SetItemCheckState raises ItemCheck, which queues a deferred CheckBoxUpdated; the
        ' direct call below redraws at once.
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

    Private Sub UpdateSelectedFieldGuids()        'Extract the checked fields into a list of guids
        selectedFieldGuids.Clear()
        ' Reads the list's current check state, so it must run at the moment Next is pressed
        ' rather than from a cached selection.
        For i As Long = 0 To CheckedListBoxOfFields.CheckedItems.Count - 1
            Dim thisField As CarbonResult = CheckedListBoxOfFields.CheckedItems(i)
            selectedFieldGuids.Add(thisField.Guid)
        Next i
    End Sub

    Public Sub ProcessCancelButton() Implements BlackBoxCore.IsWizardForm.ProcessCancelButton
        'Nothing to cancel on this page
    End Sub


    Private Function GetBoundaryFilenameForField(ByVal fieldGuid As String)
        ' Loads the field's boundary layers into CustomerData.BoundaryLayers and returns the first
        ' filename. First throws InvalidOperationException when the list is empty. With no As
        ' clause, the function returns Object.
        BBCoreWSHelper.GetListOfBoundaryLayers(fieldGuid)
        Return CustomerData.BoundaryLayers.First.Filename
    End Function

    Private Sub BuildSelectedResults()
        selectedFields.Clear()

        Dim selectedCustomer As Customer = CustomerStore.GetState().selectedCustomer
        Dim selectedFarm As Farm = CustomerStore.GetState().selectedFarm

        ' The outer loop runs over the selected guids, so selectedFields follows the order of the
        ' checks. Since availableFields holds one entry per guid, each guid matches at most once.
        For Each selectedFieldGuid In selectedFieldGuids
            For Each availableField In availableFields
                If availableField.Guid = selectedFieldGuid Then
                    'We've found a matching entry so copy it to the list of fields
                    Dim newField As New CarbonResult()
                    newField.Guid = availableField.Guid
                    newField.FieldName = availableField.FieldName

                    newField.ResultDepth = availableField.ResultDepth
                    newField.BulkDensityKgPerL = availableField.BulkDensityKgPerL
                    newField.SICPercent = availableField.SICPercent
                    newField.TotalCarbonPercent = availableField.TotalCarbonPercent
                    newField.TotalNitrogenPercent = availableField.TotalNitrogenPercent
                    newField.CNRatio = availableField.CNRatio
                    newField.OrganicMatterPercent = availableField.OrganicMatterPercent
                    newField.SOCPercent = availableField.SOCPercent
                    newField.ActiveCarbonMgPerKg = availableField.ActiveCarbonMgPerKg
                    newField.ActiveCarbonPercent = availableField.ActiveCarbonPercent
                    newField.OCSTPerHa = availableField.OCSTPerHa

                    ' The boundary filename and crop area are fetched only for selected fields,
                    ' costing one boundary lookup and one field lookup per field.
                    newField.FieldBoundaryFilename = GetBoundaryFilenameForField(availableField.Guid)
                    Dim fieldFromDB As Field = CustomerData.GetFieldFromGuid(selectedCustomer.Guid, selectedFarm.Guid, availableField.Guid)
                    newField.FieldSize = fieldFromDB.sizeCropArea

                    selectedFields.Add(newField)

                End If
            Next
        Next
    End Sub

    Public Function ProcessNextButton() As Boolean Implements BlackBoxCore.IsWizardForm.ProcessNextButton
        'Extract the checked items into a list of guids
        UpdateSelectedFieldGuids()

        If selectedFieldGuids.Count = 0 Then
            ' Returning False keeps the wizard on this page and shows the message in the inline
            ' error label.
            ShowError("Please select a field before building the report")
            Return False
        End If

        Me.Cursor = Cursors.WaitCursor
        Try
            ' The temp folder is emptied before the new PDF is written into it.
            FileHelper.EmptyTempFolder()

            If selectedFieldGuids.Count = 0 Then
                MsgBox("No records were found for this selection of fields")
                Return False
            End If

            ' Each ShowPleaseWait is paired with a HidePleaseWait, and the Catch also hides the
            ' message if a step fails.
            UtilHelper.ShowPleaseWait("Retrieving data for report")
            BuildSelectedResults()
            UtilHelper.HidePleaseWait()

            UtilHelper.ShowPleaseWait("Building report")

            'Build the cartographic data for the map
            CarbonMapBuilder.BuildCarbonMaps(mapDisplay, selectedFields)

            'Assemble the report
            Dim filename As String = FileHelper.TempFolder & "CarbonReport.pdf"
            CarbonReportBuilder.Build(selectedFields, filename, CustomerStore.GetState().selectedCustomer, CustomerStore.GetState().selectedFarm)

            UtilHelper.HidePleaseWait()

            'Display the report
            wizardForm.wizardData.Clear()
            ' wizardData ends up holding only the PDF path, which is the hand-off to the page that
            ' displays the report.
            wizardForm.wizardData.Add(filename)
            Me.Cursor = Cursors.Default
            Return True
        Catch
            UtilHelper.HidePleaseWait()
            ' The original exception is rethrown after the wait message is hidden. The Finally
            ' block restores the cursor on every exit, including early returns.
            Throw
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

End Class
