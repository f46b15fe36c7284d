' A user control that shows the selected farm's address details, a crop season drop-down, a job
' table and a satellite map of field boundaries. render loads the farm details synchronously, then
' starts an asynchronous crop season request. When that request completes, the seasons are sorted
' and put in the drop-down, cropping fields are requested asynchronously for the map, and jobs are
' loaded synchronously. Each asynchronous request is tagged with a new Guid kept in a field, and a
' reply whose UserState does not match it is ignored. The chosen season is shared through the crop
' season store under "Recording", and the web service handlers are attached on Load and detached
' on Disposed.
Imports BlackBoxCore.CropSeasonStore
Imports BlackBoxCore.CustomerStore
Imports BlackBoxCore.CropSeasonWS
Imports BlackBoxCore.FieldInfoWS

Public Class FarmRecordingView

    ''' <summary>
    ''' Tag of the latest crop season request. A completion whose UserState differs, such as an
    ''' earlier request or one made by another instance sharing the service, is dropped.
    ''' </summary>
    Private getCropSeasonTransaction As Guid
    Private getCroppingFieldsTransaction As Guid
    ''' <summary>
    ''' The last non-empty season list, sorted by end date. It is left unchanged when an empty list
    ''' arrives. The drop-down handler looks seasons up here, and the fallback choice is taken from
    ''' it.
    ''' </summary>
    Private cropSeasonsForUser As List(Of CropSeason)
    Private currentFarmInfo As FarmInfo
    ''' <summary>
    ''' The Map control is removed from MapPanel and added again each time InitialiseMap runs.
    ''' </summary>
    Private WithEvents MapDisplay As New MapFarmInfo

    Private Sub FarmRecordingView_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dock = DockStyle.Fill
        EventInit()
        MapDisplay.InitEvents()
    End Sub

    ''' <summary>
    ''' Requires a selected farm in CustomerStore, because getFarmInfo dereferences it without a
    ''' check.
    ''' </summary>
    Sub render()
        getFarmInfo()
        FetchCropSeasons()
    End Sub

    Private Sub EventInit()

        ' Reloads the seasons, and through them the map and jobs, whenever the season dialog
        ' reports a change.
        AddHandler CropSeasonDialog.cropSeasonUpdated, AddressOf FetchCropSeasons

        ' These events belong to shared service objects, so they must be removed in Disposed, or a
        ' disposed view would keep handling replies.
        AddHandler CropSeasonWS.recordingWS.GetCropSeasonByUserGUIDCompleted, AddressOf cropSeasonGet
        AddHandler FieldInfoWS.recordingWS.GetCroppingFieldsForFarmMapCompleted, AddressOf croppingFieldsForMapGet

    End Sub

    Private Sub FarmRecordingView_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed

        RemoveHandler CropSeasonDialog.cropSeasonUpdated, AddressOf FetchCropSeasons

        RemoveHandler CropSeasonWS.recordingWS.GetCropSeasonByUserGUIDCompleted, AddressOf cropSeasonGet
        RemoveHandler FieldInfoWS.recordingWS.GetCroppingFieldsForFarmMapCompleted, AddressOf croppingFieldsForMapGet

    End Sub

    Private Sub FetchCropSeasons()

        ' Replacing the tag makes any reply still in flight from an earlier call fail the check in
        ' cropSeasonGet.
        getCropSeasonTransaction = System.Guid.NewGuid()
        GetCropSeasonFromUserGuid(getCropSeasonTransaction)

    End Sub

    Sub cropSeasonGet(sender As Object, response As RecordingWS.GetCropSeasonByUserGUIDCompletedEventArgs)
        If response.UserState.Equals(getCropSeasonTransaction) Then
            ' The code goes on only when Item2 is False. render is passed as the callback.
            Dim cropSeasonResult = GetCropSeasonFromUserGuidCompleted(response, AddressOf render)

            If Not cropSeasonResult.Item2 Then
                Dim receivedCropSeasons As List(Of CropSeason) = cropSeasonResult.Item1
                ' Sorted ascending by parsed end date, so the last entry is the season that ends
                ' latest. SelectedCropSeasonId relies on this ordering.
                Dim cropSeasons As List(Of CropSeason) =
                        receivedCropSeasons.OrderBy(Function(season) Date.Parse(season.ToDate)).ToList()

                ' Must run first: it may write the "Recording" season into the store, and
                ' fetchCroppingFields and fetchJobs read that value.
                InitialiseCropSeasonDropDown(cropSeasons)
                fetchCroppingFields()
                fetchJobs()
            End If
        End If
    End Sub

    Private Sub fetchCroppingFields()

        ' The tag is renewed before the season check, so replies from older field requests are
        ' discarded even when no new request is sent.
        getCroppingFieldsTransaction = System.Guid.NewGuid()

        Dim selectedSeason = GetCropSeasonStateForForm("Recording")

        If Not selectedSeason Is Nothing Then

            Dim selectedFarm As Farm = CustomerStore.GetState().selectedFarm
            If Not selectedFarm Is Nothing Then
                GetAllCroppingFieldsForFarmMapAsync(selectedFarm.Guid, selectedSeason.Id, getCroppingFieldsTransaction)
            End If
        Else
            MapMessageLabel.Visible = True
        End If

    End Sub

    Sub croppingFieldsForMapGet(sender As Object, response As RecordingWS.GetCroppingFieldsForFarmMapCompletedEventArgs)
        If response.UserState.Equals(getCroppingFieldsTransaction) Then
            Dim farmableFieldsResult = ValidateGetAllCroppingFieldsForFarmMap(response, AddressOf render)

            If Not farmableFieldsResult.Item2 Then
                InitialiseMap(farmableFieldsResult.Item1)
            End If
        End If
    End Sub

    Private Sub fetchJobs()
        Dim selectedSeason = GetCropSeasonStateForForm("Recording")

        If Not selectedSeason Is Nothing Then
            Dim selectedFarm As Farm = CustomerStore.GetState().selectedFarm
            If Not selectedFarm Is Nothing Then
                ' This call is synchronous, so the table fills before the method returns. The map
                ' fills later, on the completion callback.
                Dim jobsForFarm As List(Of JobInfoForFarm) = JobRecordingWS.GetJobsForFarm(selectedFarm.Guid, selectedSeason.Id)

                InitialiseJobTable(jobsForFarm)
            End If
        End If

    End Sub

    Private Sub InitialiseJobTable(jobsForFarm As List(Of JobInfoForFarm))
        JobRecordObjectListView.SetObjects(jobsForFarm)
    End Sub

    Private Sub InitialiseMap(fieldsForMap As List(Of FieldForFarmMap))

        ' The old boundaries and map control are cleared before any early return, so an empty
        ' result leaves only the message label visible.
        MapDisplay.ClearOverlays("Boundary")
        MapPanel.Controls.Remove(MapDisplay.Map)

        If fieldsForMap.Count = 0 Then
            MapMessageLabel.Visible = True
            Return
        End If

        Dim atLeastOneFieldHasBoundary = Aggregate fieldForMap In fieldsForMap
                                         Into Any(MapDisplay.fieldHasBoundary(fieldForMap.Guid.ToString()))

        If Not atLeastOneFieldHasBoundary Then
            MapMessageLabel.Visible = True
            Return
        End If

        ' The map is sized to the panel's current dimensions.
        MapDisplay.Init(MapPanel.Width, MapPanel.Height, MapType.Satellite)

        MapPanel.Controls.Add(MapDisplay.Map)

        MapMessageLabel.Visible = False

        Dim extents As New MapExtents()

        fieldsForMap.ForEach(
            Sub(fieldForMap)
                If MapDisplay.fieldHasBoundary(fieldForMap.Guid.ToString()) Then

                    ' A field with no cropping fields is drawn in the default colour. Otherwise
                    ' one boundary is added per cropping field, with its HTML colour forced fully
                    ' opaque, e.g. "#00FF00" becomes alpha 255 green.
                    If fieldForMap.croppingFields.Count = 0 Then
                        MapDisplay.AddFieldBoundaryForFarm(fieldForMap.Guid.ToString())
                    Else
                        fieldForMap.croppingFields.ForEach(
                        Sub(croppingField)

                            MapDisplay.AddFieldBoundaryForFarm(fieldForMap.Guid.ToString(), Color.FromArgb(255, ColorTranslator.FromHtml(croppingField.cropColour)))

                        End Sub)
                    End If
                End If
            End Sub)

        MapDisplay.ZoomToExtents(MapDisplay.getExtents())

    End Sub

    Private Sub InitialiseCropSeasonDropDown(cropSeasons As List(Of CropSeason))

        CropSeasonCombo.DisplayMember = "Value"
        CropSeasonCombo.ValueMember = "Key"

        ' An empty list shows a placeholder keyed -1 and calls invalidateState. cropSeasonsForUser
        ' keeps its previous contents.
        If cropSeasons.Count <= 0 Then
            CropSeasonCombo.DataSource = getEmptyField()
            invalidateState()
            Return
        End If

        cropSeasonsForUser = cropSeasons

        PopulateCropSeasonDropDown(cropSeasons)

        CropSeasonCombo.SelectedValue = SelectedCropSeasonId()

    End Sub

    Private Sub PopulateCropSeasonDropDown(cropSeasons As List(Of CropSeason))

        Dim cropSeasonList As New List(Of KeyValuePair(Of Long, String))

        For Each season In cropSeasons
            Dim cropSeasonName = season.Name
            Dim cropSeasonFromDate = season.FromDate.ToString("dd/MM/yyyy")
            Dim cropSeasonToDate = season.ToDate.ToString("dd/MM/yyyy")

            Dim cropSeasonText = String.Format("{0} - From: {1} To: {2}", cropSeasonName, cropSeasonFromDate, cropSeasonToDate)

            cropSeasonList.Add(New KeyValuePair(Of Long, String)(season.Id, cropSeasonText))
        Next

        CropSeasonCombo.DataSource = cropSeasonList
    End Sub

    ''' <summary>
    ''' If the stored season is missing or not in the current list, falls back to the latest-ending
    ''' season and saves it back to the store. Last cannot fail here, because this is only reached
    ''' after a non-empty list has been stored.
    ''' </summary>
    Private Function SelectedCropSeasonId() As Long
        Dim currentCropSeason = GetCropSeasonStateForForm("Recording")
        If currentCropSeason Is Nothing OrElse Not isInCropSeasonList(currentCropSeason) Then
            currentCropSeason = cropSeasonsForUser.Last()
            SetCropSeasonStateForForm("Recording", currentCropSeason)
        End If

        Return currentCropSeason.Id
    End Function

    Private Function isInCropSeasonList(currentCropSeason As CropSeason) As Boolean
        Return cropSeasonsForUser.Exists(Function(season) season.Id.Equals(currentCropSeason.Id))
    End Function

    ''' <summary>
    ''' The -1 key is the value the drop-down handler checks to ignore this placeholder.
    ''' </summary>
    Private Function getEmptyField() As Object
        Return New List(Of KeyValuePair(Of Long, String)) From {
            New KeyValuePair(Of Long, String)(-1, "There are no available Crop Seasons")
        }
    End Function

    Private Sub getFarmInfo()
        Dim farmGuid As Guid = Guid.Parse(CustomerStore.GetState().selectedFarm.Guid)

        currentFarmInfo = FarmInfoWS.GetFarmInfoByGUID(farmGuid)

        SetFarmInfo(currentFarmInfo)
    End Sub

    Private Sub SetFarmInfo(info As FarmInfo)
        FarmNameLabel.Text = info.farmName
        SameAddressLabel.Text = If(CBool(info.addressSameAsCustomer), "Yes", "No")
        Address1Label.Text = info.address1
        Address2Label.Text = info.address2
        CityLabel.Text = info.city
        CountyLabel.Text = info.county
        CountryLabel.Text = info.country
        PostcodeLabel.Text = info.postcode
    End Sub

    ''' <summary>
    ''' Despite its name, this handles DropDownClosed. It reloads fields and jobs each time the list
    ''' closes, even if the selection did not change.
    ''' </summary>
    Private Sub CropSeasonCombo_SelectedIndexChanged(sender As ComboBox, e As EventArgs) Handles CropSeasonCombo.DropDownClosed

        If sender.SelectedValue = -1 Then
            Return
        End If

        ' SelectedItem is read late-bound to get the Key of the KeyValuePair that
        ' PopulateCropSeasonDropDown bound.
        Dim selectedCropSeasonId = sender.SelectedItem.key
        Dim selectedCropSeason = cropSeasonsForUser.Find(Function(season) season.Id.Equals(selectedCropSeasonId))

        SetCropSeasonStateForForm("Recording", selectedCropSeason)

        fetchCroppingFields()
        fetchJobs()

    End Sub

    Private Sub FieldInfoEdit_Click(sender As Object, e As EventArgs) Handles FieldInfoEdit.Click
        Dim companyName As String = CustomerStore.GetState().selectedCustomer.CompanyName
        Dim farmName As String = CustomerStore.GetState().selectedFarm.Name

        Dim breadcrumbStack As String() = {companyName, farmName}

        ' Passes the FarmInfo loaded by getFarmInfo, with a breadcrumb of the company name
        ' followed by the farm name.
        frmMain.RecordingLayout.showFormView(New EditFarmInfoForm(currentFarmInfo), "Edit Farm", breadcrumbStack)
    End Sub

End Class
