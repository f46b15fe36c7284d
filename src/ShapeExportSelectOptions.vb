' A wizard page where the user picks, edits, creates or clears shape export templates, and sees
' its options only while a farm is selected in the customer store. On load it finds the hosting
' wizard, loads the remembered settings and the template list, subscribes to customer state
' changes, renders the layout and then sets the buttons. Combo box indexes line up with
' ShapeExportTemplateHelper.ShapeExportTemplates, so selecting, saving and advancing all look up a
' template by SelectedIndex. Each checked list box item maps to one template flag by a fixed
' position.
Imports CustomerState = BlackBoxCore.CustomerState
Imports CustomerSelectedType = BlackBoxCore.CustomerSelectedType
Imports BlackBoxCore.GlobalEnumerations
Imports BlackBoxCore.GlobalItems
Imports System.Drawing

Public Class ShapeExportSelectOptions
    Implements IsWizardForm

    ''' <summary>
    ''' The hosting wizard, taken from the grandparent control on load; UpdateButtons checks it for
    ''' Nothing, but RenderLayout and ProcessNextButton use it directly.
    ''' </summary>
    Private wizardForm As WizardView

    ''' <summary>
    ''' The order matters. The settings load before UpdateTemplateList because the list reads the
    ''' remembered template name from them, and wizardForm is set first because restoring a
    ''' selection raises SelectedIndexChanged, which calls UpdateButtons.
    ''' </summary>
    Private Sub ShapeExport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        wizardForm = Parent.Parent
        TemplateSettingsHelper.Load()
        UpdateTemplateList()
        EventInit()

        render()

        UpdateButtons()
    End Sub

    ''' <summary>
    ''' Save is enabled only with a selection because it overwrites that template in place, while
    ''' Save As is always enabled; the Previous button is hidden, so the user cannot step back from
    ''' this page.
    ''' </summary>
    Private Sub UpdateButtons()
        If wizardForm IsNot Nothing Then
            ButtonHelper.UpdateGeneralSmallButtonStyle(ClearTemplateButton)
            ButtonHelper.UpdateGeneralSmallButtonStyle(SaveTemplateButton)
            ButtonHelper.UpdateGeneralSmallButtonStyle(SaveAsTemplateButton)

            If ExportTemplateComboBox.SelectedIndex = -1 Then
                SaveTemplateButton.Enabled = False
                SaveAsTemplateButton.Enabled = True
            Else
                SaveTemplateButton.Enabled = True
                SaveAsTemplateButton.Enabled = True
            End If

            wizardForm.PreviousButton.Visible = False
        End If
    End Sub

    Private Sub EventInit()
        ' Paired with the RemoveHandler in ShapeExport_Disposed, so the store keeps no handler
        ' into a disposed page.
        AddHandler CustomerStore.stateChange, AddressOf HandleCustomerStateChange
    End Sub

    Private Sub ShapeExport_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        RemoveHandler CustomerStore.stateChange, AddressOf HandleCustomerStateChange
    End Sub

    Private Sub HandleCustomerStateChange(customerState As CustomerState)
        RenderLayout(customerState)
    End Sub

    ''' <summary>
    ''' Closes any open dialogs first. It shows the export panels and the wizard's Next button only
    ''' when the selected type is FARM, for example showing "Selected Farm: " plus the farm name in
    ''' green; any other selection hides them and shows a black prompt.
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

    ''' <summary>
    ''' A public entry that re-renders from the store's current state rather than waiting for a
    ''' stateChange event.
    ''' </summary>
    Public Sub render()
        RenderLayout(CustomerStore.GetState())
    End Sub

    ''' <summary>
    ''' Rebuilds the combo in the helper's list order so that item i is template i. When the
    ''' remembered name is set, selecting it raises SelectedIndexChanged, which fills the checkboxes
    ''' from that template; an empty name leaves the list unselected.
    ''' </summary>
    Private Sub UpdateTemplateList()
        ShapeExportTemplateHelper.Load()
        ExportTemplateComboBox.Items.Clear()

        For Each template As ShapeExportTemplate In ShapeExportTemplateHelper.ShapeExportTemplates
            ExportTemplateComboBox.Items.Add(template.TemplateName)
        Next

        If TemplateSettingsHelper.settings.ShapeExportTemplateName <> "" Then
            ExportTemplateComboBox.SelectedItem = TemplateSettingsHelper.settings.ShapeExportTemplateName
        End If
    End Sub

    Public Sub UpdateNextButton(ByRef nextButton As Button) Implements IsWizardForm.UpdateNextButton
        nextButton.Text = "Next"
    End Sub

    Public Sub ProcessCancelButton() Implements IsWizardForm.ProcessCancelButton

    End Sub

    ''' <summary>
    ''' Returns False and shows an error when no template is chosen. Otherwise wizardData is cleared
    ''' and gets the selected template object as its single item, so later wizard steps read the
    ''' chosen options from there.
    ''' </summary>
    Public Function ProcessNextButton() As Boolean Implements IsWizardForm.ProcessNextButton
        Dim ret As Boolean = False
        If ExportTemplateComboBox.SelectedIndex = -1 Then
            ErrorLabel.Text = "Please select a template"
            ErrorLabel.Font = New Font("Arial", 12)
            ErrorLabel.Visible = True
            ret = False
        Else
            ErrorLabel.Visible = False
            wizardForm.wizardData.Clear()
            wizardForm.wizardData.Add(ShapeExportTemplateHelper.ShapeExportTemplates(ExportTemplateComboBox.SelectedIndex))
            Return True
        End If

        Return ret
    End Function

    ''' <summary>
    ''' InputBox returns an empty string on Cancel, so cancelling and entering a blank name both
    ''' abort. Names are not checked for duplicates here.
    ''' </summary>
    Private Sub SaveAsTemplateButton_Click(sender As Object, e As EventArgs) Handles SaveAsTemplateButton.Click
        Dim templateName = InputBox("Please enter a template name", "Save template", "")

        If templateName = "" Then
            Exit Sub
        End If

        Dim currentTemplate As ShapeExportTemplate = New ShapeExportTemplate()
        currentTemplate.TemplateName = templateName
        ' Export options positions 0 to 3 are boundary, zone maps, VRT and samples. The same
        ' positions are read in SaveTemplateButton_Click and written in SelectedIndexChanged, so
        ' reordering designer items must be mirrored in all three.
        currentTemplate.ExportBoundary = ExportOptionsCheckBoxes.GetItemChecked(0)
        currentTemplate.ExportZoneMaps = ExportOptionsCheckBoxes.GetItemChecked(1)
        currentTemplate.ExportVRT = ExportOptionsCheckBoxes.GetItemChecked(2)
        currentTemplate.ExportSamples = ExportOptionsCheckBoxes.GetItemChecked(3)

        ' File options use five positions (0 to 4), one more than the other lists, ending with the
        ' John Deere format flag.
        currentTemplate.OptionCombineMaps = ExportFileOptionsCheckBoxes.GetItemChecked(0)
        currentTemplate.OptionFileFormatField = ExportFileOptionsCheckBoxes.GetItemChecked(1)
        currentTemplate.OptionFileFormatFarm = ExportFileOptionsCheckBoxes.GetItemChecked(2)
        currentTemplate.OptionFileFormatFieldOnly = ExportFileOptionsCheckBoxes.GetItemChecked(3)
        currentTemplate.OptionJohnDeereFormat = ExportFileOptionsCheckBoxes.GetItemChecked(4)

        currentTemplate.ProductTSP = ExportProductsCheckBoxes.GetItemChecked(0)
        currentTemplate.ProductMOP = ExportProductsCheckBoxes.GetItemChecked(1)
        currentTemplate.ProductCalMag = ExportProductsCheckBoxes.GetItemChecked(2)
        currentTemplate.ProductLime = ExportProductsCheckBoxes.GetItemChecked(3)

        currentTemplate.Year1 = ExportYearCheckBoxes.GetItemChecked(0)
        currentTemplate.Year2 = ExportYearCheckBoxes.GetItemChecked(1)
        currentTemplate.Year3 = ExportYearCheckBoxes.GetItemChecked(2)
        currentTemplate.Year4 = ExportYearCheckBoxes.GetItemChecked(3)

        ShapeExportTemplateHelper.Add(currentTemplate)

        ' The name is appended as the last combo item. Selecting it raises SelectedIndexChanged,
        ' which reloads the boxes from the template at that index, refreshes the buttons and
        ' stores the name as the remembered choice.
        ExportTemplateComboBox.Items.Add(templateName)
        ExportTemplateComboBox.SelectedIndex = ExportTemplateComboBox.Items.Count - 1
        MsgBox("The template was saved", MsgBoxStyle.OkOnly, "Success")
    End Sub

    ''' <summary>
    ''' Overwrites every flag of the selected template with the current boxes, keeps its name, and
    ''' then calls Save on the helper to store the list.
    ''' </summary>
    Private Sub SaveTemplateButton_Click(sender As Object, e As EventArgs) Handles SaveTemplateButton.Click
        If ExportTemplateComboBox.SelectedIndex <= -1 Then
            Exit Sub
        End If

        Dim currentTemplate = ShapeExportTemplateHelper.ShapeExportTemplates(ExportTemplateComboBox.SelectedIndex)
        currentTemplate.ExportBoundary = ExportOptionsCheckBoxes.GetItemChecked(0)
        currentTemplate.ExportZoneMaps = ExportOptionsCheckBoxes.GetItemChecked(1)
        currentTemplate.ExportVRT = ExportOptionsCheckBoxes.GetItemChecked(2)
        currentTemplate.ExportSamples = ExportOptionsCheckBoxes.GetItemChecked(3)

        currentTemplate.OptionCombineMaps = ExportFileOptionsCheckBoxes.GetItemChecked(0)
        currentTemplate.OptionFileFormatField = ExportFileOptionsCheckBoxes.GetItemChecked(1)
        currentTemplate.OptionFileFormatFarm = ExportFileOptionsCheckBoxes.GetItemChecked(2)
        currentTemplate.OptionFileFormatFieldOnly = ExportFileOptionsCheckBoxes.GetItemChecked(3)
        currentTemplate.OptionJohnDeereFormat = ExportFileOptionsCheckBoxes.GetItemChecked(4)

        currentTemplate.ProductTSP = ExportProductsCheckBoxes.GetItemChecked(0)
        currentTemplate.ProductMOP = ExportProductsCheckBoxes.GetItemChecked(1)
        currentTemplate.ProductCalMag = ExportProductsCheckBoxes.GetItemChecked(2)
        currentTemplate.ProductLime = ExportProductsCheckBoxes.GetItemChecked(3)

        currentTemplate.Year1 = ExportYearCheckBoxes.GetItemChecked(0)
        currentTemplate.Year2 = ExportYearCheckBoxes.GetItemChecked(1)
        currentTemplate.Year3 = ExportYearCheckBoxes.GetItemChecked(2)
        currentTemplate.Year4 = ExportYearCheckBoxes.GetItemChecked(3)

        ShapeExportTemplateHelper.Save()
        MsgBox("The template was updated", MsgBoxStyle.OkOnly, "Success")
    End Sub

    Private Sub ExportTemplateComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ExportTemplateComboBox.SelectedIndexChanged
        ' Also reached when ClearTemplateButton sets the index to -1; returning here leaves the
        ' boxes and the remembered name untouched.
        If ExportTemplateComboBox.SelectedIndex <= -1 Then
            Exit Sub
        End If

        Dim currentTemplate As ShapeExportTemplate = ShapeExportTemplateHelper.ShapeExportTemplates(ExportTemplateComboBox.SelectedIndex)

        ExportOptionsCheckBoxes.SetItemChecked(0, currentTemplate.ExportBoundary)
        ExportOptionsCheckBoxes.SetItemChecked(1, currentTemplate.ExportZoneMaps)
        ExportOptionsCheckBoxes.SetItemChecked(2, currentTemplate.ExportVRT)
        ExportOptionsCheckBoxes.SetItemChecked(3, currentTemplate.ExportSamples)

        ExportFileOptionsCheckBoxes.SetItemChecked(0, currentTemplate.OptionCombineMaps)
        ExportFileOptionsCheckBoxes.SetItemChecked(1, currentTemplate.OptionFileFormatField)
        ExportFileOptionsCheckBoxes.SetItemChecked(2, currentTemplate.OptionFileFormatFarm)
        ExportFileOptionsCheckBoxes.SetItemChecked(3, currentTemplate.OptionFileFormatFieldOnly)
        ExportFileOptionsCheckBoxes.SetItemChecked(4, currentTemplate.OptionJohnDeereFormat)

        ExportProductsCheckBoxes.SetItemChecked(0, currentTemplate.ProductTSP)
        ExportProductsCheckBoxes.SetItemChecked(1, currentTemplate.ProductMOP)
        ExportProductsCheckBoxes.SetItemChecked(2, currentTemplate.ProductCalMag)
        ExportProductsCheckBoxes.SetItemChecked(3, currentTemplate.ProductLime)

        ExportYearCheckBoxes.SetItemChecked(0, currentTemplate.Year1)
        ExportYearCheckBoxes.SetItemChecked(1, currentTemplate.Year2)
        ExportYearCheckBoxes.SetItemChecked(2, currentTemplate.Year3)
        ExportYearCheckBoxes.SetItemChecked(3, currentTemplate.Year4)

        ' Called after each selection so Save becomes enabled once a template is chosen.
        UpdateButtons()

        ' Persisting the name here lets UpdateTemplateList restore this choice the next time the
        ' page loads.
        TemplateSettingsHelper.settings.ShapeExportTemplateName = CStr(ExportTemplateComboBox.SelectedItem)
        TemplateSettingsHelper.Save()
    End Sub

    Private Sub ClearTemplateButton_Click(sender As Object, e As EventArgs) Handles ClearTemplateButton.Click
        ' This raises SelectedIndexChanged, which exits at its -1 guard, so the saved template
        ' name stays in the settings. Unlike that handler, the loops below cover every item by
        ' count rather than by fixed positions.
        ExportTemplateComboBox.SelectedIndex = -1
        For k As Integer = 0 To ExportOptionsCheckBoxes.Items.Count - 1
            ExportOptionsCheckBoxes.SetItemCheckState(k, CheckState.Unchecked)
        Next
        For k As Integer = 0 To ExportFileOptionsCheckBoxes.Items.Count - 1
            ExportFileOptionsCheckBoxes.SetItemCheckState(k, CheckState.Unchecked)
        Next
        For k As Integer = 0 To ExportProductsCheckBoxes.Items.Count - 1
            ExportProductsCheckBoxes.SetItemCheckState(k, CheckState.Unchecked)
        Next
        For k As Integer = 0 To ExportYearCheckBoxes.Items.Count - 1
            ExportYearCheckBoxes.SetItemCheckState(k, CheckState.Unchecked)
        Next
    End Sub
End Class
