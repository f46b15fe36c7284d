' A wizard page that exports the selected field's jobs as GeoJSON files and uploads them over FTP.
' On load it subscribes to customer-store changes and renders. The job list and the Export button
' appear only when the selected field has a non-empty ExternalId. ProcessNextButton empties the
' export folder and converts each job's local XML into a JSON file. Each file's name comes from
' the XML filename and the date of the last scan job. The page then uploads the files that were
' created and closes the wizard.
Imports System.IO
Public Class RhizaExport
    Implements IsWizardForm
    Private wizardForm As WizardView
    Private Sub RhizaExport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The control two levels up is taken as the wizard, and later members use it to show or
        ' hide its buttons.
        wizardForm = Me.Parent.Parent
        EventInit()
        render()
        UpdateButtons()
    End Sub

    Private Sub UpdateButtons()
        If wizardForm IsNot Nothing Then
            ' This page hides the Previous step.
            wizardForm.PreviousButton.Visible = False
        End If
    End Sub

    Private Sub EventInit()
        ' Removing the handler before adding it keeps a single subscription even if Load runs more
        ' than once.
        RemoveHandler CustomerStore.stateChange, AddressOf HandleCustomerStateChange
        AddHandler CustomerStore.stateChange, AddressOf HandleCustomerStateChange
    End Sub

    Private Sub RhizaExport_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        ' Unsubscribes so the shared store stops calling into a disposed page.
        RemoveHandler CustomerStore.stateChange, AddressOf HandleCustomerStateChange
    End Sub

    Private Sub HandleCustomerStateChange(state As CustomerState)
        RenderLayout(state)
    End Sub

    Private Sub RenderLayout(state As CustomerState)
        DialogHelper.CloseDialogs()

        If state.getSelectedType().Equals(CustomerSelectedType.FIELD) Then
            Dim foundField As RecordingWS.DBField = FieldInfoWS.GetFieldByGUID(Guid.Parse(state.selectedField.Guid))
            ' An empty ExternalId marks the field as not exportable, so the list and the Export
            ' button are hidden.
            If foundField.ExternalId = "" Then
                FieldSelectionLabel.Text = "This field is not suitable to be exported to Rhiza"
                FieldSelectionLabel.ForeColor = Color.Black
                FileListPanel.Visible = False
                TableLayoutPanel2.Visible = False
                wizardForm.NextButton.Visible = False
            Else
                FieldSelectionLabel.Text = "Selected Field: " & state.selectedField.Name
                FieldSelectionLabel.ForeColor = Color.Green
                FileListPanel.Visible = True
                TableLayoutPanel2.Visible = True
                wizardForm.NextButton.Visible = True
                UpdateFileList()
            End If
        Else
            ' No field is selected, so the page shows only the prompt.
            FieldSelectionLabel.Text = "Please select a field from the panel on the left"
            FieldSelectionLabel.ForeColor = Color.Black
            FileListPanel.Visible = False
            TableLayoutPanel2.Visible = False
            wizardForm.NextButton.Visible = False
        End If
    End Sub

    Public Sub render()
        RenderLayout(CustomerStore.GetState())
    End Sub

    Public Sub UpdateNextButton(ByRef nextButton As System.Windows.Forms.Button) Implements IsWizardForm.UpdateNextButton
        ' Relabels the wizard's Next button as Export for this page.
        nextButton.Text = "Export"
    End Sub
    Private Sub ResizeFileListColumns()
        ListOfFiles.View = View.Details
        ListOfFiles.Columns.Clear()
        ListOfFiles.Columns.Add("File Type")
        ListOfFiles.Columns.Add("Layer Name")
        ListOfFiles.Columns.Add("Job Date")
        ListOfFiles.Columns.Add("Filename")
        ' With a width of 400 the columns become 100, 100, 80 and 100 pixels.
        ListOfFiles.Columns(0).Width = ListOfFiles.Width / 4
        ListOfFiles.Columns(1).Width = ListOfFiles.Width / 4
        ListOfFiles.Columns(2).Width = ListOfFiles.Width / 5
        ListOfFiles.Columns(3).Width = ListOfFiles.Width / 4
    End Sub
    Private Sub UpdateFileList()
        ' The window reaches 3650 days on each side of now, about ten years.
        Dim startDate As Date = Now.Subtract(New TimeSpan(3650, 0, 0, 0))
        Dim endDate As Date = Now.Add(New TimeSpan(3650, 0, 0, 0))

        Try
            ' The return value is not used; the list below is built from CustomerData.Jobs.
            BBCoreWSHelper.GetListOfJobsAfterDate(CustomerStore.GetState().selectedField.Guid, startDate, endDate)
        Catch ex As Exception
            ' If the fetch fails, the list is emptied and the Export button is hidden.
            ListOfFiles.Items.Clear()
            wizardForm.NextButton.Visible = False
            MsgBox("The list of jobs could not be loaded: " & ex.Message)
            Return
        End Try

        ResizeFileListColumns()
        ListOfFiles.Items.Clear()
        For Each jobItem As Job In CustomerData.Jobs
            ' Feature jobs are left out of the list, but ProcessNextButton still loops over every
            ' job in CustomerData.Jobs.
            If jobItem.OperationType <> "Feature" Then
                Dim listViewItem As New ListViewItem(jobItem.OperationType)
                listViewItem.SubItems.Add(jobItem.LayerName)
                listViewItem.SubItems.Add(jobItem.EndOfJob)
                listViewItem.SubItems.Add(jobItem.XMLFilename)
                ListOfFiles.Items.Add(listViewItem)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Takes the EndOfJob of the last scan job (type 8) in list order. With no scan job,
    ''' returns Nothing.
    ''' </summary>
    Private Function FindScanDate() As Date?
        Dim scanDate As Date?
        For Each jobItem As Job In CustomerData.Jobs
            If jobItem.OperationTypeId = 8 Then
                ' scan
                scanDate = jobItem.EndOfJob
            End If
        Next
        Return scanDate
    End Function
    ''' <summary>
    ''' Returns Nothing if the name has fewer than four dash-separated parts, or if the last part
    ''' contains no dot.
    ''' </summary>
    Private Function BuildJsonFilename(jobToExport As Job, scanDate As Date?) As String
        ' e.g. 5058-ABCD-0134-3-Dry Spreader-Tines-20120102000000.ISO.XML
        Dim stuffInXMLFilenameSplit As String() = jobToExport.XMLFilename.Split("-")
        ' Splitting the example gives seven parts, and its last part "20120102000000.ISO.XML" then
        ' splits on dots into "20120102000000", "ISO" and "XML".
        If stuffInXMLFilenameSplit.Length < 4 Then
            Return Nothing
        End If

        Dim extensionSplit As String() = stuffInXMLFilenameSplit.Last().Split(".")
        If extensionSplit.Length < 2 Then
            Return Nothing
        End If

        Dim customerNumber As String = stuffInXMLFilenameSplit(0)
        Dim fieldCode As String = stuffInXMLFilenameSplit(1)
        Dim subField As String = stuffInXMLFilenameSplit(2)
        Dim operationId As Object = Nothing
        Dim fileType As String = extensionSplit(0)

        ' Joins the two patterns into 14 digits, for example 4 March 2012 05:06:07 gives
        ' "20120304050607".
        Dim fileDate As String = Format(scanDate, "yyyyMMdd") & Format(scanDate, "HHmmss")

        ' Only fertilising jobs (type 9) get an extra part, the layer name, placed before the date
        ' or file type.
        If jobToExport.OperationTypeId = 9 Then
            ' Fertilising
            operationId = If(jobToExport.LayerName = "Shallow3", "Shallow3", jobToExport.LayerName)
        End If

        Dim exportFilename As String = ""
        If Not scanDate.HasValue Then
            ' With no scan date, the example becomes "5058-ABCD-0134-20120102000000.json", because
            ' fileType is the text before the first dot.
            exportFilename = customerNumber + "-" + fieldCode + "-" + subField + "-" + If(operationId Is Nothing, "", operationId + "-") + fileType + ".json"
        Else
            ' With a scan date, the example becomes "5058-ABCD-0134-20120304050607.json", and a
            ' type 9 job with layer "Shallow 3" adds "Shallow3-" after space removal.
            exportFilename = customerNumber
            exportFilename += "-"
            exportFilename += fieldCode
            exportFilename += "-"
            exportFilename += subField
            exportFilename += "-"
            exportFilename += If(operationId Is Nothing, "", operationId + "-")
            exportFilename += fileDate
            exportFilename += ".json"
        End If

        ' Remove any spaces - not allowed
        exportFilename = exportFilename.Replace(" ", "")

        Return exportFilename
    End Function

    Public Function ProcessNextButton() As Boolean Implements IsWizardForm.ProcessNextButton
        UtilHelper.ShowPleaseWait("Exporting files")

        ' Clearing the folder first means it holds only this run's output.
        FileHelper.EmptyFolder(FileHelper.ExportFolder)

        Dim scanDate As Date? = FindScanDate()
        Dim nbExports As Integer = 0
        Dim exportfiles As New List(Of FTPAxFile)

        For Each jobItem As Job In CustomerData.Jobs
            ' Makes sure the job's XML exists in local storage before it is converted.
            WebSync.CheckLocalFileAndDownload(jobItem.XMLFilename, False)
            Dim exportFilename As String = BuildJsonFilename(jobItem, scanDate)
            ' When there is no scan job, GetValueOrDefault passes Date.MinValue to the converter.
            If PWXMLToGeoJson.ExportPWXMLToGeoJson(FileHelper.LocalStorage & jobItem.XMLFilename, FileHelper.ExportFolder & exportFilename, scanDate.GetValueOrDefault()) = True Then
                exportfiles.Add(New FTPAxFile(exportFilename, FileHelper.ExportFolder & exportFilename))

                nbExports += 1
            Else
                MsgBox("The export of the GeoJSON has failed: " & jobItem.XMLFilename)
            End If
        Next
        ' The upload runs only if at least one file was created; if Connect returns False, no
        ' upload is tried and no message is shown.
        If nbExports > 0 Then
            If FTPAxService.Connect() Then
                Dim failedfiles As List(Of String) = FTPAxService.PutFiles(FTPAxService.GetAxRemoteFolder(), exportfiles)
                ' All failed uploads are reported together in one message.
                If failedfiles.Count > 0 Then
                    Dim errString As String = "The following files failed to upload to Contour:" + vbCrLf + vbCrLf
                    For Each failedFile As String In failedfiles
                        errString += failedFile + vbCrLf
                    Next
                    MsgBox(errString)
                End If
            End If
        End If

        UtilHelper.HidePleaseWait()
        ' The count covers the files that were converted, whether or not their upload succeeded.
        MessageBox.Show(nbExports.ToString & " files have been created", "Export complete", MessageBoxButtons.OK)
        wizardForm.CloseAllFormsAndSelectMappingTab()
        ' Returns True in every case, and the wizard has already been closed by the line above.
        Return True
    End Function

    ''' <summary>
    ''' Cancelling needs no clean-up on this page.
    ''' </summary>
    Public Sub ProcessCancelButton() Implements IsWizardForm.ProcessCancelButton
    End Sub

End Class
