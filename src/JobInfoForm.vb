''' <summary>
''' Adds a job record to a cropping field, or edits the record whose job-list id is given; FormView
''' shows it with Save and Cancel. Planting and harvest jobs show their own inputs, and spray jobs
''' show SprayJobFormPartial, whose water rate, spray quality and products are saved with the job.
''' </summary>
Public Class JobInfoForm
    Implements IsForm

    Private validator As FormValidation
    Private plantingValidator As FormValidation
    Private harvestValidator As FormValidation

    Private croppingField As CroppingField
    ''' <summary>
    ''' The record being edited, with its products; Nothing while a new job is added.
    ''' </summary>
    Private jobInfoRecord As JobInfo

    ''' <summary>
    ''' The labels are JobInfoMapper's, so an edited record's type and status are found by them.
    ''' </summary>
    Private jobTypes As New List(Of KeyValuePair(Of RecordingWS.JobType, String))
    Private statuses As New List(Of KeyValuePair(Of RecordingWS.JobStatusType, String))

    ''' <summary>
    ''' The spray part is set up with the field alone, so a new job starts with no spray products
    ''' listed.
    ''' </summary>
    Public Sub New(ByVal croppingField As CroppingField)
        InitializeComponent()
        InitForm(croppingField)
        SprayJobForm.init(croppingField)
    End Sub

    ''' <summary>
    ''' jobId names the job-list entry, and the record is fetched from the service before
    ''' PopulateForm runs. InitForm must come first, because PopulateForm looks up indexes in the
    ''' lists it builds.
    ''' </summary>
    Public Sub New(ByVal croppingField As CroppingField, ByVal jobId As Long)
        InitializeComponent()
        InitForm(croppingField)
        jobInfoRecord = JobRecordingWS.GetJobRecordingById(jobId)
        PopulateForm()
    End Sub

    ''' <summary>
    ''' Must run after InitializeComponent, since it binds the combo boxes and panels that the
    ''' designer creates.
    ''' </summary>
    Private Sub InitForm(ByVal croppingField As CroppingField)
        ' Each validator covers one layout panel, so the type-specific errors sit in their panel.
        validator = New FormValidation(JobLayoutPanel)
        plantingValidator = New FormValidation(PlantingLayoutPanel)
        harvestValidator = New FormValidation(HarvestLayoutPanel)
        Me.croppingField = croppingField
        PopulateLists()
    End Sub

    ''' <summary>
    ''' Each list is bound as key/label pairs. SelectedValue then gives the service enum, which
    ''' isJobType and Serialize read, while the label is what the user sees.
    ''' </summary>
    Private Sub PopulateLists()
        ' The placeholder must stay at index 0, because validation treats SelectedIndex 0 as no
        ' job type chosen.
        jobTypes.Add(New KeyValuePair(Of RecordingWS.JobType, String)(RecordingWS.JobType.OTHER, "Please choose a Job Type..."))
        jobTypes.Add(New KeyValuePair(Of RecordingWS.JobType, String)(RecordingWS.JobType.SPRAYING, "Spraying"))
        jobTypes.Add(New KeyValuePair(Of RecordingWS.JobType, String)(RecordingWS.JobType.FERTILISER, "Fertiliser"))
        jobTypes.Add(New KeyValuePair(Of RecordingWS.JobType, String)(RecordingWS.JobType.ORGANIC_FERTILISER, "Organic Fertiliser"))
        jobTypes.Add(New KeyValuePair(Of RecordingWS.JobType, String)(RecordingWS.JobType.HARVESTING, "Harvesting"))
        jobTypes.Add(New KeyValuePair(Of RecordingWS.JobType, String)(RecordingWS.JobType.OTHER, "Other"))
        jobTypes.Add(New KeyValuePair(Of RecordingWS.JobType, String)(RecordingWS.JobType.PLANTING, "Planting"))
        JobTypeComboBox.DisplayMember = "Value"
        JobTypeComboBox.ValueMember = "Key"
        JobTypeComboBox.DataSource = jobTypes
        ' On the placeholder, isJobType is false for every type, so the planting, harvest and
        ' spray parts all stay hidden until a type is chosen.
        JobTypeComboBox.SelectedIndex = 0

        statuses.Add(New KeyValuePair(Of RecordingWS.JobStatusType, String)(RecordingWS.JobStatusType.PLANNED, "Planned"))
        statuses.Add(New KeyValuePair(Of RecordingWS.JobStatusType, String)(RecordingWS.JobStatusType.COMPLETED, "Completed"))
        StatusComboBox.DisplayMember = "Value"
        StatusComboBox.ValueMember = "Key"
        StatusComboBox.DataSource = statuses
        ' New jobs start as Planned, the first entry.
        StatusComboBox.SelectedIndex = 0

        ' Listed in the service's order, which the record's wind direction shares.
        Dim windDirections As New List(Of KeyValuePair(Of RecordingWS.WindDirection, String))
        For Each windDirection As RecordingWS.WindDirection In [Enum].GetValues(GetType(RecordingWS.WindDirection))
            windDirections.Add(New KeyValuePair(Of RecordingWS.WindDirection, String)(windDirection, windDirection.ToString))
        Next
        WindDirectionComboBox.DisplayMember = "Value"
        WindDirectionComboBox.ValueMember = "Key"
        WindDirectionComboBox.DataSource = windDirections
        ' New jobs default to the first wind direction, N.
        WindDirectionComboBox.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The job type can't change on an edit: the spray part then only lists the stored products.
    ''' </summary>
    Private Sub PopulateForm()
        With jobInfoRecord
            ' Matching is by label rather than key, because the placeholder and "Other" share the
            ' key OTHER. A record labelled "Other" finds index 5, not the placeholder at 0.
            JobTypeComboBox.SelectedIndex = jobTypes.FindIndex(Function(jobType) jobType.Value = .jobTypeValue)
            JobTypeComboBox.Enabled = False
            SubTypeInput.Text = .subType
            ' The same label matching applies here, for example "Completed" gives index 1.
            StatusComboBox.SelectedIndex = statuses.FindIndex(Function(status) status.Value = .status)
            StartDatePicker.Value = .startDate
            EndDatePicker.Value = .endDate
            ' An unset percentage stays an empty box, which Serialize turns back into no value
            ' rather than 0.
            PercentCoveredInput.Text = If(.percentCovered.HasValue, .percentCovered.ToString, "")
            OperatorInput.Text = .operatorName
            VehicleInput.Text = .vehicleName
            ImplementInput.Text = .implementName
            AreaCoveredInput.Text = .areaCovered
            GrowthStageInput.Text = .growthStage
            ' The record's wind direction is used directly as the list index. This holds because
            ' both enums share the service's order and the list was filled in that order, so SE,
            ' value 3, selects the fourth item.
            WindDirectionComboBox.SelectedIndex = .windDirection
            WindSpeedInput.Text = .windSpeed
            TemperatureInput.Text = .temperature
            HumidityInput.Text = .humidity
            NotesInput.Text = .notes

            SeedReferenceInput.Text = .seedReference
            SeedVarietyInput.Text = .seedVariety
            SeedRateInput.Text = .seedRate
            SeedTotalInput.Text = .seedTotal

            HarvestYieldInput.Text = .harvestYield
            HarvestTotalInput.Text = .harvestTotal
        End With

        ' jobType is the enum, unlike the label in jobTypeValue. Only spray records reinitialise
        ' the spray part with the record, so it lists the stored products.
        If jobInfoRecord.jobType = JobTypeValue.SPRAY_APPLICATION Then
            SprayJobForm.init(croppingField, jobInfoRecord)
        End If
    End Sub

    Private Function isJobType(ByVal jobType As RecordingWS.JobType) As Boolean
        ' The index check excludes the placeholder, whose key OTHER would otherwise match a check
        ' for OTHER.
        Return JobTypeComboBox.SelectedIndex > 0 AndAlso JobTypeComboBox.SelectedValue = jobType
    End Function

    ''' <summary>
    ''' Only the chosen job type's own inputs are shown; they share one place below the job
    ''' details.
    ''' </summary>
    Private Sub JobTypeComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles JobTypeComboBox.SelectedIndexChanged
        PlantingLayoutPanel.Visible = isJobType(RecordingWS.JobType.PLANTING)
        HarvestLayoutPanel.Visible = isJobType(RecordingWS.JobType.HARVESTING)
        SprayJobForm.Visible = isJobType(RecordingWS.JobType.SPRAYING)
    End Sub

    ''' <summary>
    ''' Number inputs may be left empty, which saves 0.
    ''' </summary>
    Private Shared Sub validateNumber(ByVal validator As FormValidation, ByVal input As TextBox, ByVal groupBox As GroupBox)
        ' TryParse only tests the text and discards the number. Empty text passes, and numberOf
        ' turns it into 0.
        If input.Text <> "" AndAlso Not Double.TryParse(input.Text, Nothing) Then
            validator.addValidationError("Please enter a valid value", groupBox)
        End If
    End Sub

    Private Shared Function numberOf(ByVal input As TextBox) As Double
        ' Parse is only reached with text that validateNumber accepted. For example, "" gives 0
        ' and "2.5" gives 2.5, so call this only after validation has passed.
        Return If(input.Text = "", 0, Double.Parse(input.Text))
    End Function

    Private Sub IsForm_Validate() Implements IsForm.Validate
        ' All three validators are cleared first, so errors from an earlier run, or from a type no
        ' longer chosen, do not linger.
        validator.clearValidationErrors()
        plantingValidator.clearValidationErrors()
        harvestValidator.clearValidationErrors()

        If JobTypeComboBox.SelectedIndex = 0 Then
            validator.addValidationError("Please select a job type", JobTypeGroupBox)
        End If

        ' The value must parse as an Integer and pass the range check. For example, "50" passes,
        ' "50.5" fails TryParse, and "150" fails the range check.
        If PercentCoveredInput.Text <> "" AndAlso (Not Integer.TryParse(PercentCoveredInput.Text, Nothing) OrElse FormValidation.isInputNotInRange(PercentCoveredInput.Text, 0, 100)) Then
            validator.addValidationError("Please enter a whole number between 0 and 100", PercentCoveredGroupBox)
        End If

        validateNumber(validator, AreaCoveredInput, AreaCoveredGroupBox)
        validateNumber(validator, WindSpeedInput, WindSpeedGroupBox)
        validateNumber(validator, TemperatureInput, TemperatureGroupBox)
        validateNumber(validator, HumidityInput, HumidityGroupBox)

        ' Only the shown type's inputs are checked. Hidden panels may hold any text, because
        ' Serialize never reads them for other types.
        If isJobType(RecordingWS.JobType.PLANTING) Then
            validateNumber(plantingValidator, SeedRateInput, SeedRateGroupBox)
            validateNumber(plantingValidator, SeedTotalInput, SeedTotalGroupBox)
        End If

        If isJobType(RecordingWS.JobType.HARVESTING) Then
            validateNumber(harvestValidator, HarvestYieldInput, HarvestYieldGroupBox)
            validateNumber(harvestValidator, HarvestTotalInput, HarvestTotalGroupBox)
        End If

        ' An edited spray job's water rate and quality are locked, so only a new job's are checked.
        If isJobType(RecordingWS.JobType.SPRAYING) AndAlso jobInfoRecord Is Nothing Then
            ' Spray errors go to SprayJobForm's own validators, which Save reads through
            ' sprayValidatorMain.
            SprayJobForm.validateSprayInputs()
        End If
    End Sub

    Public Function getDirtyStatus() As Boolean Implements IsForm.getDirtyStatus
        ' Only the main validator's flag is reported; Save sets it before validating and clears it
        ' only after a successful save.
        Return validator.isDirty
    End Function

    ''' <summary>
    ''' A new job gets a NewJobInfoDTO entered by the user; an edited one an UpdateJobInfoDTO with
    ''' the record's ids and source.
    ''' </summary>
    Public Function Serialize() As Object Implements IsForm.Serialize
        Dim jobInfoDTO As RecordingWS.JobInfoDTO
        If jobInfoRecord Is Nothing Then
            ' A new job is always recorded as entered by the user.
            jobInfoDTO = New RecordingWS.NewJobInfoDTO With {.Source = RecordingWS.JobSourceType.USER_ENTERED}
        Else
            ' JobInfoMapper keeps only the source's label.
            jobInfoDTO = New RecordingWS.UpdateJobInfoDTO With {
                .JobInfoId = jobInfoRecord.id,
                .JobListId = jobInfoRecord.jobId,
                .Source = If(jobInfoRecord.source = "GPS", RecordingWS.JobSourceType.GPS, RecordingWS.JobSourceType.USER_ENTERED)}
        End If

        With jobInfoDTO
            .CroppingFieldId = croppingField.id
            ' This sends the key of the chosen entry, so "Other" sends OTHER.
            .JobType = JobTypeComboBox.SelectedValue
            .SubJobType = SubTypeInput.Text
            .JobStatus = StatusComboBox.SelectedValue
            .StartOfJob = StartDatePicker.Value
            .EndOfJob = EndDatePicker.Value
            ' An empty percentage is sent as no value, unlike the other number inputs, which send
            ' 0.
            .PercentCovered = If(PercentCoveredInput.Text = "", New Integer?, Integer.Parse(PercentCoveredInput.Text))
            .OperatorName = OperatorInput.Text
            .Vehicle = VehicleInput.Text
            .Implement = ImplementInput.Text
            .AreaCovered = numberOf(AreaCoveredInput)
            .GrowthStage = GrowthStageInput.Text
            .WindDirection = WindDirectionComboBox.SelectedValue
            .WindSpeed = numberOf(WindSpeedInput)
            .Temperature = numberOf(TemperatureInput)
            .Humidity = numberOf(HumidityInput)
            .Notes = NotesInput.Text
            ' Products start empty, and only the spray branch below replaces them, so other job
            ' types save no products.
            .Products = {}
        End With

        ' Planting and harvest values are set only for their own type; for other types they keep
        ' the DTO's defaults.
        If isJobType(RecordingWS.JobType.PLANTING) Then
            jobInfoDTO.SeedReference = SeedReferenceInput.Text
            jobInfoDTO.SeedVariety = SeedVarietyInput.Text
            jobInfoDTO.SeedRate = numberOf(SeedRateInput)
            jobInfoDTO.SeedTotal = numberOf(SeedTotalInput)
        End If

        If isJobType(RecordingWS.JobType.HARVESTING) Then
            jobInfoDTO.HarvestYield = numberOf(HarvestYieldInput)
            jobInfoDTO.HarvestTotal = numberOf(HarvestTotalInput)
        End If

        If isJobType(RecordingWS.JobType.SPRAYING) Then
            Dim sprayInputs As SprayInputs = SprayJobForm.SerializeSprayInputs()
            jobInfoDTO.WaterVolume = sprayInputs.waterRate
            jobInfoDTO.SprayQuality = sprayInputs.sprayQuality
            ' Each product chosen in the spray part becomes one JobProductDTO, carrying its id,
            ' name, target rate, total amount and reason.
            jobInfoDTO.Products = SprayJobForm.sprayProducts.Select(Function(sprayProduct) New RecordingWS.JobProductDTO With {
                .ProductId = sprayProduct.Product.id,
                .Name = sprayProduct.Product.name,
                .Rate = sprayProduct.TargetRate,
                .Total = sprayProduct.TotalAmount,
                .Reason = sprayProduct.Reason}).ToArray()
        End If

        Return jobInfoDTO
    End Function

    Public Function Save() As Boolean Implements IsForm.Save
        ' The form is marked dirty before validating and cleared only after saving, so a failed
        ' save leaves Cancel still asking before closing.
        validator.isDirty = True
        IsForm_Validate()

        ' Jobs other than spraying skip the spray validator entirely.
        Dim sprayInputsValid = Not isJobType(RecordingWS.JobType.SPRAYING) OrElse SprayJobForm.sprayValidatorMain.isValid()
        If validator.isValid() AndAlso plantingValidator.isValid() AndAlso harvestValidator.isValid() AndAlso sprayInputsValid Then
            If jobInfoRecord Is Nothing Then
                ' Serialize runs only after every validator has passed, so numberOf and
                ' Integer.Parse see only empty or numeric text.
                JobRecordingWS.AddJobRecord(croppingField.guid, Serialize())
            Else
                JobRecordingWS.UpdateJobRecord(croppingField.guid, Serialize())
            End If
            validator.isDirty = False
            Return True
        End If

        ' Returning False keeps FormView open with the errors shown beside the inputs.
        Return False
    End Function

End Class
