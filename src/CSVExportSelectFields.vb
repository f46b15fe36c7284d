Imports System.Globalization
Imports System.IO
Imports BlackBoxCore.DataExchangeImportExportWS

''' <summary>
''' Wizard step that takes the ticked fields of the selected farm and an export folder. Export
''' downloads the fields' boundary and sample jobs and writes those that the template passed as
''' wizardData(0) selects as CSV files.
''' </summary>
Public Class CSVExportSelectFields
    Implements IsWizardForm

    Dim wizardForm As WizardView

    Private Sub CSVExportSelectFields_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A later step is loaded as the wizard places it on itself, before it moves into the
        ' content panel.
        wizardForm = DirectCast(Me.Parent, WizardView)
        TemplateSettingsHelper.Load()
        ExportFolderText.Text = TemplateSettingsHelper.settings.CSVExportFolder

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
            TemplateSettingsHelper.settings.CSVExportFolder = ExportFolderText.Text
            TemplateSettingsHelper.Save()
        End If
    End Sub

    Public Sub UpdateNextButton(ByRef nextButton As Button) Implements IsWizardForm.UpdateNextButton
        nextButton.Text = "Export"
    End Sub

    Public Sub ProcessCancelButton() Implements IsWizardForm.ProcessCancelButton

    End Sub

    ''' <summary>
    ''' Returning False keeps the wizard on this step with the error shown.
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
        Dim exportTemplate As CSVExportTemplate = wizardForm.wizardData(0)

        Cursor = Cursors.WaitCursor
        UtilHelper.ShowPleaseWait("Exporting files")

        Dim farm As Farm = CustomerStore.GetState().selectedFarm
        Dim exportRecords() As ShapeExportDTO = ISOXMLExportHelperWS.GetListOfShapeJobsToExport(fieldGuids)
        For Each exportRecord In exportRecords
            ' Files are named farm-field-Boundary.csv and farm-field-Samples.csv.
            Dim baseName As String = Path.Combine(ExportFolderText.Text, FileHelper.SanitizeFileName(farm.Name & "-" & exportRecord.FieldName, " "))
            If exportTemplate.ExportBoundary Then
                WriteJobAsCSV(exportRecord.FieldBoundaryFilename, baseName & "-Boundary.csv", False)
            End If
            If exportTemplate.ExportSamples Then
                WriteJobAsCSV(exportRecord.SampleFilename, baseName & "-Samples.csv", True)
            End If
        Next

        UtilHelper.HidePleaseWait()
        Cursor = Cursors.Default

        wizardForm.CloseAllFormsAndSelectMappingTab()
        Return True
    End Function

    ''' <summary>
    ''' Writes the job's points one to a row under a header row, in the columns the CSV import
    ''' reads: Longitude,Latitude, after the sample number for samples. A field without the job,
    ''' or whose job the server doesn't hold, gets no file.
    ''' </summary>
    Private Shared Sub WriteJobAsCSV(jobFilename As String, csvFilename As String, withSampleNumbers As Boolean)
        If Not WebSync.CheckLocalFileAndDownload(jobFilename, False) Then Exit Sub

        Dim pwxmlfile As New PWXML
        If Not pwxmlfile.LoadXMLFile(FileHelper.LocalStorage & jobFilename) Then Exit Sub
        pwxmlfile.ReadXMLHeaderRecord()
        pwxmlfile.ReadWholeJob()

        Using writer As New StreamWriter(csvFilename)
            writer.WriteLine(If(withSampleNumbers, "Sample,Longitude,Latitude", "Longitude,Latitude"))
            For i As Integer = 0 To pwxmlfile.PWXMLPointCount - 1
                Dim point = pwxmlfile.PWXMLPoints(i)
                Dim position As String = String.Format(CultureInfo.InvariantCulture, "{0},{1}", point.Longitude, point.Latitude)
                writer.WriteLine(If(withSampleNumbers, point.Text & "," & position, position))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' The store's event is shared, so a closed wizard's step must stop listening to it.
    ''' </summary>
    Private Sub CSVExportSelectFields_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        RemoveHandler CustomerStore.stateChange, AddressOf HandleCustomerStateChange
    End Sub
End Class
