' Shows the currently selected field in one view: its details and map, its crop seasons, the
' cropping fields of the chosen season, and the job records of the chosen cropping field. Most
' data comes from web service calls that complete through events. Each request stores a new Guid
' as its user state, and the matching handler ignores any response carrying a different one. When
' seasons arrive, the season stored under "Recording" in CropSeasonStore is settled and its
' cropping fields are requested. When field info arrives, the labels are filled and the map is
' built, and selecting a cropping field loads its job records. EventInit must run before render,
' or the responses reach no handler.
Imports BrightIdeasSoftware

Public Class FieldRecordingView

    ''' <summary>
    ''' Set by fieldInfoGet or HandleFieldInfoUpdated, and read by BuildMoreInfo, InitialiseMap and
    ''' UpdateMap, each of which checks it for Nothing.
    ''' </summary>
    Private fieldInfoForField As New FieldInfo

    ''' <summary>
    ''' Sorted by ToDate, oldest first, so Last is the default season. An empty response leaves the
    ''' earlier contents in place.
    ''' </summary>
    Private cropSeasonsForUser As New List(Of CropSeason)
    Public WithEvents MapDisplay As New MapFieldInfo

    ''' <summary>
    ''' Each of these holds the Guid of the latest request of its kind, so an older response that
    ''' arrives after a newer request is dropped by its handler.
    ''' </summary>
    Private getCropSeasonTransaction As Guid
    Private getFieldInfoTransaction As Guid
    Private getCroppingFieldTransaction As Guid
    ''' <summary>
    ''' Built in croppingFieldSelected and passed as the last title part to the job record forms.
    ''' </summary>
    Private selectedCroppingFieldName As String
    Private selectedCroppingField As CroppingField
    Private jobRecordsForCroppingField As List(Of JobInfo)


    ''' <summary>
    ''' Only subscribes to events here; data is loaded when render is called.
    ''' </summary>
    Private Sub RecordingView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Dock = DockStyle.Fill
        EventInit()
        MapDisplay.InitEvents()
    End Sub

    ''' <summary>
    ''' Clears the cropping field list and starts both requests. The results are applied later in
    ''' cropSeasonGet and fieldInfoGet.
    ''' </summary>
    Public Sub render()
        CropFieldObjectListView.Items.Clear()
        FetchCropSeasons()
        FetchFieldInfo()

        StyleEmptyMessages()
    End Sub

    Private Sub FetchCropSeasons()
        getCropSeasonTransaction = Guid.NewGuid()
        CropSeasonWS.GetCropSeasonFromUserGuid(getCropSeasonTransaction)
    End Sub

    Private Sub FetchFieldInfo()
        ' With no selected field no request is made, so the labels and map keep what they last
        ' showed.
        Dim field = CustomerStore.GetState().selectedField
        If (field IsNot Nothing) Then
            getFieldInfoTransaction = Guid.NewGuid()
            FieldInfoWS.GetFieldInfoByFieldGuid(field.Guid, getFieldInfoTransaction)
        End If
    End Sub

    Private Sub FetchCropFields()
        Dim field As Field = CustomerStore.GetState.selectedField
        ' Needs both a season stored for "Recording" and a selected field. It is called after
        ' seasons load, after a season is picked and after a cropping field is saved.
        Dim selectedCropSeason As CropSeason = CropSeasonStore.GetCropSeasonStateForForm("Recording")

        If selectedCropSeason IsNot Nothing AndAlso field IsNot Nothing Then

            getCroppingFieldTransaction = Guid.NewGuid()

            FieldInfoWS.GetCroppingFieldsByCropSeasonAsync(field.Guid, selectedCropSeason.Guid, getCroppingFieldTransaction)
        End If
    End Sub



    ''' <summary>
    ''' An empty list clears the job record panel. The add button is hidden when the first cropping
    ''' field is marked as the whole field. The previous row index is reapplied; with no previous
    ''' selection, the first row is selected, which loads that row's job records through
    ''' SelectionChanged.
    ''' </summary>
    Private Sub BuildCropFieldResults(ByVal croppingFields As List(Of CroppingField))

        If (croppingFields.Count <= 0) Then
            noCroppingFieldSelected()
        End If

        If (croppingFields.Count > 0 AndAlso croppingFields.First.isWholeField = True) Then
            AddCroppingFieldButton.Visible = False
        Else
            AddCroppingFieldButton.Visible = True
        End If

        Dim currentIndex = CropFieldObjectListView.SelectedIndex

        CropFieldObjectListView.SetObjects(croppingFields)

        If (currentIndex = -1) Then
            CropFieldObjectListView.SelectedIndex = 0
        Else
            CropFieldObjectListView.SelectedIndex = currentIndex
        End If

    End Sub

    Private Sub StyleEmptyMessages()
        ' Both overlays are cast to TextOverlay so they can be given the same border, background
        ' and top-centre alignment.
        Dim cropFieldEmptyMessage = CType(CropFieldObjectListView.EmptyListMsgOverlay, TextOverlay)
        Dim jobRecordsEmptyMessage = CType(JobRecordObjectListView.EmptyListMsgOverlay, TextOverlay)

        JobRecordObjectListView.EmptyListMsg = "Please select a Cropping Field"

        'Format Empty Messages
        With cropFieldEmptyMessage
            .BorderColor = Color.Black
            .BackColor = Color.White
            .Alignment = ContentAlignment.TopCenter
        End With

        With jobRecordsEmptyMessage
            .BorderColor = Color.Black
            .BackColor = Color.White
            .Alignment = ContentAlignment.TopCenter
        End With

    End Sub

    ''' <summary>
    ''' Gives the combo a single item keyed -1 that carries the message, so it still has something
    ''' to show when there are no seasons.
    ''' </summary>
    Private Function getEmptyField()
        Dim emptyList As New List(Of KeyValuePair(Of Int64, String))
        emptyList.Add(New KeyValuePair(Of Int64, String)(-1, "There are no available Crop Seasons"))
        Return emptyList
    End Function

    Private Sub InitialiseCropSeasons(ByVal cropSeasons As List(Of CropSeason))
        CropSeasonCombo.DisplayMember = "Value"
        CropSeasonCombo.ValueMember = "Key"

        ' With no seasons, the combo shows the placeholder and the stored season is invalidated,
        ' and cropSeasonsForUser is not replaced.
        If (cropSeasons.Count <= 0) Then
            CropSeasonCombo.DataSource = getEmptyField()
            CropSeasonStore.invalidateState()
            Exit Sub
        End If

        ' Ordering by the parsed end date makes Last the season that ends latest.
        cropSeasons = cropSeasons.OrderBy(Function(cropSeason As CropSeason) DateTime.Parse(cropSeason.ToDate)).ToList
        cropSeasonsForUser = cropSeasons

        PopulateCropSeasonDropDown()
    End Sub

    Private Function isInCropSeasonList(ByVal currentCropSeason As CropSeason) As Boolean
        Return cropSeasonsForUser.Exists(Function(cropSeason) cropSeason.Id.Equals(currentCropSeason.Id))
    End Function

    ''' <summary>
    ''' Falls back to the latest-ending season when the store has none or holds one not in the
    ''' user's list (compared by Id). The fallback is written back so that FetchCropFields, called
    ''' next, asks for the same season the combo shows.
    ''' </summary>
    Private Function SelectedCropSeasonId()
        Dim currentCropSeason As CropSeason = CropSeasonStore.GetCropSeasonStateForForm("Recording")

        If (currentCropSeason Is Nothing OrElse Not isInCropSeasonList(currentCropSeason)) Then

            currentCropSeason = cropSeasonsForUser.Last

            CropSeasonStore.SetCropSeasonStateForForm("Recording", currentCropSeason)
        End If

        Return currentCropSeason.Id
    End Function

    Private Sub PopulateCropSeasonDropDown()
        ' Each item is keyed by the season Id and labelled "Name - From: dd/MM/yyyy To:
        ' dd/MM/yyyy".
        Dim formDataForComboBox = New List(Of KeyValuePair(Of Int64, String))

        For Each cropSeason As CropSeason In cropSeasonsForUser

            Dim cropSeasonName As String = cropSeason.Name
            Dim fromDate As String = cropSeason.FromDate.ToString("dd/MM/yyyy")
            Dim toDate As String = cropSeason.ToDate.ToString("dd/MM/yyyy")
            Dim valueLabel = String.Format(("{0} - From: {1} To: {2}"), cropSeasonName, fromDate, toDate)

            formDataForComboBox.Add(New KeyValuePair(Of Int64, String)(cropSeason.Id, valueLabel))

        Next

        ' The data source is set before SelectedValue, so the Id can be matched against the new
        ' items.
        CropSeasonCombo.DataSource = formDataForComboBox
        CropSeasonCombo.SelectedValue = SelectedCropSeasonId()

    End Sub

    Private Sub InitialiseMap()
        Dim field = CustomerStore.GetState().selectedField

        If (field IsNot Nothing) Then

            ' The old markers, boundary and map control are removed first, so repeated calls (for
            ' example on Resize) do not stack them.
            MapDisplay.ClearAllMarkers()
            MapDisplay.ClearOverlays("Boundary")
            MapPanel.Controls.Remove(MapDisplay.Map)

            Dim hasBoundary = MapDisplay.fieldHasBoundary(field.Guid)
            Dim hasFieldReference = fieldInfoForField IsNot Nothing AndAlso fieldInfoForField.fieldReference IsNot Nothing

            ' With neither a boundary nor a reference point there is nothing to draw. The message
            ' is shown and the map stays off the panel.
            If (hasBoundary = False AndAlso hasFieldReference = False) Then
                MapMessageLabel.Visible = True
                Exit Sub
            End If

            ' The map is sized to the panel's current size, which is why a resize rebuilds it.
            MapDisplay.Init(MapPanel.Width, MapPanel.Height, MapType.Satellite)
            MapPanel.Controls.Add(MapDisplay.Map)

            UpdateMap(field)
            MapMessageLabel.Visible = False
        End If
    End Sub

    Private Sub UpdateMap(ByVal field As Field)
        If fieldInfoForField IsNot Nothing AndAlso fieldInfoForField.fieldReference IsNot Nothing Then
            ' The reference point becomes a marker and the map is centred on it.
            Dim newMarker As New GMap.NET.PointLatLng(fieldInfoForField.fieldReference.Latitude, fieldInfoForField.fieldReference.Longitude)
            MapDisplay.AddMarker(newMarker)
            MapDisplay.Map.Position = newMarker
        End If

        ' The boundary is drawn only when the map reports one for this field's Guid.
        If MapDisplay.fieldHasBoundary(field.Guid) Then
            MapDisplay.AddFieldBoundary(field.Guid, True, False, Color.FromArgb(50, 255, 0, 0), Color.Blue, 3)
        End If
    End Sub

    ''' <summary>
    ''' Each AddHandler adds a new subscription, so this is meant to run once, from Load.
    ''' </summary>
    Private Sub EventInit()
        AddHandler FieldInfoDialog.fieldInfoUpdated, AddressOf HandleFieldInfoUpdated
        ' The updated season passed by the dialog is ignored and the whole season list is fetched
        ' again.
        AddHandler CropSeasonDialog.cropSeasonUpdated, Sub(cropSeason) FetchCropSeasons()
        AddHandler CropFieldDialog.croppingFieldSaved, AddressOf CropFieldSaved
        AddHandler CropSeasonWS.recordingWS.GetCropSeasonByUserGUIDCompleted, AddressOf cropSeasonGet
        AddHandler FieldInfoWS.recordingWS.GetFieldInfoByFieldGUIDCompleted, AddressOf fieldInfoGet
        AddHandler FieldInfoWS.recordingWS.GetCroppingFieldListByUserGUIDCompleted, AddressOf croppingFieldsGet

    End Sub

    Public Sub cropSeasonGet(ByVal sender As Object, ByVal response As RecordingWS.GetCropSeasonByUserGUIDCompletedEventArgs)
        ' Only the response to the latest season request is used, and only when Item2 of the
        ' validated result is False.
        If response.UserState.Equals(getCropSeasonTransaction) Then
            Dim result = CropSeasonWS.GetCropSeasonFromUserGuidCompleted(response, AddressOf render)

            If Not result.Item2 Then
                ' InitialiseCropSeasons runs first because it settles the stored season through
                ' SelectedCropSeasonId, and FetchCropFields reads that season.
                InitialiseCropSeasons(result.Item1)
                FetchCropFields()

                If (result.Item1.Count = 0) Then
                    AddCroppingFieldButton.Hide()
                    AddJobRecordButton.Hide()
                Else
                    AddCroppingFieldButton.Show()
                    ' The job record button needs a selected cropping field to attach the record
                    ' to.
                    If CropFieldObjectListView.SelectedObject IsNot Nothing Then AddJobRecordButton.Show()
                End If
            End If
        End If
    End Sub

    Public Sub fieldInfoGet(ByVal sender As Object, ByVal response As RecordingWS.GetFieldInfoByFieldGUIDCompletedEventArgs)
        If response.UserState.Equals(getFieldInfoTransaction) Then
            Dim result = FieldInfoWS.ValidateGetFieldInfoByFieldGuid(response, AddressOf render)

            If Not result.Item2 Then
                ' The info is stored before BuildMoreInfo and InitialiseMap because both read the
                ' field reference from it.
                fieldInfoForField = result.Item1
                BuildMoreInfo()
                InitialiseMap()
            End If
        End If
    End Sub

    Public Sub croppingFieldsGet(ByVal sender As Object, ByVal response As RecordingWS.GetCroppingFieldListByUserGUIDCompletedEventArgs)
        If response.UserState.Equals(getCroppingFieldTransaction) Then
            Dim result = FieldInfoWS.ValidateGetCroppingFieldsByCropSeason(response, AddressOf render)
            If Not result.Item2 Then
                BuildCropFieldResults(result.Item1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refetching the list keeps the current row through BuildCropFieldResults.
    ''' </summary>
    Private Sub CropFieldSaved(ByVal cropField As CroppingField)
        FetchCropFields()
    End Sub

    Private Sub BuildMoreInfo()
        Dim field As Field = CustomerStore.GetState().selectedField

        If field IsNot Nothing Then

            ' A zero area shows "-". Other areas are rounded to three decimals, so 12.34567 shows
            ' as 12.346.
            Dim customerArea = CustomerStore.GetState().selectedField.sizeCustomer
            Dim workingArea = CustomerStore.GetState().selectedField.sizeCropArea

            FieldNameLabel.Text = field.Name

            FieldReferenceLabel.Text = (If((fieldInfoForField IsNot Nothing AndAlso
                                           fieldInfoForField.fieldReference IsNot Nothing AndAlso
                                           fieldInfoForField.fieldReference.Reference <> ""), fieldInfoForField.fieldReference.Reference, "-"))

            FieldAreaLabel.Text = (If(customerArea <> 0, Math.Round(customerArea, 3).ToString, "-"))

            SoilTypeLabel.Text = If(fieldInfoForField IsNot Nothing AndAlso
                                       fieldInfoForField.soilType IsNot Nothing, fieldInfoForField.soilType.type, "-")
            SoilTextureLabel.Text = If(fieldInfoForField IsNot Nothing AndAlso
                                       fieldInfoForField.soilTexture IsNot Nothing, fieldInfoForField.soilTexture.texture, "-")

            CropAreaLabel.Text = (If(workingArea <> 0, Math.Round(workingArea, 3).ToString, "-"))
        End If

    End Sub

    Private Sub FieldInfoEdit_Click(sender As Object, e As EventArgs) Handles FieldInfoEdit.Click
        ' The current info is handed to the dialog as is, including Nothing before any has loaded.
        FieldInfoDialog.fieldInfo = fieldInfoForField
        FieldInfoDialog.dialog.Open()
    End Sub

    Private Sub HandleFieldInfoUpdated(ByVal fieldInfo As FieldInfo)
        fieldInfoForField = fieldInfo

        BuildMoreInfo()
        ' A visible message means InitialiseMap left early without adding the map, so it is
        ' retried with the new field info. Otherwise the existing markers and boundary are cleared
        ' before they are added again.
        If MapMessageLabel.Visible Then
            MapMessageLabel.Visible = False : InitialiseMap()
        Else
            MapDisplay.ClearAllMarkers()
            MapDisplay.ClearOverlays("Boundary")
            UpdateMap(CustomerStore.GetState().selectedField)
        End If

    End Sub

    ''' <summary>
    ''' This is bound to DropDownClosed, so it runs only when the user closes the list, not when
    ''' PopulateCropSeasonDropDown sets SelectedValue. Picking the -1 placeholder finds no season,
    ''' so Nothing is stored and FetchCropFields makes no request.
    ''' </summary>
    Private Sub CropSeasonCombo_SelectedIndexChanged(sender As ComboBox, e As EventArgs) Handles CropSeasonCombo.DropDownClosed

        If sender.SelectedIndex <> -1 Then
            Dim selectedCropSeasonId = sender.SelectedItem.key
            Dim cropSeasonSelected As CropSeason

            cropSeasonSelected = cropSeasonsForUser.Find(Function(cropSeason) cropSeason.Id.Equals(selectedCropSeasonId))

            CropSeasonStore.SetCropSeasonStateForForm("Recording", cropSeasonSelected)

            FetchCropFields()

        End If

    End Sub

    Private Sub AddButton_Click(sender As Object, e As EventArgs) Handles AddCroppingFieldButton.Click
        CropFieldDialog.dialog.Open()
    End Sub

    Private Sub CropFieldObjectListView_ButtonClick(sender As Object, e As BrightIdeasSoftware.CellClickEventArgs) Handles CropFieldObjectListView.ButtonClick
        ' Only the edit column opens the dialog, and it passes the clicked row's cropping field as
        ' the existing record.
        If e.Column.AspectName.Equals("editText") Then
            Dim modelRecord As Object = e.Model
            CropFieldDialog.existingCroppingFieldRecord = modelRecord
            CropFieldDialog.dialog.Open()
        End If
    End Sub

    Private Sub FieldRecordingView_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        ' Rebuilding the map is what resizes it to the panel.
        If CustomerStore.GetState().selectedField IsNot Nothing Then
            InitialiseMap()
        End If

    End Sub


    Private Sub CropFieldObjectListView_SelectionChanged(sender As Object, e As EventArgs) Handles CropFieldObjectListView.SelectionChanged

        ' Without a selected row the job record panel is reset.
        Dim selectedCropField As CroppingField = sender.selectedObject

        If selectedCropField IsNot Nothing Then
            croppingFieldSelected(selectedCropField)
        Else
            noCroppingFieldSelected()
        End If
    End Sub

    Private Sub croppingFieldSelected(croppingField As CroppingField)
        selectedCroppingField = croppingField
        Dim hectares = "ha"
        ' For suffix "A", crop "Wheat", variety "X" and area 5, the title reads "A - Wheat/X -
        ' 5ha". For a whole field the suffix part is empty, leaving a leading space.
        Dim suffix = If(croppingField.isWholeField = False, croppingField.suffix & " -", "")
        Dim cropName = String.Format(("{0} {1}/{2} - {3}{4}"), suffix, croppingField.crop.cropName, croppingField.crop.variety, croppingField.cropArea, hectares)
        selectedCroppingFieldName = cropName

        Dim jobRecordsTitle = String.Format(("Job Records for Cropping Field: {0}"), cropName)
        JobRecordsLabel.Text = jobRecordsTitle

        JobRecordObjectListView.EmptyListMsg = "Please add a job record"
        ' Unlike the other requests, this call returns the job records directly rather than
        ' through a completion event.
        jobRecordsForCroppingField = JobRecordingWS.GetJobRecordingsByCroppingField(croppingField.guid)
        JobRecordObjectListView.SetObjects(jobRecordsForCroppingField)
        AddJobRecordButton.Show()
    End Sub

    Private Sub noCroppingFieldSelected()
        ' Resets the job panel to its no-selection state and hides the add button, so no record
        ' can be added without a cropping field.
        JobRecordsLabel.Text = "Job Records"
        JobRecordObjectListView.EmptyListMsg = "Please select a Cropping Field"
        JobRecordObjectListView.Items.Clear()
        AddJobRecordButton.Hide()
    End Sub

    Private Sub AddJobRecordButton_Click(sender As Object, e As EventArgs) Handles AddJobRecordButton.Click
        ' Reads the selected customer, farm, field and stored season without checks, so all of
        ' them must be set before the button is clickable.
        Dim companyName = CustomerStore.GetState().selectedCustomer.CompanyName
        Dim farmName = CustomerStore.GetState().selectedFarm.Name
        Dim fieldName = CustomerStore.GetState().selectedField.Name
        Dim cropSeasonName = CropSeasonStore.GetCropSeasonStateForForm("Recording").Name

        frmMain.RecordingLayout.showFormView(New JobInfoForm(selectedCroppingField), "Add Job Record Information", {companyName, farmName, fieldName, cropSeasonName, selectedCroppingFieldName})
    End Sub

    ' handles the deletion when click delete 
    Private Sub handleDelete(ByVal jobToDelete As JobInfo)
        ' The record removed from the local list is the one whose id equals the value
        ' DeleteJobRecord returns. First throws InvalidOperationException if none matches, and the
        ' list is only rebound after a successful removal.
        Dim deleted = JobRecordingWS.DeleteJobRecord(jobToDelete.jobId, jobToDelete.id)
        Dim deletedRecord = jobRecordsForCroppingField.Where(Function(jobRecord) jobRecord.id.Equals(deleted)).First
        jobRecordsForCroppingField.Remove(deletedRecord)
        JobRecordObjectListView.SetObjects(jobRecordsForCroppingField)
    End Sub


    Private Sub EditJobRecord_ButtonClick(sender As Object, e As BrightIdeasSoftware.CellClickEventArgs) Handles JobRecordObjectListView.ButtonClick

        ' The edit column opens the job form for this job's id and adds its job type as an extra
        ' title part. The delete column asks for confirmation first, naming the job type and end
        ' date.
        If e.Column.AspectName.Equals("canEdit") Then

            Dim companyName = CustomerStore.GetState().selectedCustomer.CompanyName
            Dim farmName = CustomerStore.GetState().selectedFarm.Name
            Dim fieldName = CustomerStore.GetState().selectedField.Name
            Dim cropSeasonName = CropSeasonStore.GetCropSeasonStateForForm("Recording").Name

            Dim modelRecord As JobInfo = e.Model
            Dim jobTypeValue = modelRecord.jobTypeValue
            Dim jobId = modelRecord.jobId

            frmMain.RecordingLayout.showFormView(New JobInfoForm(selectedCroppingField, jobId), "Edit Job Record Information", {companyName, farmName, fieldName, cropSeasonName, selectedCroppingFieldName, jobTypeValue})

        ElseIf e.Column.AspectName.Equals("canDelete") Then
            Dim modelRecord As JobInfo = e.Model

            If MsgBox("Are you sure you want to delete the Job Record with the type of: " & modelRecord.jobTypeValue & " and the date of " & modelRecord.endDate.ToLongDateString & "?", MsgBoxStyle.YesNo, "Delete") = MsgBoxResult.Yes Then

                ' confirmation to delete
                handleDelete(modelRecord)
            End If

        End If


    End Sub
End Class
