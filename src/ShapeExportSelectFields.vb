Imports System.IO
Imports BlackBoxCore.DataExchangeImportExportWS

''' <summary>
''' Wizard step that takes the ticked fields of the selected farm and an export folder. Export
''' downloads the fields' jobs and writes the shape files that the template passed as wizardData(0)
''' selects, through ShapeExportHelper.
''' </summary>
Public Class ShapeExportSelectFields
    Implements IsWizardForm

    Dim wizardForm As WizardView

    Private Sub ShapeExportSelectFields_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A later step is loaded as the wizard places it on itself, before it moves into the
        ' content panel.
        wizardForm = DirectCast(Me.Parent, WizardView)
        TemplateSettingsHelper.Load()
        ExportFolderText.Text = TemplateSettingsHelper.settings.ShapeExportFolder

        EventInit()
        wizardForm.PreviousButton.Visible = True
        ButtonHelper.UpdateGeneralButtonStyle(SelectAllButton)
        ButtonHelper.UpdateGeneralButtonStyle(SelectNoneButton)
        ErrorLabel.Visible = False

        render()
    End Sub

    Private Sub EventInit()
        AddHandler CustomerStore.stateChange, AddressOf HandleCustomerStateChange
    End Sub

    Private Sub HandleCustomerStateChange(customerState As CustomerState)
        RenderLayout(customerState)
    End Sub

    Sub render()
        RenderLayout(CustomerStore.GetState())
    End Sub

    ''' <summary>
    ''' Only a farm selection refills the list, with nothing ticked.
    ''' </summary>
    Private Sub RenderLayout(customerState As CustomerState)
        DialogHelper.CloseDialogs()
        Me.Dock = DockStyle.Fill

        If customerState.getSelectedType.Equals(CustomerSelectedType.FARM) Then
            CheckedListBoxOfFields.DisplayMember = "Value"
            CheckedListBoxOfFields.Items.Clear()
            For Each field In customerState.selectedFarm.Fields
                CheckedListBoxOfFields.Items.Add(New KeyValuePair(Of Field, String)(field, field.Name), False)
            Next
        End If
    End Sub

    Private Sub SelectAllButton_Click(sender As Object, e As EventArgs) Handles SelectAllButton.Click
        For i As Integer = 0 To CheckedListBoxOfFields.Items.Count - 1
            CheckedListBoxOfFields.SetItemCheckState(i, CheckState.Checked)
        Next
    End Sub

    Private Sub SelectNoneButton_Click(sender As Object, e As EventArgs) Handles SelectNoneButton.Click
        For i As Integer = 0 To CheckedListBoxOfFields.Items.Count - 1
            CheckedListBoxOfFields.SetItemCheckState(i, CheckState.Unchecked)
        Next
    End Sub

    Private Sub ShowError(errorText As String)
        ErrorLabel.Text = errorText
        ErrorLabel.Visible = True
    End Sub

    ''' <summary>
    ''' The folder is saved at once, so the next export fills it in.
    ''' </summary>
    Private Sub ExportFolderButton_Click(sender As Object, e As EventArgs) Handles ExportFolderButton.Click
        If FolderBrowserDialog.ShowDialog() = DialogResult.OK Then
            ExportFolderText.Text = FolderBrowserDialog.SelectedPath
            TemplateSettingsHelper.settings.ShapeExportFolder = ExportFolderText.Text
            TemplateSettingsHelper.Save()
        End If
    End Sub

    Public Sub UpdateNextButton(ByRef nextButton As Button) Implements IsWizardForm.UpdateNextButton
        nextButton.Text = "Export"
    End Sub

    Public Sub ProcessCancelButton() Implements IsWizardForm.ProcessCancelButton

    End Sub

    ''' <summary>
    ''' Returning False keeps the wizard on this step with the error shown. Every job file a
    ''' record names is brought into LocalStorage, where ShapeExportHelper reads it.
    ''' </summary>
    Public Function ProcessNextButton() As Boolean Implements IsWizardForm.ProcessNextButton
        Dim fieldGuids As List(Of String) = CheckedListBoxOfFields.CheckedItems.Cast(Of KeyValuePair(Of Field, String)).Select(Function(item) item.Key.Guid).ToList()

        If fieldGuids.Count = 0 Then
            ShowError("Please select a field to export")
            Return False
        End If

        If ExportFolderText.Text = "" Then
            ShowError("Please select an output folder")
            Return False
        End If

        If Not Directory.Exists(ExportFolderText.Text) Then
            ShowError("The output folder doesn't exist")
            Return False
        End If

        ' The template is read here, as the options step may have been revisited since this one
        ' loaded.
        Dim exportTemplate As ShapeExportTemplate = wizardForm.wizardData(0)

        Cursor = Cursors.WaitCursor
        UtilHelper.ShowPleaseWait("Exporting files")

        Dim exportRecords() As ShapeExportDTO = ISOXMLExportHelperWS.GetListOfShapeJobsToExport(fieldGuids)
        For Each exportRecord In exportRecords
            For Each filename In {exportRecord.FieldBoundaryFilename, exportRecord.SampleFilename, exportRecord.ZoneMapFilename,
                                  exportRecord.TSP.Year1FileName, exportRecord.TSP.Year2FileName, exportRecord.TSP.Year3FileName, exportRecord.TSP.Year4FileName,
                                  exportRecord.MOP.Year1FileName, exportRecord.MOP.Year2FileName, exportRecord.MOP.Year3FileName, exportRecord.MOP.Year4FileName,
                                  exportRecord.CalMag.Year1FileName, exportRecord.CalMag.Year2FileName, exportRecord.CalMag.Year3FileName, exportRecord.CalMag.Year4FileName,
                                  exportRecord.Lime.Year1FileName, exportRecord.Lime.Year2FileName}
                WebSync.CheckLocalFileAndDownload(filename, False)
            Next
        Next

        ShapeExportHelper.ExportShapeForFarm(exportRecords, ExportFolderText.Text & Path.DirectorySeparatorChar, exportTemplate, CustomerStore.GetState().selectedFarm)

        UtilHelper.HidePleaseWait()
        Cursor = Cursors.Default

        wizardForm.CloseAllFormsAndSelectMappingTab()
        Return True
    End Function

    ''' <summary>
    ''' The store's event is shared, so a closed wizard's step must stop listening to it.
    ''' </summary>
    Private Sub ShapeExportSelectFields_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        RemoveHandler CustomerStore.stateChange, AddressOf HandleCustomerStateChange
    End Sub
End Class
