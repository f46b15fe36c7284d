''' <summary>
''' A wizard step for choosing, editing and saving ISOXML export templates, each a set of flags
''' shown as items in four checked list boxes; the chosen template is handed to the wizard on Next.
''' Load reads the settings and the template list, subscribes to the shared customer store, and
''' shows the panels and Next button only while a farm is selected. Combo box positions match
''' positions in ISOXMLExportTemplateHelper.ISOXMLExportTemplates one to one, and saving,
''' overwriting, selecting and Next all index the template list through SelectedIndex. Selecting a
''' template copies its flags into the checkboxes and stores its name as the last used one.
''' </summary>
Public Class ISOXMLExportSelectOptions
    Implements IsWizardForm
    ''' <summary>
    ''' Set in Load from the grandparent control, so this step has to sit two containers inside a
    ''' WizardView; it is Nothing before Load, which is why UpdateButtons checks it.
    ''' </summary>
    Dim wizardForm As WizardView

#Region "Component Init"
    ''' <summary>
    ''' Order matters: settings are loaded before UpdateTemplateList because that method reads the
    ''' last-used template name from them.
    ''' </summary>
    Private Sub ISOXMLExport_Load(sender As Object, e As EventArgs) Handles Me.Load
        wizardForm = Me.Parent.Parent

        ' load the settings
        TemplateSettingsHelper.Load()
        ' Reselecting the last-used template here raises SelectedIndexChanged, which fills the
        ' checkboxes and calls UpdateButtons, so wizardForm must already be assigned.
        UpdateTemplateList()


        ' Bind events
        EventInit()

        ' The first layout comes from the store's current state, because the subscription only
        ' reacts to later changes.
        render()
        UpdateButtons()
    End Sub
    ''' <summary>
    ''' Save overwrites the template at the selected index, so it is enabled only while one is
    ''' selected; Save As creates a new template and is always available.
    ''' </summary>
    Private Sub UpdateButtons()
        If wizardForm IsNot Nothing Then

            ' Update Style
            ButtonHelper.UpdateGeneralSmallButtonStyle(ClearTemplateButton)
            ButtonHelper.UpdateGeneralSmallButtonStyle(SaveTemplateButton)
            ButtonHelper.UpdateGeneralSmallButtonStyle(SaveAsTemplateButton)

            ' Update the values
            If (ExportTemplateComboBox.SelectedIndex = -1) Then
                SaveTemplateButton.Enabled = False
                SaveAsTemplateButton.Enabled = True
            Else
                SaveTemplateButton.Enabled = True
                SaveAsTemplateButton.Enabled = True
            End If

            wizardForm.PreviousButton.Visible = False
        End If
    End Sub
#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' Removing before adding keeps a repeated Load from subscribing twice; RemoveHandler on a
    ''' delegate that is not attached does nothing.
    ''' </summary>
    Private Sub EventInit()
        RemoveHandler CustomerStore.stateChange, AddressOf HandleCustomerStateChange
        AddHandler CustomerStore.stateChange, AddressOf HandleCustomerStateChange
    End Sub

    Private Sub ISOXMLExport_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' The shared store holds no reference to this control once it is disposed.
        RemoveHandler CustomerStore.stateChange, AddressOf HandleCustomerStateChange
    End Sub

    ''' <summary>
    ''' Raised by CustomerStore whenever its state changes, so the label and panels follow the farm
    ''' selection made elsewhere.
    ''' </summary>
    Private Sub HandleCustomerStateChange(customerState As CustomerState)
        RenderLayout(customerState)
    End Sub
#End Region

#Region "Render Functions"
    ''' <summary>
    ''' Open dialogs are closed first. Only the FARM type shows the options and the Next button; any
    ''' other selected type hides them, so the user cannot advance without a farm.
    ''' </summary>
    Private Sub RenderLayout(customerState As CustomerState)
        DialogHelper.CloseDialogs()
        ' For example, with a farm named North selected the label reads "Selected Farm: North" in
        ' green.
        If (customerState.getSelectedType.Equals(CustomerSelectedType.FARM)) Then
            FieldSelectionLabel.Text = "Selected Farm: " & customerState.selectedFarm.Name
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
        RenderLayout(CustomerStore.GetState)
    End Sub
#End Region

#Region "Interface Functions"
    ''' <summary>
    ''' Items are added in list order, so combo index i always names template i; the other handlers
    ''' depend on that.
    ''' </summary>
    Private Sub UpdateTemplateList()
        ' load the ISOXML export templates
        ISOXMLExportTemplateHelper.Load()

        ' populate the drop down
        ExportTemplateComboBox.Items.Clear()
        For Each template In ISOXMLExportTemplateHelper.ISOXMLExportTemplates
            ExportTemplateComboBox.Items.Add(template.TemplateName)
        Next

        ' attempt to select the last used one
        If TemplateSettingsHelper.settings.ISOXMLExportTemplateName <> "" Then
            ExportTemplateComboBox.SelectedItem = TemplateSettingsHelper.settings.ISOXMLExportTemplateName
        End If
    End Sub
    ''' <summary>
    ''' The label stays the same whatever is selected.
    ''' </summary>
    Public Sub UpdateNextButton(ByRef nextButton As Button) Implements IsWizardForm.UpdateNextButton
        nextButton.Text = "Next"
    End Sub

    ''' <summary>
    ''' Cancel needs no cleanup here, because saved templates are already persisted by the button
    ''' handlers.
    ''' </summary>
    Public Sub ProcessCancelButton() Implements IsWizardForm.ProcessCancelButton

    End Sub
    ''' <summary>
    ''' Returning False keeps the wizard on this step and shows the error.
    ''' </summary>
    Public Function ProcessNextButton() As Boolean Implements IsWizardForm.ProcessNextButton
        If (ExportTemplateComboBox.SelectedIndex = -1) Then
            ErrorLabel.Text = "Please select a template"
            ErrorLabel.Font = New Font("Arial", 12)
            ErrorLabel.Visible = True
            Return False
        Else
            ErrorLabel.Visible = False
            ' wizardData is cleared first so the selected template object is its only entry, at
            ' position 0, for the following steps.
            wizardForm.wizardData.Clear()
            wizardForm.wizardData.Add(ISOXMLExportTemplateHelper.ISOXMLExportTemplates(ExportTemplateComboBox.SelectedIndex))
            Return True
        End If
    End Function
#End Region

#Region "Button Handlers"

    ''' <summary>
    ''' InputBox returns an empty string on Cancel or on blank input, so either one saves nothing.
    ''' </summary>
    Private Sub SaveAsTemplateButton_Click(sender As Object, e As EventArgs) Handles SaveAsTemplateButton.Click
        ' Ask user to input a name
        Dim templateName As String = InputBox("Please enter a template name", "Save template")

        If (templateName <> "") Then
            ' the user entered a name
            Dim template As ISOXMLExportTemplate = New ISOXMLExportTemplate
            template.TemplateName = templateName
            ' The flags map to fixed item positions, 0 to 3 in each list; SaveTemplateButton_Click
            ' and SelectedIndexChanged use the same mapping, and all three must change together.
            template.ExportBoundary = ExportOptionsCheckBoxes.GetItemChecked(0)
            template.ExportVRT = ExportOptionsCheckBoxes.GetItemChecked(1)
            template.OptionGrid1 = ExportISOXMLOptionsCheckBoxes.GetItemChecked(0)
            template.OptionGrid2 = ExportISOXMLOptionsCheckBoxes.GetItemChecked(1)
            template.OptionZipAtEnd = ExportISOXMLOptionsCheckBoxes.GetItemChecked(2)
            template.OptionTaskAddFieldName = ExportISOXMLOptionsCheckBoxes.GetItemChecked(3)
            template.ProductTSP = ExportProductsCheckBoxes.GetItemChecked(0)
            template.ProductMOP = ExportProductsCheckBoxes.GetItemChecked(1)
            template.ProductCalMag = ExportProductsCheckBoxes.GetItemChecked(2)
            template.ProductLime = ExportProductsCheckBoxes.GetItemChecked(3)
            template.Year1 = ExportYearCheckBoxes.GetItemChecked(0)
            template.Year2 = ExportYearCheckBoxes.GetItemChecked(1)
            template.Year3 = ExportYearCheckBoxes.GetItemChecked(2)
            template.Year4 = ExportYearCheckBoxes.GetItemChecked(3)

            ' The new name is appended to the combo box at the end, so index parity with the
            ' helper list holds only if Add also appends there.
            ISOXMLExportTemplateHelper.Add(template)

            ' update the combo box
            ExportTemplateComboBox.Items.Add(templateName)
            ' With three templates, the new one gets index 3. Setting the index raises
            ' SelectedIndexChanged, which reloads the same flags, enables Save and records this
            ' name as last used.
            ExportTemplateComboBox.SelectedIndex = ExportTemplateComboBox.Items.Count - 1

            ' display success message
            MsgBox("The template was saved", MsgBoxStyle.OkOnly, "Success")
        End If
    End Sub

    ''' <summary>
    ''' The template object at the selected index is changed in place and keeps its name; Save then
    ''' writes out the whole list.
    ''' </summary>
    Private Sub SaveTemplateButton_Click(sender As Object, e As EventArgs) Handles SaveTemplateButton.Click
        If ExportTemplateComboBox.SelectedIndex > -1 Then
            ' Overwrite this one
            Dim template As ISOXMLExportTemplate = ISOXMLExportTemplateHelper.ISOXMLExportTemplates(ExportTemplateComboBox.SelectedIndex)

            template.ExportBoundary = ExportOptionsCheckBoxes.GetItemChecked(0)
            template.ExportVRT = ExportOptionsCheckBoxes.GetItemChecked(1)
            template.OptionGrid1 = ExportISOXMLOptionsCheckBoxes.GetItemChecked(0)
            template.OptionGrid2 = ExportISOXMLOptionsCheckBoxes.GetItemChecked(1)
            template.OptionZipAtEnd = ExportISOXMLOptionsCheckBoxes.GetItemChecked(2)
            template.OptionTaskAddFieldName = ExportISOXMLOptionsCheckBoxes.GetItemChecked(3)
            template.ProductTSP = ExportProductsCheckBoxes.GetItemChecked(0)
            template.ProductMOP = ExportProductsCheckBoxes.GetItemChecked(1)
            template.ProductCalMag = ExportProductsCheckBoxes.GetItemChecked(2)
            template.ProductLime = ExportProductsCheckBoxes.GetItemChecked(3)
            template.Year1 = ExportYearCheckBoxes.GetItemChecked(0)
            template.Year2 = ExportYearCheckBoxes.GetItemChecked(1)
            template.Year3 = ExportYearCheckBoxes.GetItemChecked(2)
            template.Year4 = ExportYearCheckBoxes.GetItemChecked(3)

            ' save
            ISOXMLExportTemplateHelper.Save()

            ' display success message
            MsgBox("The template was updated", MsgBoxStyle.OkOnly, "Success")
        End If

    End Sub
    ''' <summary>
    ''' The -1 guard matters because ClearTemplateButton_Click sets the index to -1, which also
    ''' raises this event.
    ''' </summary>
    Private Sub ExportTemplateComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ExportTemplateComboBox.SelectedIndexChanged
        If ExportTemplateComboBox.SelectedIndex > -1 Then
            ' Update the checkboxes
            Dim template As ISOXMLExportTemplate = ISOXMLExportTemplateHelper.ISOXMLExportTemplates(ExportTemplateComboBox.SelectedIndex)
            ExportOptionsCheckBoxes.SetItemChecked(0, template.ExportBoundary)
            ExportOptionsCheckBoxes.SetItemChecked(1, template.ExportVRT)
            ExportISOXMLOptionsCheckBoxes.SetItemChecked(0, template.OptionGrid1)
            ExportISOXMLOptionsCheckBoxes.SetItemChecked(1, template.OptionGrid2)
            ExportISOXMLOptionsCheckBoxes.SetItemChecked(2, template.OptionZipAtEnd)
            ExportISOXMLOptionsCheckBoxes.SetItemChecked(3, template.OptionTaskAddFieldName)
            ExportProductsCheckBoxes.SetItemChecked(0, template.ProductTSP)
            ExportProductsCheckBoxes.SetItemChecked(1, template.ProductMOP)
            ExportProductsCheckBoxes.SetItemChecked(2, template.ProductCalMag)
            ExportProductsCheckBoxes.SetItemChecked(3, template.ProductLime)
            ExportYearCheckBoxes.SetItemChecked(0, template.Year1)
            ExportYearCheckBoxes.SetItemChecked(1, template.Year2)
            ExportYearCheckBoxes.SetItemChecked(2, template.Year3)
            ExportYearCheckBoxes.SetItemChecked(3, template.Year4)

            ' Refreshes the button states now that a template is selected, which enables Save.
            UpdateButtons()

            ' save setting
            TemplateSettingsHelper.settings.ISOXMLExportTemplateName = CStr(ExportTemplateComboBox.SelectedItem)
            TemplateSettingsHelper.Save()
        End If
    End Sub
    ''' <summary>
    ''' Deselecting raises SelectedIndexChanged, but its guard skips -1, so the stored last-used
    ''' name is left unchanged. The loops use Items.Count, so every item is unchecked, including any
    ''' beyond the four that templates store.
    ''' </summary>
    Private Sub ClearTemplateButton_Click(sender As Object, e As EventArgs) Handles ClearTemplateButton.Click
        ExportTemplateComboBox.SelectedIndex = -1
        For i = 0 To ExportOptionsCheckBoxes.Items.Count - 1
            ExportOptionsCheckBoxes.SetItemCheckState(i, CheckState.Unchecked)
        Next
        For i = 0 To ExportISOXMLOptionsCheckBoxes.Items.Count - 1
            ExportISOXMLOptionsCheckBoxes.SetItemCheckState(i, CheckState.Unchecked)
        Next
        For i = 0 To ExportProductsCheckBoxes.Items.Count - 1
            ExportProductsCheckBoxes.SetItemCheckState(i, CheckState.Unchecked)
        Next
        For i = 0 To ExportYearCheckBoxes.Items.Count - 1
            ExportYearCheckBoxes.SetItemCheckState(i, CheckState.Unchecked)
        Next
    End Sub
#End Region

End Class
