''' <summary>
''' Wizard step that lets the user pick, edit and save a farm report template, then hands the chosen
''' template to the next step. On load it reads the saved settings and the template list, reselects
''' the last used template, and subscribes to customer store changes so the editing controls show
''' only while a farm is selected. Picking a template copies its fields into the check lists, text
''' boxes and map style box. Any later change sets isDirty, and Save or Save As copies the controls
''' back into a template. ProcessNextButton refuses to continue while edits are unsaved, no template
''' is selected or the stored template fails validation; otherwise it fills wizardData with the
''' output PDF path and the template.
''' </summary>
Public Class FarmReportSelectSections
    Implements IsWizardForm

    ''' <summary>
    ''' Host wizard, found two parents up. UpdateButtons, RenderLayout and ProcessNextButton reach
    ''' its buttons and wizardData through it.
    ''' </summary>
    Private wizardForm As WizardView
    ''' <summary>
    ''' True once the user changes a control after the last load or save. ProcessNextButton blocks
    ''' while it is set, so the template it passes on always matches what is on screen.
    ''' </summary>
    Private isDirty As Boolean

    ''' <summary>
    ''' The order matters. wizardForm must be set before anything touches the wizard buttons. The
    ''' settings must load before UpdateTemplateList reads the last used template name. The final
    ''' reset clears isDirty, because filling the controls raises the change handlers that set it.
    ''' </summary>
    Private Sub FarmReportSelectSections_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        wizardForm = Me.Parent.Parent
        ' Loads the settings that hold the last used template name, which UpdateTemplateList uses
        ' to reselect it.
        TemplateSettingsHelper.Load()
        UpdateTemplateList()
        EventInit()
        render()
        ' Init calls UpdateButtons again after render, so the Save button state reflects the
        ' selection made while the list was filled.
        Init()
        isDirty = False
    End Sub

    Private Sub Init()
        UpdateButtons()
        Me.Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' Save is only enabled with a selection because it overwrites the selected template in place.
    ''' Save As always works, since it creates a new one. The whole method is skipped while
    ''' wizardForm is unset.
    ''' </summary>
    Private Sub UpdateButtons()
        If Not wizardForm Is Nothing Then
            ButtonHelper.UpdateGeneralSmallButtonStyle(ClearTemplateButton)
            ButtonHelper.UpdateGeneralSmallButtonStyle(SaveTemplateButton)
            ButtonHelper.UpdateGeneralSmallButtonStyle(SaveAsTemplateButton)
            If ReportTemplateComboBox.SelectedIndex = -1 Then
                SaveTemplateButton.Enabled = False
                SaveAsTemplateButton.Enabled = True
            Else
                SaveTemplateButton.Enabled = True
                SaveAsTemplateButton.Enabled = True
            End If
            wizardForm.PreviousButton.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The subscription is removed in the Disposed handler, so the store stops calling RenderLayout
    ''' on a disposed form.
    ''' </summary>
    Private Sub EventInit()
        AddHandler CustomerStore.stateChange, AddressOf HandleCustomerStateChange
    End Sub

    Private Sub FarmReportSelectSections_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        RemoveHandler CustomerStore.stateChange, AddressOf HandleCustomerStateChange
    End Sub

    Private Sub HandleCustomerStateChange(ByVal customerState As CustomerState)
        RenderLayout(customerState)
    End Sub

    ''' <summary>
    ''' Both branches set the same set of controls, one to visible and one to hidden. A control
    ''' added to one branch must be added to the other, or it stays in its last state when the farm
    ''' selection changes.
    ''' </summary>
    Private Sub RenderLayout(ByVal customerState As CustomerState)
        ' Open dialogs are closed first, so none stays tied to a selection that is about to
        ' change.
        DialogHelper.CloseDialogs()
        ' Only a farm selection enables editing and the Next button. Any other selected type hides
        ' the panels and the template buttons.
        If customerState.getSelectedType().Equals(CustomerSelectedType.FARM) Then
            FieldSelectionLabel.Text = "Selected Farm: " + customerState.selectedFarm.Name
            FieldSelectionLabel.ForeColor = Color.Green
            FileListPanel.Visible = True
            TableLayoutPanel2.Visible = True
            wizardForm.NextButton.Visible = True
            ClearTemplateButton.Visible = True
            SaveTemplateButton.Visible = True
            SaveAsTemplateButton.Visible = True
            TableLayoutPanel9.Visible = True
        Else
            FieldSelectionLabel.Text = "Please select a farm from the panel on the left"
            FieldSelectionLabel.ForeColor = Color.Black
            FileListPanel.Visible = False
            TableLayoutPanel2.Visible = False
            wizardForm.NextButton.Visible = False
            ClearTemplateButton.Visible = False
            SaveTemplateButton.Visible = False
            SaveAsTemplateButton.Visible = False
            TableLayoutPanel9.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Public entry that redraws from the store's current state. Load uses it before the first
    ''' state change event arrives.
    ''' </summary>
    Public Sub render()
        Dim customerState = CustomerStore.GetState()
        RenderLayout(customerState)
    End Sub

    Public Sub UpdateNextButton(ByRef nextButton As System.Windows.Forms.Button) Implements IsWizardForm.UpdateNextButton
        nextButton.Text = "Next"
    End Sub

    ''' <summary>
    ''' Checks the stored template at the selected index, not the controls. This matches the screen
    ''' only because ProcessNextButton rejects unsaved edits first and ensures the index is not -1.
    ''' The checks run in order and stop at the first failure, so only one message shows. For
    ''' example, with the sample table section ticked and all four years unticked, hasYear is False
    ''' and the sample table message is returned.
    ''' </summary>
    Private Function validateTemplate() As Boolean
        Dim reportTemplate As FarmReportTemplate = FarmReportTemplateHelper.FarmReportTemplates(ReportTemplateComboBox.SelectedIndex)
        Dim hasYear As Boolean = (reportTemplate.Year1 Or reportTemplate.Year2 Or reportTemplate.Year3 Or reportTemplate.Year4)
        Dim hasNutrient As Boolean = (reportTemplate.NutrientP Or reportTemplate.NutrientK Or reportTemplate.NutrientMg Or reportTemplate.NutrientpH)
        Dim hasProduct As Boolean = (reportTemplate.ProductP Or reportTemplate.ProductK Or reportTemplate.ProductMg Or reportTemplate.ProductLime)
        If reportTemplate.SectionSampleResultsTable And Not hasYear Then
            ShowError("A year is required to display the sample table. Please select a year to display.")
            Return False
        End If
        If reportTemplate.SectionApplicationMaps And Not hasYear Then
            ShowError("A year is required to display the application maps. Please select a year to display.")
            Return False
        End If
        If reportTemplate.SectionFarmNutrientAndApplicationCombined And Not hasYear Then
            ShowError("A year is required to display the combined maps. Please select a year to display.")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' The order of the checks matters. Unsaved edits are tested before validation, because
    ''' validateTemplate reads the saved template rather than the controls.
    ''' </summary>
    Public Function ProcessNextButton() As Boolean Implements IsWizardForm.ProcessNextButton
        If isDirty Then
            ShowError("You have changed the template. Save template before continuing.")
            Return False
        ElseIf ReportTemplateComboBox.SelectedIndex = -1 Then
            ShowError("Please select a template")
            Return False
        ElseIf Not validateTemplate() Then
            Return False
        Else
            ErrorLabel.Visible = False
            ' wizardData is cleared before the two entries are added, first the PDF path in the
            ' temp folder and then the template object. Going back and forward again does not
            ' stack old entries.
            wizardForm.wizardData.Clear()
            wizardForm.wizardData.Add(FileHelper.TempFolder + "FarmReport" + ".pdf")
            wizardForm.wizardData.Add(FarmReportTemplateHelper.FarmReportTemplates(ReportTemplateComboBox.SelectedIndex))
            Return True
        End If
    End Function

    ''' <summary>
    ''' Shared by every validation path. It shows the message in the error label in a fixed font,
    ''' and ProcessNextButton hides the label again on success.
    ''' </summary>
    Private Sub ShowError(ByVal errorMessage As String)
        ErrorLabel.Text = errorMessage
        ErrorLabel.Font = New Font("Arial", 12)
        ErrorLabel.Visible = True
    End Sub

    ''' <summary>
    ''' Deselecting first leaves SelectedIndexChanged with nothing to load, so the resets below stay
    ''' in effect. Map style returns to index 0. Any reset that changes a control raises a change
    ''' handler and sets isDirty.
    ''' </summary>
    Private Sub ClearTemplateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearTemplateButton.Click
        ReportTemplateComboBox.SelectedIndex = -1
        FrontPageTextBox.Text = ""
        BackPageTextBox.Text = ""
        MapStyleComboBox.SelectedIndex = 0
        For i = 0 To FarmReportSectionCheckBoxes.Items.Count - 1
            FarmReportSectionCheckBoxes.SetItemCheckState(i, CheckState.Unchecked)
        Next
        For i = 0 To FarmReportNutrientCheckBoxes.Items.Count - 1
            FarmReportNutrientCheckBoxes.SetItemCheckState(i, CheckState.Unchecked)
        Next
        For i = 0 To FarmReportProductsCheckBoxes.Items.Count - 1
            FarmReportProductsCheckBoxes.SetItemCheckState(i, CheckState.Unchecked)
        Next
        For i = 0 To FarmReportOptionsCheckBoxes.Items.Count - 1
            FarmReportOptionsCheckBoxes.SetItemCheckState(i, CheckState.Unchecked)
        Next
        For i = 0 To FarmReportYearCheckBoxes.Items.Count - 1
            FarmReportYearCheckBoxes.SetItemCheckState(i, CheckState.Unchecked)
        Next
    End Sub

    ''' <summary>
    ''' Combo items are added in the same order as FarmReportTemplates, so a combo index is also an
    ''' index into that list. SelectedIndexChanged, Save and Save As all rely on this.
    ''' </summary>
    Private Sub UpdateTemplateList()
        FarmReportTemplateHelper.Load()
        ReportTemplateComboBox.Items.Clear()
        For Each item In FarmReportTemplateHelper.FarmReportTemplates
            ReportTemplateComboBox.Items.Add(item.TemplateName)
        Next
        ' Reselecting the last used name raises SelectedIndexChanged. That fills the controls from
        ' the template, refreshes the buttons and resets isDirty.
        If TemplateSettingsHelper.settings.PKFarmReportTemplateName <> "" Then
            ReportTemplateComboBox.SelectedItem = TemplateSettingsHelper.settings.PKFarmReportTemplateName
        End If
    End Sub

    ''' <summary>
    ''' The selected template object is changed in place, then the whole list is saved. The check
    ''' list positions used here must match those in SelectedIndexChanged and Save As; for example,
    ''' item 3 of the section list is always SectionSampleResultsTable.
    ''' </summary>
    Private Sub SaveTemplateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveTemplateButton.Click
        If ReportTemplateComboBox.SelectedIndex > -1 Then
            Dim reportTemplate As FarmReportTemplate = FarmReportTemplateHelper.FarmReportTemplates(ReportTemplateComboBox.SelectedIndex)
            reportTemplate.FrontPageFilename = FrontPageTextBox.Text
            reportTemplate.BackPageFilename = BackPageTextBox.Text
            reportTemplate.SectionCoverPage = FarmReportSectionCheckBoxes.GetItemChecked(0)
            reportTemplate.SectionFarmMap = FarmReportSectionCheckBoxes.GetItemChecked(1)
            reportTemplate.SectionFarmNutrientMaps = FarmReportSectionCheckBoxes.GetItemChecked(2)
            reportTemplate.SectionSampleResultsTable = FarmReportSectionCheckBoxes.GetItemChecked(3)
            reportTemplate.SectionDetailedNutrientMaps = FarmReportSectionCheckBoxes.GetItemChecked(4)
            reportTemplate.SectionApplicationMaps = FarmReportSectionCheckBoxes.GetItemChecked(5)
            reportTemplate.SectionFarmNutrientAndApplicationCombined = FarmReportSectionCheckBoxes.GetItemChecked(6)
            reportTemplate.NutrientP = FarmReportNutrientCheckBoxes.GetItemChecked(0)
            reportTemplate.NutrientK = FarmReportNutrientCheckBoxes.GetItemChecked(1)
            reportTemplate.NutrientMg = FarmReportNutrientCheckBoxes.GetItemChecked(2)
            reportTemplate.NutrientpH = FarmReportNutrientCheckBoxes.GetItemChecked(3)
            reportTemplate.ProductP = FarmReportProductsCheckBoxes.GetItemChecked(0)
            reportTemplate.ProductK = FarmReportProductsCheckBoxes.GetItemChecked(1)
            reportTemplate.ProductMg = FarmReportProductsCheckBoxes.GetItemChecked(2)
            reportTemplate.ProductLime = FarmReportProductsCheckBoxes.GetItemChecked(3)
            ' MapStyle stores the combo index, not its text, so reordering the map style items
            ' changes what saved templates mean.
            reportTemplate.MapStyle = MapStyleComboBox.SelectedIndex
            reportTemplate.DisplayFieldNamesOnMaps = FarmReportOptionsCheckBoxes.GetItemChecked(0)
            reportTemplate.DisplayPPMOnMaps = FarmReportOptionsCheckBoxes.GetItemChecked(1)
            reportTemplate.DisplayIndexOnMaps = FarmReportOptionsCheckBoxes.GetItemChecked(2)
            reportTemplate.DisplayApplicationRates = FarmReportOptionsCheckBoxes.GetItemChecked(3)
            reportTemplate.Year1 = FarmReportYearCheckBoxes.GetItemChecked(0)
            reportTemplate.Year2 = FarmReportYearCheckBoxes.GetItemChecked(1)
            reportTemplate.Year3 = FarmReportYearCheckBoxes.GetItemChecked(2)
            reportTemplate.Year4 = FarmReportYearCheckBoxes.GetItemChecked(3)
            FarmReportTemplateHelper.Save()
            isDirty = False
            MsgBox("The template was updated", MsgBoxStyle.OkOnly, "Success")
        End If
    End Sub

    Private Sub SaveAsTemplateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsTemplateButton.Click
        Dim templateName = InputBox("Please enter a template name", "Save template")
        ' InputBox returns an empty string on Cancel or blank input, so nothing is created in that
        ' case.
        If templateName <> "" Then
            FarmReportTemplateHelper.Add(New FarmReportTemplate With {.TemplateName = templateName, .FrontPageFilename = FrontPageTextBox.Text, .BackPageFilename = BackPageTextBox.Text, .SectionCoverPage = FarmReportSectionCheckBoxes.GetItemChecked(0), .SectionFarmMap = FarmReportSectionCheckBoxes.GetItemChecked(1), .SectionFarmNutrientMaps = FarmReportSectionCheckBoxes.GetItemChecked(2), .SectionSampleResultsTable = FarmReportSectionCheckBoxes.GetItemChecked(3), .SectionDetailedNutrientMaps = FarmReportSectionCheckBoxes.GetItemChecked(4), .SectionApplicationMaps = FarmReportSectionCheckBoxes.GetItemChecked(5), .SectionFarmNutrientAndApplicationCombined = FarmReportSectionCheckBoxes.GetItemChecked(6), .NutrientP = FarmReportNutrientCheckBoxes.GetItemChecked(0), .NutrientK = FarmReportNutrientCheckBoxes.GetItemChecked(1), .NutrientMg = FarmReportNutrientCheckBoxes.GetItemChecked(2), .NutrientpH = FarmReportNutrientCheckBoxes.GetItemChecked(3), .ProductP = FarmReportProductsCheckBoxes.GetItemChecked(0), .ProductK = FarmReportProductsCheckBoxes.GetItemChecked(1), .ProductMg = FarmReportProductsCheckBoxes.GetItemChecked(2), .ProductLime = FarmReportProductsCheckBoxes.GetItemChecked(3), .MapStyle = MapStyleComboBox.SelectedIndex, .DisplayFieldNamesOnMaps = FarmReportOptionsCheckBoxes.GetItemChecked(0), .DisplayPPMOnMaps = FarmReportOptionsCheckBoxes.GetItemChecked(1), .DisplayIndexOnMaps = FarmReportOptionsCheckBoxes.GetItemChecked(2), .DisplayApplicationRates = FarmReportOptionsCheckBoxes.GetItemChecked(3), .Year1 = FarmReportYearCheckBoxes.GetItemChecked(0), .Year2 = FarmReportYearCheckBoxes.GetItemChecked(1), .Year3 = FarmReportYearCheckBoxes.GetItemChecked(2), .Year4 = FarmReportYearCheckBoxes.GetItemChecked(3)})
            ' The new name goes at the end of both the helper list and the combo, which keeps
            ' their indexes aligned.
            ReportTemplateComboBox.Items.Add(templateName)
            ' Selecting the new entry raises SelectedIndexChanged. That reloads the controls from
            ' the new template, records it as the last used one and clears isDirty.
            ReportTemplateComboBox.SelectedIndex = ReportTemplateComboBox.Items.Count - 1
            isDirty = False
            MsgBox("The template was saved", MsgBoxStyle.OkOnly, "Success")
        End If
    End Sub

    ''' <summary>
    ''' The filter is set again and FileName cleared on each use because the dialog is shared with
    ''' BackPageButton. Filling the text box raises TextChanged, which marks the form dirty.
    ''' </summary>
    Private Sub FrontPageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrontPageButton.Click
        OpenFileDialog.Filter = "PDF File (*.pdf)|*.pdf|PNG File (*.png)|*.png|JPG Files (*.jpg)|*.jpg|Bitmap Files (*.bmp)|*.bmp"
        OpenFileDialog.FileName = ""
        If OpenFileDialog.ShowDialog() = DialogResult.OK Then
            FrontPageTextBox.Text = OpenFileDialog.FileName
        End If
    End Sub

    Private Sub BackPageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackPageButton.Click
        OpenFileDialog.Filter = "PDF File (*.pdf)|*.pdf|PNG File (*.png)|*.png|JPG Files (*.jpg)|*.jpg|Bitmap Files (*.bmp)|*.bmp"
        OpenFileDialog.FileName = ""
        If OpenFileDialog.ShowDialog() = DialogResult.OK Then
            BackPageTextBox.Text = OpenFileDialog.FileName
        End If
    End Sub

    ''' <summary>
    ''' Loads every control from the chosen template using the same item positions as the save
    ''' methods. A deselection to -1 leaves the controls unchanged.
    ''' </summary>
    Private Sub ReportTemplateComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportTemplateComboBox.SelectedIndexChanged
        If ReportTemplateComboBox.SelectedIndex > -1 Then
            Dim reportTemplate As FarmReportTemplate = FarmReportTemplateHelper.FarmReportTemplates(ReportTemplateComboBox.SelectedIndex)
            FrontPageTextBox.Text = reportTemplate.FrontPageFilename
            BackPageTextBox.Text = reportTemplate.BackPageFilename
            ' Each SetItemChecked can raise ItemCheck and set isDirty, which is why the flag is
            ' reset at the end of this method.
            FarmReportSectionCheckBoxes.SetItemChecked(0, reportTemplate.SectionCoverPage)
            FarmReportSectionCheckBoxes.SetItemChecked(1, reportTemplate.SectionFarmMap)
            FarmReportSectionCheckBoxes.SetItemChecked(2, reportTemplate.SectionFarmNutrientMaps)
            FarmReportSectionCheckBoxes.SetItemChecked(3, reportTemplate.SectionSampleResultsTable)
            FarmReportSectionCheckBoxes.SetItemChecked(4, reportTemplate.SectionDetailedNutrientMaps)
            FarmReportSectionCheckBoxes.SetItemChecked(5, reportTemplate.SectionApplicationMaps)
            FarmReportSectionCheckBoxes.SetItemChecked(6, reportTemplate.SectionFarmNutrientAndApplicationCombined)
            FarmReportNutrientCheckBoxes.SetItemChecked(0, reportTemplate.NutrientP)
            FarmReportNutrientCheckBoxes.SetItemChecked(1, reportTemplate.NutrientK)
            FarmReportNutrientCheckBoxes.SetItemChecked(2, reportTemplate.NutrientMg)
            FarmReportNutrientCheckBoxes.SetItemChecked(3, reportTemplate.NutrientpH)
            FarmReportProductsCheckBoxes.SetItemChecked(0, reportTemplate.ProductP)
            FarmReportProductsCheckBoxes.SetItemChecked(1, reportTemplate.ProductK)
            FarmReportProductsCheckBoxes.SetItemChecked(2, reportTemplate.ProductMg)
            FarmReportProductsCheckBoxes.SetItemChecked(3, reportTemplate.ProductLime)
            MapStyleComboBox.SelectedIndex = reportTemplate.MapStyle
            FarmReportOptionsCheckBoxes.SetItemChecked(0, reportTemplate.DisplayFieldNamesOnMaps)
            FarmReportOptionsCheckBoxes.SetItemChecked(1, reportTemplate.DisplayPPMOnMaps)
            FarmReportOptionsCheckBoxes.SetItemChecked(2, reportTemplate.DisplayIndexOnMaps)
            FarmReportOptionsCheckBoxes.SetItemChecked(3, reportTemplate.DisplayApplicationRates)
            FarmReportYearCheckBoxes.SetItemChecked(0, reportTemplate.Year1)
            FarmReportYearCheckBoxes.SetItemChecked(1, reportTemplate.Year2)
            FarmReportYearCheckBoxes.SetItemChecked(2, reportTemplate.Year3)
            FarmReportYearCheckBoxes.SetItemChecked(3, reportTemplate.Year4)
            UpdateButtons()
            ' Saving the name right away means the next load reselects this template even if it is
            ' never used for a report.
            TemplateSettingsHelper.settings.PKFarmReportTemplateName = ReportTemplateComboBox.SelectedItem
            TemplateSettingsHelper.Save()
            isDirty = False
        End If
    End Sub

    Public Sub ProcessCancelButton() Implements IsWizardForm.ProcessCancelButton

    End Sub

    ''' <summary>
    ''' The check list handlers all react to both SelectedValueChanged and ItemCheck. ItemCheck
    ''' fires before the new state is applied, but these handlers only set the flag, so the timing
    ''' does not matter.
    ''' </summary>
    Private Sub FarmReportNutrientCheckBoxes_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FarmReportNutrientCheckBoxes.SelectedValueChanged, FarmReportNutrientCheckBoxes.ItemCheck
        isDirty = True
    End Sub

    Private Sub FarmReportProductsCheckBoxes_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FarmReportProductsCheckBoxes.SelectedValueChanged, FarmReportProductsCheckBoxes.ItemCheck
        isDirty = True
    End Sub

    Private Sub FarmReportOptionsCheckBoxes_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FarmReportOptionsCheckBoxes.SelectedValueChanged, FarmReportOptionsCheckBoxes.ItemCheck
        isDirty = True
    End Sub

    ''' <summary>
    ''' Any map style change marks the form dirty, including the reset to index 0 done by Clear.
    ''' </summary>
    Private Sub MapStyleComboBox_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MapStyleComboBox.SelectedValueChanged
        isDirty = True
    End Sub

    ''' <summary>
    ''' The page file text boxes mark the form dirty on any text change, whether typed or set by the
    ''' browse buttons.
    ''' </summary>
    Private Sub BackPageTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackPageTextBox.TextChanged
        isDirty = True
    End Sub

    Private Sub FrontPageTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrontPageTextBox.TextChanged
        isDirty = True
    End Sub

    Private Sub FarmReportSectionCheckBoxes_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FarmReportSectionCheckBoxes.SelectedValueChanged, FarmReportSectionCheckBoxes.ItemCheck
        isDirty = True
    End Sub

    Private Sub FarmReportYearCheckBoxes_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FarmReportYearCheckBoxes.SelectedValueChanged, FarmReportYearCheckBoxes.ItemCheck
        isDirty = True
    End Sub
End Class
