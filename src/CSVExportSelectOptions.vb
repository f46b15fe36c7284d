''' <summary>
''' Wizard step that collects the CSV export choices as a named template and passes the selected
''' template on to the next step.
''' </summary>
Public Class CSVExportSelectOptions
    Implements IsWizardForm

    Private wizardForm As WizardView

    Private Sub CSVExport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The first step is loaded once the wizard shows it inside its content panel, two levels
        ' below the WizardView.
        wizardForm = Parent.Parent
        ' Settings must be loaded before UpdateTemplateList, which reads the last used template
        ' name from them.
        TemplateSettingsHelper.Load()
        UpdateTemplateList()
        EventInit()

        render()

        UpdateButtons()
    End Sub

    Private Sub UpdateButtons()
        If wizardForm IsNot Nothing Then
            ButtonHelper.UpdateGeneralSmallButtonStyle(ClearTemplateButton)
            ButtonHelper.UpdateGeneralSmallButtonStyle(SaveTemplateButton)
            ButtonHelper.UpdateGeneralSmallButtonStyle(SaveAsTemplateButton)

            ' Save overwrites the selected template, so it needs a selection.
            SaveTemplateButton.Enabled = ExportTemplateComboBox.SelectedIndex <> -1
            SaveAsTemplateButton.Enabled = True

            wizardForm.PreviousButton.Visible = False
        End If
    End Sub

    Private Sub EventInit()
        AddHandler CustomerStore.stateChange, AddressOf HandleCustomerStateChange
    End Sub

    Private Sub CSVExport_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        RemoveHandler CustomerStore.stateChange, AddressOf HandleCustomerStateChange
    End Sub

    Private Sub HandleCustomerStateChange(customerState As CustomerState)
        RenderLayout(customerState)
    End Sub

    ''' <summary>
    ''' Only a farm selection shows the options and the Next button.
    ''' </summary>
    Private Sub RenderLayout(customerState As CustomerState)
        DialogHelper.CloseDialogs()

        If customerState.getSelectedType().Equals(CustomerSelectedType.FARM) Then
            FieldSelectionLabel.Text = "Selected Farm: " + customerState.selectedFarm.Name
            FieldSelectionLabel.ForeColor = Color.Green
            MainPanel.Visible = True
            TableLayoutPanel11.Visible = True
            TableLayoutPanel2.Visible = True
            wizardForm.NextButton.Visible = True
        Else
            FieldSelectionLabel.Text = "Please select a farm from the panel on the left"
            FieldSelectionLabel.ForeColor = Color.Black
            MainPanel.Visible = False
            TableLayoutPanel11.Visible = False
            TableLayoutPanel2.Visible = False
            wizardForm.NextButton.Visible = False
        End If
    End Sub

    Public Sub render()
        RenderLayout(CustomerStore.GetState())
    End Sub

    Private Sub UpdateTemplateList()
        CSVExportTemplateHelper.Load()
        ExportTemplateComboBox.Items.Clear()

        ' The combo box index is the index into CSVExportTemplates.
        For Each template As CSVExportTemplate In CSVExportTemplateHelper.CSVExportTemplates
            ExportTemplateComboBox.Items.Add(template.TemplateName)
        Next

        If TemplateSettingsHelper.settings.CSVExportTemplateName <> "" Then
            ' Selecting the last used template fills the check boxes from it.
            ExportTemplateComboBox.SelectedItem = TemplateSettingsHelper.settings.CSVExportTemplateName
        End If
    End Sub

    Public Sub UpdateNextButton(ByRef nextButton As Button) Implements IsWizardForm.UpdateNextButton
        nextButton.Text = "Next"
    End Sub

    Public Sub ProcessCancelButton() Implements IsWizardForm.ProcessCancelButton

    End Sub

    ''' <summary>
    ''' Only the stored template goes forward, replacing any earlier wizard data.
    ''' </summary>
    Public Function ProcessNextButton() As Boolean Implements IsWizardForm.ProcessNextButton
        If ExportTemplateComboBox.SelectedIndex = -1 Then
            ErrorLabel.Text = "Please select a template"
            ErrorLabel.Font = New Font("Arial", 12)
            ErrorLabel.Visible = True
            Return False
        End If

        ErrorLabel.Visible = False
        wizardForm.wizardData.Clear()
        wizardForm.wizardData.Add(CSVExportTemplateHelper.CSVExportTemplates(ExportTemplateComboBox.SelectedIndex))
        Return True
    End Function

    ''' <summary>
    ''' The item indices follow the Items order set in the designer.
    ''' </summary>
    Private Sub ReadCheckBoxes(template As CSVExportTemplate)
        template.ExportBoundary = ExportOptionsCheckBoxes.GetItemChecked(0)
        template.ExportSamples = ExportOptionsCheckBoxes.GetItemChecked(1)
    End Sub

    Private Sub SaveAsTemplateButton_Click(sender As Object, e As EventArgs) Handles SaveAsTemplateButton.Click
        Dim templateName = InputBox("Please enter a template name", "Save template", "")

        ' InputBox returns an empty string on Cancel.
        If templateName = "" Then
            Exit Sub
        End If

        Dim currentTemplate As New CSVExportTemplate With {.TemplateName = templateName}
        ReadCheckBoxes(currentTemplate)
        CSVExportTemplateHelper.Add(currentTemplate)

        ExportTemplateComboBox.Items.Add(templateName)
        ' Selecting the new entry records it as the last used template.
        ExportTemplateComboBox.SelectedIndex = ExportTemplateComboBox.Items.Count - 1
        MsgBox("The template was saved", MsgBoxStyle.OkOnly, "Success")
    End Sub

    Private Sub SaveTemplateButton_Click(sender As Object, e As EventArgs) Handles SaveTemplateButton.Click
        If ExportTemplateComboBox.SelectedIndex <= -1 Then
            Exit Sub
        End If

        ' Edits the template in the list in place; Save writes the whole list.
        ReadCheckBoxes(CSVExportTemplateHelper.CSVExportTemplates(ExportTemplateComboBox.SelectedIndex))
        CSVExportTemplateHelper.Save()
        MsgBox("The template was updated", MsgBoxStyle.OkOnly, "Success")
    End Sub

    Private Sub ExportTemplateComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ExportTemplateComboBox.SelectedIndexChanged
        ' Clearing the selection also raises this event and leaves the check boxes as they are.
        If ExportTemplateComboBox.SelectedIndex <= -1 Then
            Exit Sub
        End If

        Dim currentTemplate As CSVExportTemplate = CSVExportTemplateHelper.CSVExportTemplates(ExportTemplateComboBox.SelectedIndex)
        ExportOptionsCheckBoxes.SetItemChecked(0, currentTemplate.ExportBoundary)
        ExportOptionsCheckBoxes.SetItemChecked(1, currentTemplate.ExportSamples)

        UpdateButtons()

        ' Stored so the next Load reselects this template.
        TemplateSettingsHelper.settings.CSVExportTemplateName = CStr(ExportTemplateComboBox.SelectedItem)
        TemplateSettingsHelper.Save()
    End Sub

    Private Sub ClearTemplateButton_Click(sender As Object, e As EventArgs) Handles ClearTemplateButton.Click
        ExportTemplateComboBox.SelectedIndex = -1
        For k As Integer = 0 To ExportOptionsCheckBoxes.Items.Count - 1
            ExportOptionsCheckBoxes.SetItemCheckState(k, CheckState.Unchecked)
        Next
    End Sub
End Class
