' Shows the user's crop seasons in a list view and lets the user add a season after the latest one
' or delete seasons that end on the latest end date. On load it subscribes to the shared web
' service's completion event, then starts a fetch tagged with a fresh Guid. The handler acts only
' on the matching response: it sorts the seasons by end date into orderedCropSeasons, fills the
' list and presets the add inputs. Adds and deletes call CropSeasonWS, update orderedCropSeasons
' in place, rebuild the list and raise cropSeasonUpdated. Disposal removes the subscription.
Imports BrightIdeasSoftware

Public Class CropSeasonDialog
    Public dialog As ModalHelper = New ModalHelper(Me) With {.anchorScope = frmMain}
    Private validator As FormValidation
    ''' <summary>
    ''' Sorted ascending by ToDate when loaded. Adds append to the end, which keeps the order only
    ''' because validation requires a new start after the last end date.
    ''' </summary>
    Private orderedCropSeasons As List(Of CropSeason)

    ''' <summary>
    ''' Shared, so subscribers receive updates from every instance of this dialog without holding a
    ''' reference to one.
    ''' </summary>
    Public Shared Event cropSeasonUpdated(ByVal cropSeason As CropSeason)
    Private Sub CropSeasonDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        validator = New FormValidation(InputLayoutPanel)
        EventInit()
        getCropSeasons()
    End Sub

    ''' <summary>
    ''' Identifies the latest fetch, so completions raised by the shared event for other requests
    ''' are ignored.
    ''' </summary>
    Private getCropSeasonTransaction As Guid
    Sub getCropSeasons()
        getCropSeasonTransaction = Guid.NewGuid()
        CropSeasonWS.GetCropSeasonFromUserGuid(getCropSeasonTransaction)
    End Sub

    Private Sub EventInit()
        AddHandler CropSeasonWS.recordingWS.GetCropSeasonByUserGUIDCompleted, AddressOf cropSeasonGet
    End Sub

    Sub cropSeasonGet(ByVal sender As Object, ByVal response As RecordingWS.GetCropSeasonByUserGUIDCompletedEventArgs)
        If (response.UserState.Equals(getCropSeasonTransaction)) Then
            ' Item2 being True stops the list from being initialised from this response.
            Dim cropSeasonResponse = CropSeasonWS.GetCropSeasonFromUserGuidCompleted(response, AddressOf getCropSeasons)
            If Not cropSeasonResponse.Item2 Then
                InitialiseCropSeasons(cropSeasonResponse.Item1)
            End If
        End If
    End Sub
    Private Sub InitialiseCropSeasons(ByVal cropSeasons As List(Of CropSeason))
        ' ToDate is parsed into a DateTime so seasons sort chronologically rather than by text.
        orderedCropSeasons = cropSeasons.OrderBy(Function(cropSeason As CropSeason) DateTime.Parse(cropSeason.ToDate)).ToList

        BuildCropSeasonResults(orderedCropSeasons)
        resetAddInputs()
    End Sub

    Private Sub CropSeasonDialog_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        MyBase.Dispose()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        MyBase.Dispose()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        MyBase.Dispose()
    End Sub

    Private Function getLatestCropSeasonDate(ByVal cropSeasons As List(Of CropSeason)) As DateTime
        Return cropSeasons.Max(Function(cropSeasonMax As CropSeason) cropSeasonMax.ToDate)
    End Function
    Private Sub BuildCropSeasonResults(ByVal cropSeasons As List(Of CropSeason))
        CropSeasonObjectListView.Items.Clear()
        cropSeasons.ForEach(Sub(cropSeason)
                                ' Recomputed for each season. Every season whose ToDate equals the
                                ' maximum is flagged, so with end dates of 31 Mar and 30 Jun only
                                ' the 30 Jun row is deletable.
                                Dim maxDate As DateTime = getLatestCropSeasonDate(cropSeasons)
                                If (DateTime.Compare(cropSeason.ToDate, maxDate) = 0) Then
                                    cropSeason.setDeletable(True)
                                Else
                                    cropSeason.setDeletable(False)
                                End If
                            End Sub)
        CropSeasonObjectListView.SetObjects(cropSeasons)
    End Sub


    Private Sub handleAddValidation()
        validator.clearValidationErrors()
        ' Because the list is sorted by end date, the last item is the latest season. On an empty
        ' list this is Nothing and the start-date rule below is skipped.
        Dim previousCropSeason As CropSeason = orderedCropSeasons.LastOrDefault()
        Dim concatCropSeasons = orderedCropSeasons.Select(Function(cropSeason) cropSeason.Name)

        'Name validation
        If (NameInput.Text = "") Then
            validator.addValidationError("Please enter a Name", NameInput)
        End If

        ' Exact string match against existing names.
        If (concatCropSeasons.Contains(NameInput.Text)) Then
            validator.addValidationError("This name is already taken", NameInput)
        End If

        'Start Date validation
        If (Not previousCropSeason Is Nothing AndAlso Not FormValidation.isDateGreaterThan(previousCropSeason.ToDate, StartDatePicker.Value)) Then
            validator.addValidationError("Start date has to be after previous End Date", StartDatePicker)
        End If

        If (Not FormValidation.isDateGreaterThan(StartDatePicker.Value, EndDatePicker.Value)) Then
            validator.addValidationError("End date must be after the Start date", EndDatePicker)
        End If
    End Sub

    Private Sub resetAddInputs()
        NameInput.Text = Nothing

        If (orderedCropSeasons.Count > 0) Then
            ' If the latest season ends on 30 Jun, the start becomes 1 Jul and the end 2 Jul, so
            ' the defaults pass both date rules.
            StartDatePicker.Value = getLatestCropSeasonDate(orderedCropSeasons).AddDays(1)
        Else
            StartDatePicker.Value = DateTime.Now.Date
        End If
        EndDatePicker.Value = StartDatePicker.Value.AddDays(1)
    End Sub

    Private Sub AddCropSesasonButton_Click(sender As Object, e As EventArgs) Handles AddCropSesasonButton.Click
        ' Setting this turns on live revalidation in the TextChanged and ValueChanged handlers
        ' below.
        validator.isDirty = True

        Dim name = NameInput.Text
        Dim startDate = StartDatePicker.Value
        Dim endDate = EndDatePicker.Value

        ' Validation runs on the current inputs and fills the validator's error list, which
        ' isValid then reads.
        handleAddValidation()

        If (validator.isValid()) Then
            Dim cropSeason = CropSeasonWS.AddCropSeason(name, startDate, endDate)
            orderedCropSeasons.Add(cropSeason)
            BuildCropSeasonResults(orderedCropSeasons)

            ' Cleared before resetAddInputs, so changing the pickers there does not trigger
            ' validation and flag the cleared empty name.
            validator.isDirty = False
            resetAddInputs()

            RaiseEvent cropSeasonUpdated(cropSeason)
        End If
    End Sub

    Private Sub NameInput_TextChanged(sender As Object, e As EventArgs) Handles NameInput.TextChanged
        If (validator.isDirty) Then
            handleAddValidation()
        End If
    End Sub

    Private Sub StartDatePicker_ValueChanged(sender As Object, e As EventArgs) Handles StartDatePicker.ValueChanged
        If (validator.isDirty) Then
            handleAddValidation()
        End If
    End Sub

    Private Sub EndDatePicker_ValueChanged(sender As Object, e As EventArgs) Handles EndDatePicker.ValueChanged
        If (validator.isDirty) Then
            handleAddValidation()
        End If
    End Sub

    Private Sub handleDelete(ByVal cropSeason As CropSeason)
        'Hand off to webservices
        Dim delCropSeason As CropSeason = CropSeasonWS.DeleteCropSeason(cropSeason.Guid)

        'Remove from array and begin rebuild
        Dim result As CropSeason = orderedCropSeasons.Where(Function(cropSeasonInList As CropSeason) cropSeasonInList.Guid.Equals(delCropSeason.Guid)).First
        orderedCropSeasons.Remove(result)

        RaiseEvent cropSeasonUpdated(delCropSeason)

        BuildCropSeasonResults(orderedCropSeasons)
    End Sub

    Private Sub CropSeasonObjectListView_ButtonClick(sender As Object, e As CellClickEventArgs) Handles CropSeasonObjectListView.ButtonClick
        ' The ObjectListView button column is identified by the aspect it is bound to.
        Dim column = TryCast(e.Column, OLVColumn)
        If (column.AspectName.Equals("isDeletable")) Then

            If (MsgBox("Are you sure you want to delete the crop season with name: " + e.Model.Name + "?", MsgBoxStyle.YesNo, "Delete") = MsgBoxResult.Yes) Then
                handleDelete(e.Model)
            End If
        End If

    End Sub

    Private Sub CropSeasonDialog_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        ' Detaches from the shared web service event, so a disposed dialog no longer receives
        ' completions and is not kept reachable through the handler.
        RemoveHandler CropSeasonWS.recordingWS.GetCropSeasonByUserGUIDCompleted, AddressOf cropSeasonGet
    End Sub
End Class
