' Handles the main form's job-tool, report, import, customer-search and sync menu clicks by
' passing the current selection into dialogs or helper modules. Most job tools scan grdJobs for
' checked rows, where column 0 is the check box and column 6 the job GUID. They turn that GUID
' into an index with CustomerData.FindJobIndexByGuid, act on the job, then call UpdateJobList so
' the grid shows the change. Customer, farm and field GUIDs come from CustomerStore.GetState(),
' and file imports reuse the shared openFile dialog before handing the chosen path to an import
' form.
Imports BlackBoxCore.CustomerStore
Imports Patchwork.Libraries
Imports Patchwork.Libraries.UTMConvert.Win32
Imports GeoUK

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form is disposed even if disposing the component list
        ' throws.
        Try
            ' Owned components are released only on an explicit Dispose call (disposing True), not
            ' when called from finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer


    Private Sub toolJobCreateOffsetBoundary_Click(sender As Object, e As EventArgs) Handles toolJobCreateOffsetBoundary.Click
        ' Each checked row opens the dialog in turn, so two checked rows mean two separate
        ' offset-boundary dialogs, one after the other.
        For row As Integer = 0 To grdJobs.Rows.Count - 1
            If grdJobs.Rows(row).Cells(0).Value = True Then
                Dim jobGuid As String = grdJobs.Rows(row).Cells(6).Value
                Dim JobIndex As Integer = CustomerData.FindJobIndexByGuid(jobGuid)
                ' The job index must be set before ShowDialog so the dialog opens on that job.
                frmAddOffsetBoundary.SelectedBoundaryJobIndex = JobIndex
                frmAddOffsetBoundary.ShowDialog()

                ' Refreshing after each dialog shows any boundary job just created before the next
                ' checked row is handled.
                UpdateJobList()
            End If
        Next row

    End Sub

    Private Sub toolJobCreateZoneOutlineFromBoundary_Click(sender As Object, e As EventArgs) Handles toolJobCreateZoneOutlineFromBoundary.Click
        For row As Integer = 0 To grdJobs.Rows.Count - 1
            If grdJobs.Rows(row).Cells(0).Value = True Then
                Dim jobGuid As String = grdJobs.Rows(row).Cells(6).Value
                Dim JobIndex As Integer = CustomerData.FindJobIndexByGuid(jobGuid)
                ' The new zone map is created under the currently selected customer, farm and
                ' field, using the job index found from the row's GUID.
                ZoneMapHelper.CreateZoneMapFromBoundaryMap(CustomerStore.GetState().selectedCustomer.Guid, CustomerStore.GetState().selectedFarm.Guid, CustomerStore.GetState().selectedField.Guid, JobIndex)
                UpdateJobList()
            End If
        Next row
    End Sub

    Private Sub toolJobEditZoneMap_Click(sender As Object, e As EventArgs) Handles toolJobEditZoneMap.Click
        ' Editing starts only when no zone-map edit is running; clicking while in another mode
        ' does nothing.
        If ZoneMapHelper.CurrentEditZoneMapMode = EditZoneMapMode.Disabled Then

            ' Each checked row repeats the full setup, so the edit state is overwritten by each
            ' later row.
            For row As Integer = 0 To grdJobs.Rows.Count - 1
                If grdJobs.Rows(row).Cells(0).Value = True Then
                    Dim jobGuid As String = grdJobs.Rows(row).Cells(6).Value
                    Dim JobIndex As Integer = CustomerData.FindJobIndexByGuid(jobGuid)

                    ' The previous edit overlay is removed before the chosen job's file is loaded
                    ' for editing.
                    MapHelper.ClearEditZoneMapOverlay()

                    ' The mode is set to Searching and the polygon and point counters are reset to
                    ' 1 before the overlay loads, so editing starts from the first point of the
                    ' first polygon.
                    ZoneMapHelper.CurrentEditZoneMapMode = EditZoneMapMode.Searching
                    ZoneMapHelper.CurrentPolygon = 1
                    ZoneMapHelper.CurrentPoint = 1
                    Dim xmlFilename As String = CustomerData.Jobs(JobIndex).XMLFilename
                    ' The job index is stored on ZoneMapHelper before the overlay loads and the
                    ' toolbar is updated.
                    ZoneMapHelper.CurrentZoneMapJobIndex = JobIndex
                    MapHelper.AddZoneMapOverlayFromLocalJobFileForEdit(xmlFilename)
                    UpdateJobToolBar()

                    ' Once the edit overlay is in place, the other zone-map overlays are cleared
                    ' from the map.
                    MapHelper.ClearZoneMapOverlays()
                    Dim selectedPoint As Point = MapHelper.MainMap.PointToScreen(New Point(0, 0))
                    selectedPoint = Me.PointToClient(selectedPoint)
                    ' The edit dialog is given the same job index that was stored on
                    ' ZoneMapHelper, and this form is passed to Open.
                    frmEditZoneMap.SelectedZoneMapJobIndex = JobIndex
                    frmEditZoneMap.dialog.Open(Me)

                End If
            Next row
        End If

    End Sub

    Private Sub toolJobCreateSamplePlanFromZoneMap_Click(sender As Object, e As EventArgs) Handles toolJobCreateSamplePlanFromZoneMap.Click
        For row As Integer = 0 To grdJobs.Rows.Count - 1
            If grdJobs.Rows(row).Cells(0).Value = True Then
                Dim jobGuid As String = grdJobs.Rows(row).Cells(6).Value
                Dim JobIndex As Integer = CustomerData.FindJobIndexByGuid(jobGuid)

                ' The plan is built from the zone job's XML file, whose full path is LocalStorage
                ' followed by the job's stored XMLFilename.
                NewPointJob.CreateSamplePlanFromZoneXML(CustomerStore.GetState().selectedCustomer.Guid, CustomerStore.GetState().selectedFarm.Guid, CustomerStore.GetState().selectedField.Guid, FileHelper.LocalStorage & CustomerData.Jobs(JobIndex).XMLFilename)
                UpdateJobList()
            End If
        Next row
    End Sub

    Private Sub EditMenuCopy_Click(sender As Object, e As EventArgs) Handles EditMenuCopy.Click

        ' The bitmap and rectangle match the map control's current size, so DrawToBitmap captures
        ' the whole visible map.
        Dim bmap As New Bitmap(MapHelper.MainMap.Width, MapHelper.MainMap.Height)
        Dim rect As New Rectangle(0, 0, MapHelper.MainMap.Width, MapHelper.MainMap.Height)
        MapHelper.MainMap.DrawToBitmap(bmap, rect)
        Clipboard.SetImage(bmap)
        bmap.Dispose()

        MsgBox("Copies to clipboard", , "Done")

    End Sub


    Private Sub FileMenuImportPWXMLConductivityData_Click(sender As Object, e As EventArgs)


    End Sub


    Private Sub toolJobBuildContourMap_Click(sender As Object, e As EventArgs) Handles toolJobBuildConductivityMap.Click
        For row As Integer = 0 To grdJobs.Rows.Count - 1
            If grdJobs.Rows(row).Cells(0).Value = True Then
                Dim jobGuid As String = grdJobs.Rows(row).Cells(6).Value
                ' The contour dialog takes the job GUID directly, with no lookup to a job index.
                frmBuildContourMap.SelectedJobGUID = jobGuid
                frmBuildContourMap.ShowDialog()

                UpdateJobList()
            End If
        Next row
    End Sub

    Private Sub ctxFarmpHSummaryReport_Click(sender As Object, e As EventArgs) Handles ctxFarmpHSummaryReport.Click
        frmpHSummaryReportSelectPeriod.ShowDialog()
    End Sub

    Private Sub ctxFarmpHMapReport_Click(sender As Object, e As EventArgs) Handles ctxFarmpHMapReport.Click
        ' The report dialog starts from the map's current centre and zoom, so the report opens on
        ' the view the user is looking at; it is disposed once Open returns.
        FarmpHMapReportDialog.Init(MapHelper.MainMap.ViewArea.LocationMiddle, MapHelper.MainMap.Zoom)
        FarmpHMapReportDialog.dialog.Open()
        FarmpHMapReportDialog.Dispose()
    End Sub

    Private Sub ctxFarmpHDetailReport_Click(sender As Object, e As EventArgs) Handles ctxFarmpHDetailReport.Click
        ' Set up the same way as the pH map report, using the current map centre and zoom, and
        ' disposed after Open.
        FarmpHDetailReportDialog.Init(MapHelper.MainMap.ViewArea.LocationMiddle, MapHelper.MainMap.Zoom)
        FarmpHDetailReportDialog.dialog.Open()
        FarmpHDetailReportDialog.Dispose()
    End Sub

    Private Sub ctxFarmPKMgpH_Click(sender As Object, e As EventArgs) Handles ctxFarmPKMgpH.Click

    End Sub

    Private Sub ctxFarmPKMgpHSummaryReport_Click(sender As Object, e As EventArgs) Handles ctxFarmPKMgpHSummaryReport.Click
        frmPKSummaryReportSelectPeriod.ShowDialog()
    End Sub

    Private Sub ctxFieldpHEnterResults_Click(sender As Object, e As EventArgs) Handles ctxFieldpHEnterResults.Click
        ' The job list is refreshed after this dialog however it closes.
        frmEnterpHResults.ShowDialog()

        UpdateJobList()
    End Sub

    Private Sub ctxFieldpHRerunReport_Click(sender As Object, e As EventArgs) Handles ctxFieldpHRerunReport.Click
        frmSelectJobToReRunReport.ShowDialog()
    End Sub

    Private Sub ctxFieldPKMgpHEnterResults_Click(sender As Object, e As EventArgs) Handles ctxFieldPKMgpHEnterResults.Click
        Dim openform As DialogResult
        openform = frmEnterPKResults.ShowDialog()
        ' Unlike the pH results entry, the job list is refreshed only when the P, K and Mg results
        ' dialog is not cancelled.
        If openform <> Windows.Forms.DialogResult.Cancel Then
            UpdateJobList()
        End If
    End Sub

    Private Sub ctxFieldpHDisplaySummaryRecords_Click(sender As Object, e As EventArgs) Handles ctxFieldpHDisplaySummaryRecords.Click
        frmDisplaySamplingSummaryRecords.ShowDialog()
    End Sub

    Private Sub ctxFieldPKMgpHDisplaySummaryRecords_Click(sender As Object, e As EventArgs) Handles ctxFieldPKMgpHDisplaySummaryRecords.Click
        frmDisplaySamplingSummaryRecords.ShowDialog()
    End Sub

    Private Sub FileImportPatchworkBBAFile_Click(sender As Object, e As EventArgs) Handles FileImportPatchworkBBAFile.Click
        frmUploadBBA.ShowDialog()
    End Sub

    Private Sub FileImportPatchworkConductivityData_Click(sender As Object, e As EventArgs) Handles FileImportPatchworkConductivityData.Click

        Dim thisxml As New Patchwork.Libraries.PWXML.Win32.PWXML
        openFile.FileName = "*.xml"
        openFile.DefaultExt = "xml"
        ' The point-value form is shown only if the chosen file loads; its filename is set and its
        ' point-value job is read before the form opens.
        If openFile.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            If frmImportPWXMLPointValues.thisxml.LoadXMLFile(openFile.FileName) Then
                frmImportPWXMLPointValues.XMLFilename = openFile.FileName
                frmImportPWXMLPointValues.thisxml.ReadPointValueJob()
                frmImportPWXMLPointValues.ShowDialog()

            End If
        End If

    End Sub

    Private Sub FileMenuImportConductivityData_Click(sender As Object, e As EventArgs) Handles FileMenuImportConductivityData.Click

        openFile.FileName = "*.*"
        openFile.DefaultExt = "csv"
        ' The chosen CSV path is handed to the import form before it opens, so the form can read
        ' the file.
        If openFile.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            frmImportCSVConductivity.SelectedFilename = openFile.FileName
            frmImportCSVConductivity.ShowDialog()
        Else
            MsgBox("One of the columns could not be found in the CSV file")
        End If

    End Sub

    Private Sub toolCustomerSearch_Click(sender As Object, e As EventArgs) Handles toolCustomerSearch.Click
        Dim searchTermstr As String = InputBox("Search Customer", "Search")
        ' Matching ignores case: the company name is compared lower-cased and the external GUID
        ' upper-cased, so searching "oak" matches a company named "Oakfield".
        For i As Integer = 0 To CustomerData.Customers.Count - 1
            If LCase(CustomerData.Customers(i).CompanyName).Contains(LCase(searchTermstr)) Or UCase(CustomerData.Customers(i).ExternalGUID).Contains(UCase(searchTermstr)) Then
                For u As Integer = 0 To treFarmFieldList.Nodes.Count - 1
                    ' Tree nodes are matched by Name against the customer GUID, among top-level
                    ' nodes only. The first match is selected and the handler exits, so later
                    ' matching customers are never reached.
                    If treFarmFieldList.Nodes(u).Name = CustomerData.Customers(i).Guid Then
                        treFarmFieldList.SelectedNode = treFarmFieldList.Nodes(u)
                        Exit Sub
                    End If
                Next
            End If
        Next
    End Sub

    Private Sub FileMenuImportGPSDataLog_Click(sender As Object, e As EventArgs) Handles FileMenuImportGPSDataLog.Click

        openFile.FileName = "*.*"
        openFile.DefaultExt = "txt"
        If openFile.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            ' The conversion and form run only when the CSV import reports success. The PWXML is
            ' named from the file name alone, without its folder.
            If CSVData.ImportCSVGPSLogData(openFile.FileName) Then
                ImportHelper.CsvPWXML = CSVData.ConvertCSVDataToGPSLogPwxml(IO.Path.GetFileName(openFile.FileName))
                ImportHelper.SelectedFilename = openFile.FileName
                frmImportCSVData.ShowDialog()
            End If
        Else
            MsgBox("One of the columns could not be found in the CSV file")
        End If

    End Sub

    Private Sub LicenceBlurbTitleLabel_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub LicenceBlurbText_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub LicenceBlurbText2_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Label2_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub BuyALicenceLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)

    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub LicencePictureLabel_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Label3_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub ToolsMenuCropSeason_Click(sender As Object, e As EventArgs) Handles ToolsMenuCropSeason.Click
        CropSeasonDialog.dialog.Open()
    End Sub

    Private Sub toolCustomerClearAllSyncStatus_Click(sender As Object, e As EventArgs) Handles toolCustomerClearAllSyncStatus.Click
        ' Clearing sync status needs an explicit Yes, because it affects all sync records at once.
        If MsgBox("Are you sure you want to clear all sync status?", vbYesNo, "Are you sure") = vbYes Then
            ' The please-wait display surrounds the ClearSync call, and the main form is refreshed
            ' afterwards.
            UtilHelper.ShowPleaseWait("Clearing the sync status")
            BBCoreWSHelper.ClearSync()
            UtilHelper.HidePleaseWait()
            UpdateMainForm()
        End If
    End Sub

    Private Sub toolJobCopyLayerToArchiveFolder_Click(sender As Object, e As EventArgs) Handles toolJobCopyLayerToArchiveFolder.Click

        frmSelectDevices.ShowDialog()
        ' If no device is chosen, the handler ends before any job is touched and no completion
        ' message appears.
        If frmSelectDevices.SelectedDeviceGuids.Count = 0 Then Exit Sub

        For row As Integer = 0 To grdJobs.Rows.Count - 1
            If grdJobs.Rows(row).Cells(0).Value = True Then
                Dim selectedJob As String = grdJobs.Rows(row).Cells(6).Value
                ' Each checked job is copied once per selected device, so two jobs and three
                ' devices give six copy calls.
                For d As Integer = 0 To frmSelectDevices.SelectedDeviceGuids.Count - 1
                    Dim JobIndex As Integer = CustomerData.FindJobIndexByGuid(selectedJob)
                    Dim customer As String = CustomerStore.GetState().selectedCustomer.CompanyName
                    ' The local job file is checked against the selected customer's name and GUID
                    ' before each copy.
                    FileHelper.CheckLocalFileForCustomerDetails(FileHelper.LocalStorage & CustomerData.Jobs(JobIndex).XMLFilename, customer, CustomerStore.GetState().selectedCustomer.Guid)
                    BBCoreWSHelper.CopyJobWithDeviceArchiveFolder(selectedJob, frmSelectDevices.SelectedDeviceGuids(d))
                Next d
            End If
        Next row
        ' This message appears after the loops finish, even when no rows were checked.
        MsgBox("Jobs copied to the archive folder.", , "Done")
    End Sub

End Class
