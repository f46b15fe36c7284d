' Manages the main form's job grid and the commands around it. Ticking a job redraws every ticked
' job on the map, with non-zone layers first and zone-type layers (operation types 3, 6 and 8)
' second, then zooms to the combined extent. After each change, UpdateJobToolBar recounts the
' ticked rows and enables toolbar commands based on that count, the operation types found and
' license checks. The handlers read column 0 of grdJobs as the tick flag and column 6 as the job
' guid, which is looked up in CustomerData.Jobs; the current field, farm and customer come from
' CustomerStore.GetState. Other handlers delete jobs, fields, farms and customers, open device
' settings and logs, edit job types and owner-draw the farm/field tree.
Imports System.Web.Services.Protocols
Imports GeoJSON.Net.Geometry

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clicking any cell toggles that row's tick and then rebuilds the job overlay from scratch for
    ''' every ticked row, while jobExtent builds up one bounding box covering all layers that were
    ''' added.
    ''' </summary>
    Private Sub grdJobs_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdJobs.CellClick
        Dim currentRowIndex As Long = e.RowIndex
        Dim jobExtent = New MapExtents
        Dim tempJobExtent = New MapExtents

        ' Header clicks report RowIndex -1, so the handler exits before indexing Rows.
        If currentRowIndex = -1 Then
            Exit Sub
        End If

        ' The tick flips whichever column was clicked, because Not inverts the cell's current
        ' value; the row's selection highlight is then removed so only the tick shows its state.
        grdJobs.Rows(currentRowIndex).Cells(0).Value = Not grdJobs.Rows(currentRowIndex).Cells(0).Value
        grdJobs.Rows(currentRowIndex).Selected = False

        ' This is set before any layer is added in the loops below.
        MapHelper.FilterMapByDistance = toolJobFilterMapData.Checked

        ' The overlay is cleared first so unticked jobs vanish; both loops then add back every job
        ' that is still ticked.
        MapHelper.ClearSingleJobOverlay()

        For I = 0 To grdJobs.Rows.Count - 1
            If grdJobs.Rows(I).Cells(0).Value = True Then
                Dim jobGuid As String = grdJobs.Rows(I).Cells(6).Value
                If jobGuid <> "" Then
                    ' A result of -1 means the guid is not among CustomerData.Jobs, and such rows
                    ' are skipped.
                    Dim jobIndex = CustomerData.FindJobIndexByGuid(jobGuid)
                    'only show non zone layers that are not null data layers
                    If jobIndex <> -1 AndAlso Not (CustomerData.Jobs(jobIndex).OperationTypeId = 3 Or CustomerData.Jobs(jobIndex).OperationTypeId = 8 Or CustomerData.Jobs(jobIndex).OperationTypeId = 6) Then
                        If (jobIndex <> -1) Then
                            ' The job's file must exist in local storage, downloaded here if
                            ' needed, before AddFileToMap reads it; if this returns False the job
                            ' draws nothing and leaves the extent unchanged.
                            If WebSync.CheckLocalFileAndDownload(CustomerData.Jobs(jobIndex).XMLFilename, False) Then
                                ' AddFileToMap returns the layer's bounds, or Nothing, in which
                                ' case the extent is not widened.
                                tempJobExtent = MapHelper.AddFileToMap(FileHelper.LocalStorage & CustomerData.Jobs(jobIndex).XMLFilename)
                                If Not IsNothing(tempJobExtent) Then
                                    ' An all-zero extent means nothing has been merged yet, so the
                                    ' first layer's bounds are copied as they are; later layers
                                    ' only widen the box. Example: X 10..20, then X 15..30, gives
                                    ' X 10..30.
                                    If ((jobExtent.MinX = 0 And jobExtent.MinY = 0 And jobExtent.MaxX = 0 And jobExtent.MaxY = 0)) Then
                                        jobExtent.MinX = tempJobExtent.MinX
                                        jobExtent.MinY = tempJobExtent.MinY
                                        jobExtent.MaxX = tempJobExtent.MaxX
                                        jobExtent.MaxY = tempJobExtent.MaxY
                                    Else
                                        jobExtent.MinX = Math.Min(tempJobExtent.MinX, jobExtent.MinX)
                                        jobExtent.MinY = Math.Min(tempJobExtent.MinY, jobExtent.MinY)
                                        jobExtent.MaxX = Math.Max(tempJobExtent.MaxX, jobExtent.MaxX)
                                        jobExtent.MaxY = Math.Max(tempJobExtent.MaxY, jobExtent.MaxY)
                                    End If
                                End If

                            End If
                        End If
                    End If
                End If
            End If
        Next

        'draw zone layers last
        For I = 0 To grdJobs.Rows.Count - 1
            ' This second pass repeats the same tick, guid and extent logic but accepts only
            ' zone-type jobs, so they are added after every other layer.
            If grdJobs.Rows(I).Cells(0).Value = True Then
                Dim jobGuid As String = grdJobs.Rows(I).Cells(6).Value
                If jobGuid <> "" Then
                    Dim jobIndex = CustomerData.FindJobIndexByGuid(jobGuid)
                    'now draw zone layers only
                    If jobIndex <> -1 AndAlso ((CustomerData.Jobs(jobIndex).OperationTypeId = 3 Or CustomerData.Jobs(jobIndex).OperationTypeId = 8 Or CustomerData.Jobs(jobIndex).OperationTypeId = 6) And (ZoneMapHelper.CurrentZoneMapJobIndex <> jobIndex)) Then
                        If (jobIndex <> -1) Then
                            If WebSync.CheckLocalFileAndDownload(CustomerData.Jobs(jobIndex).XMLFilename, False) Then
                                tempJobExtent = MapHelper.AddFileToMap(FileHelper.LocalStorage & CustomerData.Jobs(jobIndex).XMLFilename)
                                If Not IsNothing(tempJobExtent) Then
                                    If ((jobExtent.MinX = 0 And jobExtent.MinY = 0 And jobExtent.MaxX = 0 And jobExtent.MaxY = 0)) Then
                                        jobExtent.MinX = tempJobExtent.MinX
                                        jobExtent.MinY = tempJobExtent.MinY
                                        jobExtent.MaxX = tempJobExtent.MaxX
                                        jobExtent.MaxY = tempJobExtent.MaxY
                                    Else
                                        jobExtent.MinX = Math.Min(tempJobExtent.MinX, jobExtent.MinX)
                                        jobExtent.MinY = Math.Min(tempJobExtent.MinY, jobExtent.MinY)
                                        jobExtent.MaxX = Math.Max(tempJobExtent.MaxX, jobExtent.MaxX)
                                        jobExtent.MaxY = Math.Max(tempJobExtent.MaxY, jobExtent.MaxY)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next

        ' Without a boundary the map zooms to the merged extent; if no layer was added, jobExtent
        ' is still all zeros and is passed on unchanged.
        If BoundaryAvailable = False Then
            MapHelper.ZoomToMinMaxForMainMap(jobExtent)
        Else
            'force a zoom to prevent map clipping and using the cached tiles when deselecting jobs
            MapHelper.MainMap.Zoom = MapHelper.MainMap.Zoom + 1
            ' Stepping up one level and back down leaves the zoom level where it started.
            MapHelper.MainMap.Zoom = MapHelper.MainMap.Zoom - 1
        End If

        ' The toolbar is refreshed last because it re-reads the same tick column that this handler
        ' just toggled.
        UpdateJobToolBar()
    End Sub

    ''' <summary>
    ''' Makes one pass over the grid to count ticked rows and note which operation types appear,
    ''' then sets each job tool's Enabled state from those flags and the license checks, and finally
    ''' shows or hides the legend.
    ''' </summary>
    Private Sub UpdateJobToolBar()

        Dim I As Int16
        Dim jobsSelectedCount As Int16 = 0
        ' Starts True and turns False as soon as a ticked job's type is outside 7, 3 and 6; with
        ' nothing ticked it stays True, but the sync tool is then disabled by the count anyway.
        Dim swathFilesOnly As Boolean = True
        Dim zonemapAvailable As Boolean = False
        Dim boundaryLayerAvailable = False
        Dim zoneMapJobAvailable = False
        Dim conductivityMapAvailable = False
        ' After the loop this holds the last ticked job that has a guid, which is the only one
        ' when exactly one row is ticked; the legend check at the end relies on that.
        Dim thisJob As Job = New Job

        For I = 0 To grdJobs.Rows.Count - 1

            If grdJobs.Rows(I).Cells(0).Value = True Then
                jobsSelectedCount += 1
                Dim jobGuid As String = grdJobs.Rows(I).Cells(6).Value
                If jobGuid <> "" Then
                    thisJob = CustomerData.FindJobByGuid(jobGuid)
                    If Not (thisJob.OperationTypeId = 7 Or thisJob.OperationTypeId = 3 Or thisJob.OperationTypeId = 6) Then
                        swathFilesOnly = False
                    End If
                    If thisJob.OperationTypeId = 0 Then
                        boundaryLayerAvailable = True
                    End If
                    If thisJob.OperationTypeId = 3 Then
                        zonemapAvailable = True
                    End If
                    If thisJob.OperationTypeId = 6 Then
                        zoneMapJobAvailable = True
                    End If
                    If thisJob.OperationTypeId = 8 Then
                        conductivityMapAvailable = True
                    End If
                End If
            End If

        Next

        ' Without the field-management license, the listed tools are disabled and the method
        ' returns before the legend logic; tools not listed here, such as zoom or zone-map
        ' editing, keep their previous state.
        If License.CheckFieldManagement = False Then
            toolJobMoveAllJobs.Enabled = False
            toolJobEditDetails.Enabled = False
            toolJobExportToShape.Enabled = False
            toolJobExportToShapeJD.Enabled = False
            toolJobExportToKML.Enabled = False
            toolJobSyncLayer.Enabled = False
            toolJobDeleteLayer.Enabled = False
            toolJobEditSamplePlan.Enabled = False
            toolJobEditBoundaryPoints.Enabled = False
            toolJobCreateOffsetBoundary.Enabled = False
            toolJobPrintReport.Enabled = False
            toolJobCopyLayerToArchiveFolder.Enabled = False
            Exit Sub
        End If

        ' Sync is reset to disabled and enabled again only when at least one job is ticked and
        ' every ticked job is of type 7, 3 or 6.
        toolJobSyncLayer.Enabled = False
        If jobsSelectedCount > 0 Then
            toolJobDeleteLayer.Enabled = True
            toolJobPrintReport.Enabled = True
            toolJobCopyLayerToArchiveFolder.Enabled = True
            If swathFilesOnly = True Then
                toolJobSyncLayer.Enabled = True
            End If
        Else
            toolJobDeleteLayer.Enabled = False
            toolJobPrintReport.Enabled = False
            toolJobCopyLayerToArchiveFolder.Enabled = False
        End If

        toolJobMoveAllJobs.Enabled = False
        ' Move-all acts on every grid row, so it is enabled only when the grid has rows and none
        ' of them is ticked.
        If grdJobs.Rows.Count <> 0 And jobsSelectedCount = 0 Then
            toolJobMoveAllJobs.Enabled = True
        Else
            toolJobMoveAllJobs.Enabled = False
        End If

        ' Editing details works on a single job, so exactly one tick is required.
        If jobsSelectedCount = 1 Then
            toolJobEditDetails.Enabled = True
        Else
            toolJobEditDetails.Enabled = False
        End If

        If jobsSelectedCount > 0 Then
            toolJobZoomLayer.Enabled = True
            toolJobExportToShape.Enabled = True
            toolJobExportToShapeJD.Enabled = True
            toolJobExportToKML.Enabled = True
        Else
            toolJobZoomLayer.Enabled = False
            toolJobExportToShape.Enabled = False
            toolJobExportToShapeJD.Enabled = False
            toolJobExportToKML.Enabled = False
        End If

        ' Sample-plan editing needs the ticked job to be type 3, only one job ticked, and no
        ' point-job mode in progress.
        If zonemapAvailable = True And jobsSelectedCount = 1 And NewPointJob.CurrentPointMode = NewPointMode.None Then
            toolJobEditSamplePlan.Enabled = True
        Else
            toolJobEditSamplePlan.Enabled = False
        End If

        ' Boundary editing and offset creation need a single ticked type-0 job and no boundary
        ' mode in progress; creating a zone outline also needs at least one of the three mapping
        ' licenses.
        If boundaryLayerAvailable = True And jobsSelectedCount = 1 And NewBoundary.CurrentBoundaryMode = NewBoundaryMode.None Then
            toolJobEditBoundaryPoints.Enabled = True
            toolJobCreateOffsetBoundary.Enabled = True
            If License.CheckConductivityMapping() Or License.CheckpHMapping() Or License.CheckPKMgpHMapping() Then
                toolJobCreateZoneOutlineFromBoundary.Enabled = True
            Else
                toolJobCreateZoneOutlineFromBoundary.Enabled = False
            End If
        Else
            toolJobEditBoundaryPoints.Enabled = False
            toolJobCreateOffsetBoundary.Enabled = False
            toolJobCreateZoneOutlineFromBoundary.Enabled = False
        End If

        ' Zone-map tools need a single ticked type-6 job plus one of the three mapping licenses.
        If (zoneMapJobAvailable = True) And jobsSelectedCount = 1 And (License.CheckConductivityMapping() Or License.CheckpHMapping() Or License.CheckPKMgpHMapping()) Then
            toolJobEditZoneMap.Enabled = True
            toolJobCreateSamplePlanFromZoneMap.Enabled = True
        Else
            toolJobEditZoneMap.Enabled = False
            toolJobCreateSamplePlanFromZoneMap.Enabled = False
        End If

        ' Building a conductivity map needs a single ticked type-8 job and the conductivity
        ' license.
        If (conductivityMapAvailable = True) And jobsSelectedCount = 1 And (License.CheckConductivityMapping()) Then
            toolJobBuildConductivityMap.Enabled = True
        Else
            toolJobBuildConductivityMap.Enabled = False
        End If

        ' The legend appears only when exactly one job is ticked and its type is 7 or 9; in every
        ' other case it is closed.
        If thisJob IsNot Nothing And jobsSelectedCount = 1 And (thisJob.OperationTypeId = 7 Or thisJob.OperationTypeId = 9) Then
            ShowLegend(thisJob)
        Else
            HideLegend()
        End If

    End Sub

    Private Sub ShowLegend(thisJob As Job)
        ' The legend is read from the job's local file, and its colours and labels are handed to
        ' frmLegend before the dialog opens over this form.
        Dim thisLegend As SnapshotLegend = New SnapshotLegend(FileHelper.BuildLocalFilename(thisJob.XMLFilename))
        frmLegend.legendColours = thisLegend.colors
        frmLegend.legendTextValues = thisLegend.text
        frmLegend.dialog.Open(Me)
    End Sub
    Private Sub HideLegend()
        frmLegend.dialog.Close(True)
    End Sub

    ''' <summary>
    ''' Rebuilds the date filter with four fixed ranges, which keep indexes 0 to 3 with "All Dates"
    ''' selected, followed by one entry per date the service returns for the current field,
    ''' formatted day-month-year.
    ''' </summary>
    Public Sub UpdateDateListForField()
        toolJobDateList.Items.Clear()
        toolJobDateList.Items.Add("All Dates")
        toolJobDateList.Items.Add("Last 3 Months")
        toolJobDateList.Items.Add("Last 12 Months")
        toolJobDateList.Items.Add("Last 24 Months")
        toolJobDateList.SelectedIndex = 0

        Dim dates As List(Of DateTime) = BBCoreWSHelper.GetListOfDatesForField(CustomerStore.GetState.selectedField.Guid)

        For i = 0 To dates.Count - 1
            toolJobDateList.Items.Add(dates(i).ToString("dd-MM-yyyy"))
        Next

    End Sub

    ''' <summary>
    ''' Gathers the deletable ticked jobs and appends one line per blocked job to a summary; a
    ''' single confirmation covers all deletable jobs, and the summary is shown afterwards even if
    ''' the user chose No.
    ''' </summary>
    Private Sub toolJobDeleteLayer_Click(sender As Object, e As EventArgs) Handles toolJobDeleteLayer.Click
        Dim jobsToDelete As List(Of String) = New List(Of String)
        Dim errorSummary As String = ""
        For I = 0 To grdJobs.Rows.Count - 1
            If grdJobs.Rows(I).Cells(0).Value = True Then
                Dim jobGuid As String = grdJobs.Rows(I).Cells(6).Value
                Dim messageToReturn = ""
                ' messageToReturn is passed ByRef and is filled only when the job is refused.
                If canDeleteJobCheck(jobGuid, messageToReturn) Then
                    jobsToDelete.Add(jobGuid)
                Else
                    If (errorSummary = "") Then
                        ' The header is added once, just before the first refused job's line.
                        errorSummary = "The following job(s) could not be deleted because they have been used for sampling." & vbNewLine & vbNewLine
                    End If
                    errorSummary += messageToReturn
                End If
            End If
        Next
        If jobsToDelete.Count > 0 Then
            If MsgBox("Are you sure you want to permenatly delete these jobs?", MsgBoxStyle.YesNo, "Delete Job?") = MsgBoxResult.Yes Then
                ' After deleting, the field's job list is fetched again, the grid is rebuilt and
                ' all overlays are cleared so removed layers no longer show.
                BBCoreWSHelper.DeleteJobs(jobsToDelete)
                BBCoreWSHelper.GetListOfJobs(CustomerStore.GetState.selectedField.Guid)
                UpdateJobList()
                MapHelper.ClearAllOverlays()
            End If
        End If
        If (errorSummary <> "") Then
            MsgBox(errorSummary, vbOKOnly, "Not all jobs deleted")
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the guid is not found (index -1) or when the job reports it can be
    ''' deleted; otherwise it sets a line of the form "end date - operation type - layer name" and
    ''' returns False.
    ''' </summary>
    Private Function canDeleteJobCheck(jobGUID As String, ByRef messageToReturn As String) As Boolean
        Dim canbedeleted = True
        Dim id As Integer = CInt(CustomerData.FindJobIndexByGuid(jobGUID))
        If (Not id = -1) Then
            If (CustomerData.Jobs(id).CanIBeDeleted) Then
                canbedeleted = True
            Else
                'build message - less code but piecemeal
                messageToReturn = (CustomerData.Jobs(id).EndOfJob.ToShortDateString() & " - " & CustomerData.Jobs(id).OperationType) & " - " & CustomerData.Jobs(id).LayerName & vbNewLine
                canbedeleted = False
            End If
        End If
        Return canbedeleted
    End Function

    ''' <summary>
    ''' Every ticked job is paired with every chosen device: the local file's customer details are
    ''' checked, then the job is queued for that device. For example, 2 jobs and 3 devices give 6
    ''' SyncJobWithDevice calls.
    ''' </summary>
    Private Sub tooJobSyncLayer_Click(sender As Object, e As EventArgs) Handles toolJobSyncLayer.Click

        'get a list of selected devices then sync all the selected jobs with those devices
        frmSelectDevices.ShowDialog()
        ' Closing the dialog with no devices chosen ends the handler with no calls and no message.
        If frmSelectDevices.SelectedDeviceGuids.Count = 0 Then
            Exit Sub
        End If

        For I = 0 To grdJobs.Rows.Count - 1
            If grdJobs.Rows(I).Cells(0).Value = True Then
                Dim jobGuid As String = grdJobs.Rows(I).Cells(6).Value
                For D = 0 To frmSelectDevices.SelectedDeviceGuids.Count - 1
                    ' The job index depends only on the outer row, so each device iteration
                    ' resolves the same index.
                    Dim jobIndex As Integer = CInt(CustomerData.FindJobIndexByGuid(jobGuid))
                    Dim customerName As String = CustomerStore.GetState.selectedCustomer.CompanyName
                    FileHelper.CheckLocalFileForCustomerDetails(FileHelper.LocalStorage & CustomerData.Jobs(jobIndex).XMLFilename, customerName, CustomerStore.GetState().selectedCustomer.Guid)
                    BBCoreWSHelper.SyncJobWithDevice(jobGuid, frmSelectDevices.SelectedDeviceGuids(D))
                Next

            End If
        Next

        ' This message appears whenever at least one device was chosen, even if no job was ticked.
        MsgBox("Jobs added to list of files to download during next Sync.", MsgBoxStyle.OkOnly, "Done")

    End Sub

    ''' <summary>
    ''' Only the first ticked row is used; any other ticked jobs are ignored when zooming.
    ''' </summary>
    Private Sub toolJobZoomLayer_Click(sender As Object, e As EventArgs) Handles toolJobZoomLayer.Click
        Dim JobGUID As String = ""

        For i = 0 To grdJobs.Rows.Count - 1
            If grdJobs.Rows(i).Cells(0).Value = True Then
                JobGUID = grdJobs.Rows(i).Cells(6).Value
                Exit For
            End If
        Next

        If JobGUID <> "" Then
            Dim JobIndex As Long = CustomerData.FindJobIndexByGuid(JobGUID)
            MapHelper.ZoomToMinMaxLayer(FileHelper.LocalStorage & CustomerData.Jobs(JobIndex).XMLFilename)
        End If

    End Sub

    ''' <summary>
    ''' Removes the local job files for the selected field after confirmation; as the prompt says,
    ''' the data is downloaded again when the field is next selected.
    ''' </summary>
    Private Sub ctxFieldDeleteLocalStorage_Click(sender As Object, e As EventArgs) Handles ctxFieldDeleteLocalStorage.Click
        If MsgBox("Are you sure? The program will redownload the data when you reselect the field", MsgBoxStyle.YesNo, "Are you sure") = MsgBoxResult.Yes Then
            FileHelper.DeleteLocalStorageJobsFaster(CustomerStore.GetState().selectedField.Guid)
        End If
    End Sub

    Private Sub toolCustomerRefresh_Click(sender As Object, e As EventArgs) Handles toolCustomerRefresh.Click
        UpdateMainForm()
    End Sub

    ''' <summary>
    ''' Only devices whose model is 4 open the settings dialog; for any other model the button does
    ''' nothing.
    ''' </summary>
    Private Sub btnDeviceSettings_Click(sender As Object, e As EventArgs) Handles btnDeviceSettings.Click
        If lstDevices.SelectedIndex <> -1 Then
            ' The device is looked up by the Name of the selected list item, and a result of -1
            ' ends the handler.
            Dim DeviceIndex As Integer = CInt(CustomerData.FindDeviceIndexByName(CType(lstDevices.SelectedItem, Device).Name))
            If DeviceIndex = -1 Then
                Exit Sub
            End If
            If CustomerData.Devices(DeviceIndex).DeviceBlackBoxModel = 4 Then
                frmSettingsScoutDevice.DeviceName = CustomerData.Devices(DeviceIndex).DeviceDisplayName
                frmSettingsScoutDevice.DeviceGuid = CustomerData.Devices(DeviceIndex).Guid
                frmSettingsScoutDevice.ShowDialog()
            End If
        End If
    End Sub

    Private Sub btnProcessScoutData_Click(sender As Object, e As EventArgs) Handles btnProcessScoutData.Click
        ' The please-wait display stays up while every device's data is processed and is hidden
        ' afterwards.
        UtilHelper.ShowPleaseWait("Processing Scout Data")
        ProcessScoutDataForAllDevices()
        UtilHelper.HidePleaseWait()
    End Sub

    Private Sub btnDeviceRequestLog_Click(sender As Object, e As EventArgs) Handles btnDeviceRequestLog.Click

        If lstDevices.SelectedIndex <> -1 Then
            Dim DeviceIndex As Integer = CInt(CustomerData.FindDeviceIndexByName(CType(lstDevices.SelectedItem, Device).Name))
            If DeviceIndex = -1 Then
                Exit Sub
            End If

            ' Model-3 devices receive a log-request command; every other model opens the log
            ' viewer for the selected device.
            If CustomerData.Devices(DeviceIndex).DeviceBlackBoxModel = 3 Then
                RequestLogCommand(CustomerData.Devices(DeviceIndex).Guid)
            Else
                frmViewLogs.SelectedDeviceGuid = CType(lstDevices.SelectedItem, Device).Guid
                frmViewLogs.SelectedDeviceName = CType(lstDevices.SelectedItem, Device).DeviceDisplayName
                frmViewLogs.ShowDialog()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Works only for model-3 devices. The returned log uses '|' as its line separator, and each
    ''' '|' is replaced by a newline, so "a|b" is shown as two lines. An empty log opens no window.
    ''' </summary>
    Private Sub btnReadDeviceLastLogFile_Click(sender As Object, e As EventArgs) Handles btnReadDeviceLastLogFile.Click

        If lstDevices.SelectedIndex <> -1 Then
            Dim DeviceIndex As Integer = CInt(CustomerData.FindDeviceIndexByName(CType(lstDevices.SelectedItem, Device).Name))
            If DeviceIndex = -1 Then
                Exit Sub
            End If

            If CustomerData.Devices(DeviceIndex).DeviceBlackBoxModel = 3 Then
                Dim logFileContents As String = RequestLastLog(CustomerData.Devices(DeviceIndex).Guid)
                Dim tempLogContents As String = ""
                If Not logFileContents = "" Then
                    For i = 0 To logFileContents.Length - 1
                        If logFileContents(i) = "|" Then
                            tempLogContents += Environment.NewLine
                        Else
                            tempLogContents += logFileContents(i)
                        End If
                    Next
                    frmShowLog.DeviceName = CustomerData.Devices(DeviceIndex).Name
                    frmShowLog.DeviceLog = tempLogContents
                    frmShowLog.ShowDialog()
                End If
            End If
        End If

    End Sub

    Private Sub btnAddJobType_Click(sender As Object, e As EventArgs) Handles btnAddJobType.Click

        frmAddJobType.ShowDialog()
        ' The list is reloaded after the dialog closes, whether or not a type was added.
        UpdateJobTypeList()

    End Sub

    Private Sub btnEditJobType_Click(sender As Object, e As EventArgs) Handles btnEditJobType.Click

        If lstJobTypes.SelectedIndex <> -1 Then
            ' The job type is found by its displayed name, and its id and name are passed to the
            ' edit form before it opens.
            Dim JobTypeIndex As Integer = CustomerData.FindJobTypesIndexByName(lstJobTypes.SelectedItem)
            If Not JobTypeIndex = -1 Then
                frmEditJobType.JobTypeId = CustomerData.JobTypes(JobTypeIndex).id
                frmEditJobType.JobTypeName = CustomerData.JobTypes(JobTypeIndex).Name
                frmEditJobType.ShowDialog()
                UpdateJobTypeList()
            End If
        End If

    End Sub

    Private Sub btnDeleteJobType_Click(sender As Object, e As EventArgs) Handles btnDeleteJobType.Click

        If lstJobTypes.SelectedIndex <> -1 Then
            If MsgBox("Are you sure you want to delete this operator?", vbYesNo) = vbYes Then
                ' After confirmation, the job type found by name is deleted by its id and the list
                ' is refreshed; a name that cannot be found does nothing.
                Dim JobTypeIndex As Integer = CustomerData.FindJobTypesIndexByName(lstJobTypes.SelectedItem)
                If Not JobTypeIndex = -1 Then
                    DeleteJobType(CustomerData.JobTypes(JobTypeIndex).id)
                    UpdateJobTypeList()
                End If
            End If
        End If

    End Sub

    Private Sub btnProcessLocalData_Click(sender As Object, e As EventArgs) Handles btnProcessLocalData.Click

        ' Processes scout data from a fixed local folder path instead of from device sources.
        ProcessScoutData("C:\Users\testuser\Desktop\scout test files\devices\")
        MsgBox("Done")

    End Sub

    Private Sub treFarmFieldList_Leave(sender As Object, e As EventArgs) Handles treFarmFieldList.Leave

    End Sub

    ''' <summary>
    ''' Owner-draws each node. A selected node in a focused tree gets a green fill with black text,
    ''' a selected node in an unfocused tree gets the highlight colour with white text, and every
    ''' other node gets white with black text. Brushes created here are disposed, while the shared
    ''' Brushes.White is not.
    ''' </summary>
    Private Sub treFarmFieldList_DrawNode(sender As Object, e As DrawTreeNodeEventArgs) Handles treFarmFieldList.DrawNode

        Dim foreBrushColor As Color = Color.Green
        Dim backBrushColor As Color = SystemColors.Highlight
        ' Masking the state flags with Selected gives a non-zero value exactly when the node is
        ' selected, which converts to True.
        Dim nodeSelected As Boolean = (e.State And TreeNodeStates.Selected)

        ' Focus is taken from the tree view itself.
        Dim treeFocus As Boolean = treFarmFieldList.Focused
        Dim textColor As Color = Color.Black

        If (nodeSelected And treeFocus) Then
            Dim foreBrush As SolidBrush = New SolidBrush(foreBrushColor)
            e.Graphics.FillRectangle(foreBrush, e.Bounds)
            foreBrush.Dispose()
        ElseIf (nodeSelected And treeFocus = False) Then
            Dim backBrush As SolidBrush = New SolidBrush(backBrushColor)
            e.Graphics.FillRectangle(backBrush, e.Bounds)
            backBrush.Dispose()
            textColor = Color.White
        Else
            e.Graphics.FillRectangle(Brushes.White, e.Bounds)
        End If

        TextRenderer.DrawText(e.Graphics, e.Node.Text, e.Node.TreeView.Font, e.Node.Bounds, textColor)

    End Sub

    Private Sub toolJobMoveAllJobs_Click(sender As Object, e As EventArgs) Handles toolJobMoveAllJobs.Click
        ' Passes the guid of every grid row, ticked or not, matching the rule that this tool is
        ' enabled only when no row is ticked.
        frmMoveListOfJobs.ListOfJobGuids = (From row As DataGridViewRow In grdJobs.Rows Select CStr(row.Cells(6).Value)).ToList()
        frmMoveListOfJobs.ShowDialog()
        ' After the dialog, the overlay is cleared, the field's jobs are fetched again and the
        ' grid is rebuilt, since jobs may have moved out of this field.
        MapHelper.ClearSingleJobOverlay()
        BBCoreWSHelper.GetListOfJobs(CustomerStore.GetState.selectedField.Guid)
        UpdateJobGrid()
    End Sub

    ''' <summary>
    ''' When the field has jobs, two confirmations are required and answering No to the first
    ''' aborts. Then local files are removed, the server deletes the field, it is removed from the
    ''' farm, the farm's field count drops by one and the tree is redrawn.
    ''' </summary>
    Private Sub ctxFieldDelete_Click(sender As Object, e As EventArgs) Handles ctxFieldDelete.Click
        Dim numJobs = BBCoreWSHelper.GetNumJobsForThisField(CustomerStore.GetState.selectedField.Guid)
        If Not numJobs = 0 Then
            If MsgBox("You have " & numJobs.ToString & " jobs in this field. This will permentantly delete your jobs. Are you sure?", MsgBoxStyle.YesNo, "WARNING") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        If MsgBox("Are you sure you want to permenatly delete this field?", MsgBoxStyle.YesNo, "Delete Field?") = MsgBoxResult.Yes Then

            ' Local files are removed using the field guid before the server delete is requested.
            FileHelper.DeleteLocalStorageJobsFaster(CustomerStore.GetState.selectedField.Guid)
            BBCoreWSHelper.DeleteField(CustomerStore.GetState.selectedField.Guid)

            Dim selFarm = CustomerStore.GetState.selectedFarm

            CustomerData.deleteFieldForFarm(CustomerStore.GetState.selectedField, selFarm)
            selFarm.fieldCount -= 1
            Dim selCustomer = CustomerStore.GetState.selectedCustomer
            CustomerTree.UpdateTreeForCustomer(selCustomer)
        End If
    End Sub

    Private Sub ctxFarmDeleteFarm_Click(sender As Object, e As EventArgs) Handles ctxFarmDeleteFarm.Click
        ' Counts the farm's jobs for the warning, removes local files for every field in the farm,
        ' then asks the server to delete the farm; the local data and the tree are updated only if
        ' DeleteFarm returns True.
        Dim numJobs = BBCoreWSHelper.GetNumJobsForThisFarm(CustomerStore.GetState.selectedCustomer.Guid,
                                                           CustomerStore.GetState.selectedFarm.Guid)
        If Not numJobs = 0 Then
            If MsgBox("You have " & numJobs.ToString & " jobs in this farm. This will permentantly delete your jobs. Are you sure?", MsgBoxStyle.YesNo, "WARNING") = MsgBoxResult.No Then
                Exit Sub
            End If

        End If

        If MsgBox("Are you sure you want to permenatly delete this farm?", MsgBoxStyle.YesNo, "Delete Farm?") = MsgBoxResult.Yes Then

            Dim customerIndex = CustomerData.GetCustomerIndexFromGuid(CustomerStore.GetState.selectedCustomer.Guid)
            Dim thisCustomer = CustomerStore.GetState.selectedCustomer
            Dim farmIndex As Long = CustomerData.GetFarmIndexFromGuid(CustomerStore.GetState.selectedCustomer.Guid,
                                                              CustomerStore.GetState.selectedFarm.Guid)

            ' If the farm index is not found, local file cleanup is skipped but the server delete
            ' is still attempted.
            If Not farmIndex = -1 Then
                For i = 0 To CustomerData.Customers(customerIndex).Farms(farmIndex).Fields.Count - 1
                    FileHelper.DeleteLocalStorageJobsFaster(CustomerData.Customers(customerIndex).Farms(farmIndex).Fields(i).Guid)
                Next
            End If

            If BBCoreWSHelper.DeleteFarm(CustomerStore.GetState.selectedFarm.Guid) Then
                CustomerData.deleteFarmForCustomer(CustomerStore.GetState.selectedFarm, thisCustomer)

                CustomerTree.UpdateTreeForCustomer(thisCustomer)
            End If
        End If
    End Sub

    ''' <summary>
    ''' With jobs present, a warning comes before the confirmation; deleting goes straight to the
    ''' server and resets the whole farm/field tree, and no local job files are removed here.
    ''' </summary>
    Private Sub ctxCustomerDelete_Click(sender As Object, e As EventArgs) Handles ctxCustomerDelete.Click
        Dim numJobs = BBCoreWSHelper.GetNumJobsForThisCustomer(CustomerStore.GetState.selectedCustomer.Guid)
        If Not numJobs = 0 Then
            If MsgBox("You have " & numJobs.ToString & " jobs in this customer. This will permentantly delete your jobs. Are you sure?", MsgBoxStyle.YesNo, "WARNING") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        If MsgBox("Are you sure you want to permenatly delete this customer?", MsgBoxStyle.YesNo, "Delete Customer?") = MsgBoxResult.Yes Then
            BBCoreWSHelper.DeleteCustomer(CustomerStore.GetState.selectedCustomer.Guid)
            CustomerTree.ResetFarmFieldTree()
        End If
    End Sub

    ''' <summary>
    ''' Opens the first ticked job in the editor, passing its guid, index and file name; afterwards
    ''' overlays are cleared and the job list reloaded so the changes show.
    ''' </summary>
    Private Sub toolJobEditDetails_Click(sender As Object, e As EventArgs) Handles toolJobEditDetails.Click
        Dim JobGUID As String = ""

        For i = 0 To grdJobs.Rows.Count - 1
            If grdJobs.Rows(i).Cells(0).Value = True Then
                JobGUID = grdJobs.Rows(i).Cells(6).Value
                Exit For
            End If
        Next

        If JobGUID <> "" Then
            frmEditJob.SelectedJobGuid = JobGUID
            frmEditJob.SelectedJobIndex = CustomerData.FindJobIndexByGuid(JobGUID)
            frmEditJob.SelectedJobFileName = CustomerData.Jobs(frmEditJob.SelectedJobIndex).XMLFilename
            frmEditJob.ShowDialog()
            MapHelper.ClearAllOverlays()
            UpdateJobList()
        End If
    End Sub

    ''' <summary>
    ''' Unticks every row, nudges the zoom up and back down to redraw the map without the cleared
    ''' overlay, then refreshes the toolbar; no layers are added again.
    ''' </summary>
    Private Sub toolJobSelectNone_Click(sender As Object, e As EventArgs) Handles toolJobSelectNone.Click
        'Deselect all jobs
        MapHelper.ClearSingleJobOverlay()
        For I = 0 To grdJobs.Rows.Count - 1
            grdJobs.Rows(I).Cells(0).Value = False
        Next
        MapHelper.MainMap.Zoom = MapHelper.MainMap.Zoom + 1
        MapHelper.MainMap.Zoom = MapHelper.MainMap.Zoom - 1
        UpdateJobToolBar()
    End Sub

End Class
