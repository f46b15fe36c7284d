''' <summary>
''' Adds a cropping field to the selected field in the season chosen on the recording view, or
''' edits the one FieldRecordingView sets in existingCroppingFieldRecord. Save raises
''' croppingFieldSaved with the stored cropping field so the view fetches its list again.
''' </summary>
Public Class CropFieldDialog
    Public dialog As ModalHelper = New ModalHelper(Me) With {.anchorScope = frmMain}
    ''' <summary>
    ''' Left Nothing to add a cropping field.
    ''' </summary>
    Public existingCroppingFieldRecord As CroppingField
    Private validator As FormValidation
    Private crops As List(Of CropWithVariety)

    Public Shared Event croppingFieldSaved(ByVal cropField As CroppingField)

    Private Sub CropFieldDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        validator = New FormValidation(InputLayoutPanel)
        PopulateCrops()
        PopulateForm()
    End Sub

    Private Sub PopulateCrops()
        crops = FieldInfoWS.GetCrops()

        Dim kvps As New List(Of KeyValuePair(Of CropWithVariety, String))
        ' The Nothing entry must stay at index 0, because validation treats SelectedIndex 0 as no
        ' crop chosen, and PopulateForm counts the crops from index 1.
        kvps.Add(New KeyValuePair(Of CropWithVariety, String)(Nothing, "Please choose a Crop..."))
        For Each crop In crops
            kvps.Add(New KeyValuePair(Of CropWithVariety, String)(crop, crop.cropName & "/" & crop.variety))
        Next

        CropComboBox.DisplayMember = "Value"
        CropComboBox.ValueMember = "Key"
        CropComboBox.DataSource = kvps
        CropComboBox.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' An unset date is left unticked. The field type is fixed once the cropping field exists,
    ''' because the service edits everything but that.
    ''' </summary>
    Private Sub PopulateForm()
        If existingCroppingFieldRecord Is Nothing Then Exit Sub

        With existingCroppingFieldRecord
            Dim cropGuid = .crop.guid
            CropComboBox.SelectedIndex = crops.FindIndex(Function(crop) crop.guid = cropGuid) + 1
            CropAreaInput.Text = .cropArea
            WholeFieldCheckBox.Checked = .isWholeField
            WholeFieldCheckBox.Enabled = False
            SuffixInput.Text = .suffix
            If .plannedDate <> Nothing Then
                PlannedDatePicker.Value = .plannedDate
                PlannedDatePicker.Checked = True
            End If
            If .actualDate <> Nothing Then
                ActualDatePicker.Value = .actualDate
                ActualDatePicker.Checked = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' A whole field takes no suffix, since the suffix only labels part fields.
    ''' </summary>
    Private Sub WholeFieldCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles WholeFieldCheckBox.CheckedChanged
        SuffixInput.Enabled = Not WholeFieldCheckBox.Checked
    End Sub

    Private Sub handleValidation()
        validator.clearValidationErrors()

        If CropComboBox.SelectedIndex = 0 Then
            validator.addValidationError("Please select a crop", CropGroupBox)
        End If

        If Not Double.TryParse(CropAreaInput.Text, Nothing) Then
            validator.addValidationError("Please enter a valid area", CropAreaGroupBox)
        End If
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        validator.isDirty = True
        handleValidation()

        If validator.isValid() Then
            Dim crop As CropWithVariety = CropComboBox.SelectedValue
            Dim cropArea As Double = Double.Parse(CropAreaInput.Text)
            ' An unticked date is sent as the empty date, which the view shows as a dash.
            Dim plannedDate As Date = If(PlannedDatePicker.Checked, PlannedDatePicker.Value.Date, Nothing)
            Dim actualDate As Date = If(ActualDatePicker.Checked, ActualDatePicker.Value.Date, Nothing)
            Dim suffix As String = If(WholeFieldCheckBox.Checked, "", SuffixInput.Text)

            Dim savedCroppingField As CroppingField
            If existingCroppingFieldRecord Is Nothing Then
                Dim field As Field = CustomerStore.GetState().selectedField
                Dim cropSeason As CropSeason = CropSeasonStore.GetCropSeasonStateForForm("Recording")
                savedCroppingField = FieldInfoWS.AddCroppingField(field.Guid, crop.guid.ToString, cropArea, cropSeason.Guid.ToString, WholeFieldCheckBox.Checked, plannedDate, actualDate, suffix)
            Else
                savedCroppingField = FieldInfoWS.EditCroppingField(existingCroppingFieldRecord.guid.ToString, crop.guid.ToString, cropArea, plannedDate, actualDate, suffix)
            End If

            validator.isDirty = False
            RaiseEvent croppingFieldSaved(savedCroppingField)

            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            dialog.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        dialog.Close()
    End Sub

    ''' <summary>
    ''' The view opens the default instance, so it is disposed on close and the next open starts
    ''' a fresh one, with no cropping field left from the last edit.
    ''' </summary>
    Private Sub CropFieldDialog_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        MyBase.Dispose()
    End Sub
End Class
