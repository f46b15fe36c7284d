''' <summary>
''' First step of the pH farm report wizard: the report's sections, map options, lime years, map
''' style and front and back pages. Next hands the output path and the template to the fields step.
''' </summary>
Public Class FarmReportpHOnlySelectSections
    Implements IsWizardForm

    Private wizardForm As WizardView

    Private Sub FarmReportpHOnlySelectSections_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The first step loads inside the WizardView's content panel.
        wizardForm = Me.Parent.Parent
        ' Every section with both map options and year 1 to start with; index 0 is MapType.Satellite.
        For i = 0 To FarmReportSectionCheckBoxes.Items.Count - 1
            FarmReportSectionCheckBoxes.SetItemChecked(i, True)
        Next
        For i = 0 To FarmReportOptionsCheckBoxes.Items.Count - 1
            FarmReportOptionsCheckBoxes.SetItemChecked(i, True)
        Next
        FarmReportYearCheckBoxes.SetItemChecked(0, True)
        MapStyleComboBox.SelectedIndex = 0
        AddHandler CustomerStore.stateChange, AddressOf RenderLayout
        RenderLayout(CustomerStore.GetState())
        wizardForm.PreviousButton.Visible = False
        Me.Dock = DockStyle.Fill
    End Sub

    Private Sub FarmReportpHOnlySelectSections_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        RemoveHandler CustomerStore.stateChange, AddressOf RenderLayout
    End Sub

    ''' <summary>
    ''' The report is of the selected farm, so the options and Next show only while a farm is
    ''' selected.
    ''' </summary>
    Private Sub RenderLayout(ByVal customerState As CustomerState)
        Dim farmSelected As Boolean = customerState.getSelectedType().Equals(CustomerSelectedType.FARM)
        If farmSelected Then
            FieldSelectionLabel.Text = "Selected Farm: " + customerState.selectedFarm.Name
            FieldSelectionLabel.ForeColor = Color.Green
        Else
            FieldSelectionLabel.Text = "Please select a farm from the panel on the left"
            FieldSelectionLabel.ForeColor = Color.Black
        End If
        OptionsPanel.Visible = farmSelected
        wizardForm.NextButton.Visible = farmSelected
    End Sub

    Public Sub UpdateNextButton(ByRef nextButton As System.Windows.Forms.Button) Implements IsWizardForm.UpdateNextButton
        nextButton.Text = "Next"
    End Sub

    Public Function ProcessNextButton() As Boolean Implements IsWizardForm.ProcessNextButton
        ' Checkbox positions follow the designer's Items order.
        Dim reportTemplate As New FarmReportpHOnlyTemplate With {
            .FrontPageFilename = FrontPageTextBox.Text,
            .BackPageFilename = BackPageTextBox.Text,
            .SectionCoverPage = FarmReportSectionCheckBoxes.GetItemChecked(0),
            .SectionFarmMap = FarmReportSectionCheckBoxes.GetItemChecked(1),
            .SectionFarmpHMaps = FarmReportSectionCheckBoxes.GetItemChecked(2),
            .SectionDetailedpHMaps = FarmReportSectionCheckBoxes.GetItemChecked(3),
            .SectionLimeMaps = FarmReportSectionCheckBoxes.GetItemChecked(4),
            .SectionSummaryPage = FarmReportSectionCheckBoxes.GetItemChecked(5),
            .NutrientpH = True,
            .ProductLime = True,
            .MapStyle = MapStyleComboBox.SelectedIndex,
            .DisplayFieldNamesOnMaps = FarmReportOptionsCheckBoxes.GetItemChecked(0),
            .DisplaypHOnMaps = FarmReportOptionsCheckBoxes.GetItemChecked(1),
            .Year1 = FarmReportYearCheckBoxes.GetItemChecked(0),
            .Year2 = FarmReportYearCheckBoxes.GetItemChecked(1)}

        If reportTemplate.SectionLimeMaps And Not (reportTemplate.Year1 Or reportTemplate.Year2) Then
            ErrorLabel.Text = "A year is required to display the lime maps. Please select a year to display."
            ErrorLabel.Visible = True
            Return False
        End If
        ErrorLabel.Visible = False
        ' The fields step reads the output path at index 0 and the template at index 1.
        wizardForm.wizardData.Clear()
        wizardForm.wizardData.Add(FileHelper.TempFolder + "FarmReport" + ".pdf")
        wizardForm.wizardData.Add(reportTemplate)
        Return True
    End Function

    Public Sub ProcessCancelButton() Implements IsWizardForm.ProcessCancelButton

    End Sub

    Private Sub FrontPageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrontPageButton.Click
        FrontPageTextBox.Text = ChoosePageFile(FrontPageTextBox.Text)
    End Sub

    Private Sub BackPageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackPageButton.Click
        BackPageTextBox.Text = ChoosePageFile(BackPageTextBox.Text)
    End Sub

    ''' <summary>
    ''' The chosen PDF or image file, or the current one when the dialog is cancelled.
    ''' </summary>
    Private Function ChoosePageFile(ByVal current As String) As String
        OpenFileDialog.Filter = "PDF File (*.pdf)|*.pdf|PNG File (*.png)|*.png|JPG Files (*.jpg)|*.jpg|Bitmap Files (*.bmp)|*.bmp"
        OpenFileDialog.FileName = ""
        If OpenFileDialog.ShowDialog() = DialogResult.OK Then Return OpenFileDialog.FileName
        Return current
    End Function
End Class
