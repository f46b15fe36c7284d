' Wires the job toolbar, menus, key handling and field-tree context menu of the main form to the
' job grid, the map and the customer data. Most job actions read the checked rows of grdJobs,
' where cell 0 holds the check state and cell 6 holds the job GUID. Each GUID is resolved to an
' index in CustomerData.Jobs, and the job's OperationTypeId selects the map, report or export
' path. Map loading goes through WebSync.CheckLocalFileAndDownload before MapHelper.AddFileToMap,
' so a job's XML file must be stored locally before it is drawn. Sync and edit actions change the
' customer, farm or field chosen in CustomerStore's state, then rebuild the customer tree.
Imports System.IO
Imports BlackBoxCore.ReportData
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Member Variables"

#End Region

#Region "Job Toolbar Button Events"

    ''' <summary>
    ''' Checks every job row, then loads each row's job file onto a cleared map and refreshes the
    ''' toolbar for the new selection.
    ''' </summary>
    Private Sub toolJobSelectAll_Click(sender As System.Object, e As System.EventArgs) Handles toolJobSelectAll.Click
        ' Clears the previous single-job overlay first so the jobs added below do not stack on top
        ' of it.
        MapHelper.ClearSingleJobOverlay()
        For i As Integer = 0 To grdJobs.Rows.Count - 1
            grdJobs.Rows(i).Cells(0).Value = True
        Next

        ' First pass: adds every checked job except types 3 and 8. Those two types are added in
        ' the second pass, so their layers reach the map after all the other jobs.
        For i As Integer = 0 To grdJobs.Rows.Count - 1
            If grdJobs.Rows(i).Cells(0).Value = True Then
                Dim SelectedJobGuid As String = grdJobs.Rows(i).Cells(6).Value
                If SelectedJobGuid <> "" Then
                    ' FindJobIndexByGuid returns -1 when no job in CustomerData.Jobs has this
                    ' GUID; the AndAlso test below stops the Jobs lookup in that case.
                    Dim SelectedJobIndex As Long = CustomerData.FindJobIndexByGuid(SelectedJobGuid)

                    If SelectedJobIndex <> -1 AndAlso (CustomerData.Jobs(SelectedJobIndex).OperationTypeId <> 3 And CustomerData.Jobs(SelectedJobIndex).OperationTypeId <> 8) Then
                        If SelectedJobIndex <> -1 Then
                            ' A job is drawn only when CheckLocalFileAndDownload returns True,
                            ' which in this code means the XML file is available under
                            ' FileHelper.LocalStorage. A failed download skips the job without an
                            ' error.
                            If WebSync.CheckLocalFileAndDownload(CustomerData.Jobs(SelectedJobIndex).XMLFilename, False) Then
                                MapHelper.AddFileToMap(FileHelper.LocalStorage & CustomerData.Jobs(SelectedJobIndex).XMLFilename)
                            End If
                        End If
                    End If
                End If
            End If
        Next

        ' Second pass: adds only the type 3 and type 8 jobs, using the same lookup and download
        ' steps as the first pass.
        For i As Integer = 0 To grdJobs.Rows.Count - 1
            If grdJobs.Rows(i).Cells(0).Value = True Then
                Dim SelectedJobGuid As String = grdJobs.Rows(i).Cells(6).Value
                If SelectedJobGuid <> "" Then
                    Dim SelectedJobIndex As Long = CustomerData.FindJobIndexByGuid(SelectedJobGuid)

                    If SelectedJobIndex <> -1 AndAlso (CustomerData.Jobs(SelectedJobIndex).OperationTypeId = 3 Or CustomerData.Jobs(SelectedJobIndex).OperationTypeId = 8) Then
                        If SelectedJobIndex <> -1 Then
                            If WebSync.CheckLocalFileAndDownload(CustomerData.Jobs(SelectedJobIndex).XMLFilename, False) Then
                                MapHelper.AddFileToMap(FileHelper.LocalStorage & CustomerData.Jobs(SelectedJobIndex).XMLFilename)
                            End If
                        End If
                    End If
                End If
            End If
        Next

        ' Zooming in one level and straight back leaves the zoom unchanged but takes the map
        ' through a zoom change, so it redraws with the newly added overlays.
        MainMap.Zoom = MainMap.Zoom + 1
        MainMap.Zoom = MainMap.Zoom - 1

        UpdateJobToolBar()
    End Sub

    ''' <summary>
    ''' Turns the chosen date-list entry into SelectedJobDate, clears the single-job overlay and
    ''' reloads the job list for that date range.
    ''' </summary>
    Private Sub toolJobDateList_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles toolJobDateList.SelectedIndexChanged
        ' "All Dates" maps to the 1900-01-01 sentinel so that every job falls after it.
        If toolJobDateList.SelectedItem = "All Dates" Then
            SelectedJobDate = New Date(1900, 1, 1)
        Else
            Try
                ' Entries other than "All Dates" are expected as day-month-year joined by dashes.
                ' Any entry that does not parse, such as a relative range label, falls back to the
                ' same sentinel.
                SelectedJobDate = Date.ParseExact(toolJobDateList.SelectedItem, "dd-MM-yyyy", Globalization.CultureInfo.InvariantCulture)
            Catch ex As Exception
                SelectedJobDate = New Date(1900, 1, 1)
            End Try
        End If
        MapHelper.ClearSingleJobOverlay()
        ' Same zoom in-and-back nudge as above, so the cleared overlay disappears from the map.
        MainMap.Zoom += 1
        MainMap.Zoom -= 1

        UpdateJobList()

    End Sub

    ''' <summary>
    ''' Keeps the please-wait display up while the inbox is processed, then updates the inbox button
    ''' to reflect what is left.
    ''' </summary>
    Private Sub toolProcessInbox_Click(sender As System.Object, e As System.EventArgs) Handles toolProcessInbox.Click
        ShowPleaseWait("Processing Inbox")
        BBCoreWSHelper.ProcessInbox(True)
        UpdateInboxButton()
        HidePleaseWait()
    End Sub

    ''' <summary>
    ''' Renders the map to a PNG and opens one of two report dialogs with the GUIDs of all checked
    ''' jobs. The map is then returned to its size from before the capture.
    ''' </summary>
    Private Sub toolJobPrintReport_Click(sender As System.Object, e As System.EventArgs) Handles toolJobPrintReport.Click


        Dim NewHeight As Integer
        Dim NewWidth As Integer
        ' The variable names are swapped: NewHeight keeps the map's original width and NewWidth
        ' keeps its original height. The restore at the end depends on this.
        NewHeight = MainMap.Width
        NewWidth = MainMap.Height
        ' Makes the map square, sized to its larger side. For example, 800x600 becomes 800x800 for
        ' the capture.
        If (NewHeight > NewWidth) Then
            MainMap.Width = NewHeight
            MainMap.Height = NewHeight
        Else
            MainMap.Width = NewWidth
            MainMap.Height = NewWidth
        End If

        Dim bm = New Bitmap(MainMap.Width, MainMap.Height)
        Dim rect = New Rectangle(0, 0, MainMap.Width, MainMap.Height)
        MainMap.DrawToBitmap(bm, rect)
        ' Deletes the previous snapshot before saving, so the report always reads the image of the
        ' current capture.
        DeleteFile((DataFolder + "mapreport.png"))
        bm.Save((DataFolder + "mapreport.png"))
        ' Starts True and becomes False as soon as one checked job has an OperationTypeId other
        ' than 7. It stays True only when every checked job is type 7 or no job is checked.
        Dim hasNonPwiJobs As Boolean = True

        ' Both report forms get the same GUID list. Clearing first keeps GUIDs from an earlier
        ' report out of this one.
        frmJobReportWithMap.SelectedJobGuids.Clear()
        frmJobReportWithVRTMap.SelectedJobGuids.Clear()
        For i As Integer = 0 To grdJobs.Rows.Count - 1
            If grdJobs.Rows(i).Cells(0).Value = True Then
                Dim SelectedJobGuid As String = grdJobs.Rows(i).Cells(6).Value
                If SelectedJobGuid <> "" Then
                    Dim SelectedJobIndex As Long = CustomerData.FindJobIndexByGuid(SelectedJobGuid)
                    If SelectedJobIndex <> -1 AndAlso CustomerData.Jobs(SelectedJobIndex).OperationTypeId <> 7 Then

                        hasNonPwiJobs = False

                    End If

                    ' Every checked GUID is added, including GUIDs that FindJobIndexByGuid did not
                    ' resolve.
                    frmJobReportWithMap.SelectedJobGuids.Add(SelectedJobGuid)
                    frmJobReportWithVRTMap.SelectedJobGuids.Add(SelectedJobGuid)
                End If
            End If
        Next

        ' A mix of job types uses the standard map report. A selection made only of type 7 jobs,
        ' which the export code marks as VRT, uses the VRT map report. Each dialog's default
        ' instance is disposed after closing, so the next report opens a fresh form.
        If hasNonPwiJobs = False Then
            frmJobReportWithMap.ShowDialog()
            frmJobReportWithMap.Dispose()
        Else
            frmJobReportWithVRTMap.ShowDialog()
            frmJobReportWithVRTMap.Dispose()
        End If
        ' Puts back the original width and height that were saved before the map was squared.
        MainMap.Width = NewHeight
        MainMap.Height = NewWidth
    End Sub

    ''' <summary>
    ''' Toggles distance filtering of map data, then redraws all checked jobs so the new filter
    ''' setting applies to their overlays.
    ''' </summary>
    Private Sub toolJobFilterMapData_Click(sender As System.Object, e As System.EventArgs) Handles toolJobFilterMapData.Click
        If toolJobFilterMapData.Checked = False Then
            toolJobFilterMapData.Checked = True
            toolJobFilterMapData.Text = "Filter Job Data: On"
        Else
            toolJobFilterMapData.Checked = False
            toolJobFilterMapData.Text = "Filter Job Data: Off"
        End If

        ' MapHelper reads this flag when files are added, which is why the overlay is cleared and
        ' every checked job is added again below.
        MapHelper.FilterMapByDistance = toolJobFilterMapData.Checked

        MapHelper.ClearSingleJobOverlay()

        ' Same two-pass load as in select-all: types other than 3 and 8 first, then types 3 and 8.
        For i As Integer = 0 To grdJobs.Rows.Count - 1
            If grdJobs.Rows(i).Cells(0).Value = True Then
                Dim SelectedJobGuid As String = grdJobs.Rows(i).Cells(6).Value
                If SelectedJobGuid <> "" Then
                    Dim SelectedJobIndex As Long = CustomerData.FindJobIndexByGuid(SelectedJobGuid)

                    If SelectedJobIndex <> -1 AndAlso (CustomerData.Jobs(SelectedJobIndex).OperationTypeId <> 3 And CustomerData.Jobs(SelectedJobIndex).OperationTypeId <> 8) Then

                        If SelectedJobIndex <> -1 Then
                            If WebSync.CheckLocalFileAndDownload(CustomerData.Jobs(SelectedJobIndex).XMLFilename, False) Then
                                MapHelper.AddFileToMap(FileHelper.LocalStorage & CustomerData.Jobs(SelectedJobIndex).XMLFilename)
                            End If
                        End If
                    End If
                End If
            End If
        Next

        For i As Integer = 0 To grdJobs.Rows.Count - 1
            If grdJobs.Rows(i).Cells(0).Value = True Then
                Dim SelectedJobGuid As String = grdJobs.Rows(i).Cells(6).Value
                If SelectedJobGuid <> "" Then
                    Dim SelectedJobIndex As Long = CustomerData.FindJobIndexByGuid(SelectedJobGuid)

                    If SelectedJobIndex <> -1 AndAlso (CustomerData.Jobs(SelectedJobIndex).OperationTypeId = 3 Or CustomerData.Jobs(SelectedJobIndex).OperationTypeId = 8) Then

                        If SelectedJobIndex <> -1 Then
                            If WebSync.CheckLocalFileAndDownload(CustomerData.Jobs(SelectedJobIndex).XMLFilename, False) Then
                                MapHelper.AddFileToMap(FileHelper.LocalStorage & CustomerData.Jobs(SelectedJobIndex).XMLFilename)
                            End If
                        End If
                    End If
                End If
            End If
        Next

        MainMap.Zoom = MainMap.Zoom + 1
        MainMap.Zoom = MainMap.Zoom - 1

    End Sub
#End Region

#Region "Main Map Zoom Buttons"
    Private Sub btnZoomIn_Click(sender As System.Object, e As System.EventArgs)

        ' Steps the main map in by one zoom level.
        MainMap.Zoom = MainMap.Zoom + 1


    End Sub

    Private Sub btnZoomOut_Click(sender As System.Object, e As System.EventArgs)

        ' Steps the main map out by one zoom level.
        MainMap.Zoom = MainMap.Zoom - 1

    End Sub
#End Region

#Region "Main Form Key Events"
    Private Sub frmMain_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F5 reloads the whole main form through UpdateMainForm.
        If e.KeyCode = Keys.F5 Then
            UpdateMainForm()
        End If

    End Sub

#End Region

#Region "Export To Shape"
    ''' <summary>
    ''' Exports each checked job as a shape file into a folder the user picks. The OperationTypeId
    ''' selects the converter: 0 boundary, 6 zone map, 7 VRT, 3 soil sample. Jobs of any other type
    ''' are skipped.
    ''' </summary>
    Private Sub toolJobExportToShape_Click(sender As System.Object, e As System.EventArgs) Handles toolJobExportToShape.Click
        Dim result As DialogResult = Me.FolderBrowserDialog1.ShowDialog()
        If (result = DialogResult.OK) Then


            For i As Integer = 0 To grdJobs.Rows.Count - 1
                If grdJobs.Rows(i).Cells(0).Value = True Then
                    Dim JobIndex As Integer = CustomerData.FindJobIndexByGuid(grdJobs.Rows(i).Cells(6).Value)
                    ' GUIDs with no matching job are skipped instead of indexing Jobs with -1.
                    If JobIndex = -1 Then Continue For

                    If CustomerData.Jobs(JobIndex).OperationTypeId = 0 Then ' Boundary
                        ' The converter gets the storage folder and the bare file name separately,
                        ' plus the destination folder with a trailing backslash added so output
                        ' file names can be appended directly.
                        ImportHelper.ConvertPWXMLToBoundaryShape(FileHelper.LocalStorage, Path.GetFileName(CustomerData.Jobs(JobIndex).XMLFilename), FolderBrowserDialog1.SelectedPath + "\")
                    End If
                    ' ********************************************************************************************************************


                    If CustomerData.Jobs(JobIndex).OperationTypeId = 6 Then ' Zone Map
                        ImportHelper.ConvertPWXMLToZoneMapShape(FileHelper.LocalStorage, Path.GetFileName(CustomerData.Jobs(JobIndex).XMLFilename), FolderBrowserDialog1.SelectedPath + "\")
                    End If
                    ' ********************************************************************************************************************


                    If CustomerData.Jobs(JobIndex).OperationTypeId = 7 Then ' VRT
                        ImportHelper.ConvertPWXMLToVRTShape(FileHelper.LocalStorage, Path.GetFileName(CustomerData.Jobs(JobIndex).XMLFilename), FolderBrowserDialog1.SelectedPath + "\")
                    End If

                    If CustomerData.Jobs(JobIndex).OperationTypeId = 3 Then ' Soil Sample
                        ImportHelper.ConvertPWXMLToSoilSampleShape(FileHelper.LocalStorage, Path.GetFileName(CustomerData.Jobs(JobIndex).XMLFilename), FolderBrowserDialog1.SelectedPath + "\")
                    End If

                End If
            Next

        End If
    End Sub
#End Region

#Region "Update Job Grid"

    ''' <summary>
    ''' Works out a date window from the date list, asks the web service for the selected field's
    ''' jobs within that window, then refills the job grid.
    ''' </summary>
    Sub UpdateJobList()


        Dim LimitBefore As Date
        Dim LimitAfter As Date
        ' The default upper limit is ten years ahead, so every window except a single-day pick is
        ' open-ended toward the future.
        LimitAfter = Now.Add(New TimeSpan(3650, 0, 0, 0))
        ' Indexes 0 to 3 set the lower limit to 3650, 90, 365 and 730 days back. With no selection
        ' (index -1) no branch runs and LimitBefore keeps the Date default.
        If toolJobDateList.SelectedIndex = 0 Then
            LimitBefore = Now.Subtract(New TimeSpan(3650, 0, 0, 0))
        End If
        If toolJobDateList.SelectedIndex = 1 Then
            LimitBefore = Now.Subtract(New TimeSpan(90, 0, 0, 0))
        End If
        If toolJobDateList.SelectedIndex = 2 Then
            LimitBefore = Now.Subtract(New TimeSpan(365, 0, 0, 0))
        End If
        If toolJobDateList.SelectedIndex = 3 Then
            LimitBefore = Now.Subtract(New TimeSpan(730, 0, 0, 0))
        End If
        ' Entries after the fourth are single days written as day-month-year. Splitting on "-"
        ' gives day, month and year, and the window covers that whole day from 00:00:00 to
        ' 23:59:59.
        If toolJobDateList.SelectedIndex > 3 Then

            Dim MonthYear As String() = CStr(toolJobDateList.SelectedItem).Split(New Char() {"-"c})

            If (MonthYear.Count > 1) Then
                LimitBefore = New Date(Convert.ToInt32(MonthYear(2)), Convert.ToInt32(MonthYear(1)), Convert.ToInt32(MonthYear(0)), 0, 0, 0)
                LimitAfter = New Date(Convert.ToInt32(MonthYear(2)), Convert.ToInt32(MonthYear(1)), Convert.ToInt32(MonthYear(0)), 23, 59, 59)
            End If
        End If


        Try
            ' A failing web call is swallowed, so UpdateJobGrid still runs and shows whatever job
            ' data is already held locally.
            BBCoreWSHelper.GetListOfJobsAfterDate(CustomerStore.GetState().selectedField.Guid, LimitBefore, LimitAfter)

        Catch ex As Exception

        End Try

        UpdateJobGrid()
    End Sub
#End Region

#Region "Export To Shape JD"

    ''' <summary>
    ''' Exports checked jobs in the JD shape format. Only boundary (type 0) and VRT (type 7) jobs
    ''' have a converter here, and other types are skipped.
    ''' </summary>
    Private Sub toolJobExportToShapeJD_Click(sender As System.Object, e As System.EventArgs) Handles toolJobExportToShapeJD.Click

        Dim result As DialogResult = Me.FolderBrowserDialog1.ShowDialog()
        If (result = DialogResult.OK) Then
            For i As Integer = 0 To grdJobs.Rows.Count - 1
                If grdJobs.Rows(i).Cells(0).Value = True Then
                    ' Unlike the plain shape export, this loop does not skip GUIDs that
                    ' FindJobIndexByGuid cannot resolve.
                    Dim JobIndex As Integer = CustomerData.FindJobIndexByGuid(grdJobs.Rows(i).Cells(6).Value)
                    If CustomerData.Jobs(JobIndex).OperationTypeId = 0 Then ' Boundary
                        ImportHelper.ConvertPWXMLToBoundaryJDShape(FileHelper.LocalStorage, Path.GetFileName(CustomerData.Jobs(JobIndex).XMLFilename), FolderBrowserDialog1.SelectedPath + "\")
                    End If
                    ' ********************************************************************************************************************
                    If CustomerData.Jobs(JobIndex).OperationTypeId = 7 Then ' VRT
                        ImportHelper.ConvertPWXMLToVRTJDShape(FileHelper.LocalStorage, Path.GetFileName(CustomerData.Jobs(JobIndex).XMLFilename), FolderBrowserDialog1.SelectedPath + "\")
                    End If
                End If
            Next

        End If
    End Sub
#End Region

#Region "Tree Context Menu"
    ''' <summary>
    ''' After a successful customer edit that sets a non-empty name, rebuilds the whole farm/field
    ''' tree and empties the job grid. Clearing the grid stops it showing jobs for a selection the
    ''' rebuild may have replaced.
    ''' </summary>
    Private Sub ctxCustomerEdit_Click(sender As System.Object, e As System.EventArgs) Handles ctxCustomerEdit.Click
        If frmEditCustomer.ShowDialog() = DialogResult.OK Then
            If frmEditCustomer.NewCustomerName <> "" Then
                ShowPleaseWait("Updating field")
                Me.CustomerTree.ResetFarmFieldTree()
                grdJobs.Rows.Clear()
                HidePleaseWait()
            End If
        End If
        ' Disposing the default form instance makes the next access create a fresh dialog instead
        ' of reusing this one's state.
        frmEditCustomer.Dispose()
    End Sub

    ''' <summary>
    ''' A farm edit rebuilds only the selected customer's branch of the tree, then clears the job
    ''' grid.
    ''' </summary>
    Private Sub ctxFarmEditFarm_Click(sender As System.Object, e As System.EventArgs) Handles ctxFarmEditFarm.Click
        If frmEditFarm.ShowDialog() = DialogResult.OK Then
            If frmEditFarm.NewFarmName <> "" Then
                ShowPleaseWait("Updating field")
                Dim Customer As Customer = CustomerStore.GetState().selectedCustomer
                Me.CustomerTree.UpdateTreeForCustomer(Customer)
                grdJobs.Rows.Clear()
                HidePleaseWait()
            End If
        End If
        frmEditFarm.Dispose()
    End Sub
    ''' <summary>
    ''' A field edit also rebuilds only the selected customer's branch and clears the job grid.
    ''' </summary>
    Private Sub ctxFieldEditProperties_Click(sender As System.Object, e As System.EventArgs) Handles ctxFieldEditProperties.Click
        If frmEditField.ShowDialog() = DialogResult.OK Then
            If frmEditField.NewFieldName <> "" Then
                ShowPleaseWait("Updating field")
                Dim Customer As Customer = CustomerStore.GetState().selectedCustomer
                Me.CustomerTree.UpdateTreeForCustomer(Customer)
                grdJobs.Rows.Clear()
                HidePleaseWait()
            End If
        End If
        frmEditField.Dispose()
    End Sub

    ''' <summary>
    ''' Sets the selected customer's sync flag on the server to 1 for Yes and 0 for No, then copies
    ''' the same flag into the local model and refreshes the tree.
    ''' </summary>
    Private Sub ctxCustomerSync_Click(sender As System.Object, e As System.EventArgs) Handles ctxCustomerSync.Click

        Dim CustomerSync As Integer = 0

        ' Both answers lead to a server call: No actively sets the flag to 0 and does not cancel.
        If MsgBox("Do you want to sync this customer?", vbYesNo, "Sync Customer?") = vbYes Then
            CustomerSync = 1
        Else
            CustomerSync = 0
        End If

        ShowPleaseWait("Updating Sync")

        Dim IsOK As Boolean = BBCoreWSHelper.SyncCustomer(CustomerStore.GetState().selectedCustomer.Guid, CInt(CustomerSync))
        ' The local model changes only after the server accepts, so the local flags are never
        ' changed by a failed call.
        If (IsOK) Then

            Dim CustomerIndex As Long
            CustomerIndex = CustomerData.GetCustomerIndexFromGuid(CustomerStore.GetState().selectedCustomer.Guid)
            If CustomerIndex <> -1 Then
                ' The flag cascades down from the customer to each of its farms and each field of
                ' those farms.
                CustomerData.Customers(CustomerIndex).Sync = CustomerSync
                For j As Integer = 0 To CustomerData.Customers(CustomerIndex).Farms.Count - 1
                    CustomerData.Customers(CustomerIndex).Farms(j).Sync = CustomerSync
                    For k As Integer = 0 To CustomerData.Customers(CustomerIndex).Farms(j).Fields.Count - 1
                        CustomerData.Customers(CustomerIndex).Farms(j).Fields(k).Sync = CustomerSync
                    Next
                Next
            End If
            Dim Customer As Customer = CustomerStore.GetState().selectedCustomer
            Me.CustomerTree.UpdateTreeForCustomer(Customer)
        Else
            MsgBox("Sync selection failed")
        End If

        HidePleaseWait()

    End Sub

    ''' <summary>
    ''' Sets the selected farm's sync flag on the server, then copies it into that farm and each of
    ''' its fields in the local model.
    ''' </summary>
    Private Sub ctxFarmSync_Click(sender As System.Object, e As System.EventArgs) Handles ctxFarmSync.Click
        Dim FarmSync As Integer = 0

        If MsgBox("Do you want to sync this farm?", vbYesNo, "Sync Farm?") = vbYes Then
            FarmSync = 1
        Else
            FarmSync = 0
        End If

        ShowPleaseWait("Updating Sync")

        Dim IsOK As Boolean = BBCoreWSHelper.SyncFarm(CustomerStore.GetState().selectedFarm.Guid, CInt(FarmSync))
        If (IsOK) Then

            Dim CustomerIndex As Long = CustomerData.GetCustomerIndexFromGuid(CustomerStore.GetState().selectedCustomer.Guid)
            If CustomerIndex <> -1 Then
                ' The farm is looked up within the selected customer. If either lookup returns -1,
                ' the local update is skipped but the tree is still refreshed.
                Dim FarmIndex As Long = CustomerData.GetFarmIndexFromGuid(CustomerStore.GetState().selectedCustomer.Guid, CustomerStore.GetState().selectedFarm.Guid)
                If FarmIndex <> -1 Then
                    CustomerData.Customers(CustomerIndex).Farms(FarmIndex).Sync = FarmSync
                    For j As Integer = 0 To CustomerData.Customers(CustomerIndex).Farms(FarmIndex).Fields.Count - 1
                        CustomerData.Customers(CustomerIndex).Farms(FarmIndex).Fields(j).Sync = FarmSync
                    Next
                End If
            End If
            Dim Customer As Customer = CustomerData.GetCustomerFromGuid(CustomerStore.GetState().selectedCustomer.Guid)
            Me.CustomerTree.UpdateTreeForCustomer(Customer)
        Else
            MsgBox("Sync selection failed")
        End If

        HidePleaseWait()
    End Sub

    ''' <summary>
    ''' Sets the selected field's sync flag on the server, then updates only that field in the local
    ''' model. Farms and customers keep their own flags.
    ''' </summary>
    Private Sub ctxFieldSync_Click(sender As System.Object, e As System.EventArgs) Handles ctxFieldSync.Click
        Dim FieldSync As Integer = 0

        If MsgBox("Do you want to sync this field?", vbYesNo, "Sync Field?") = vbYes Then
            FieldSync = 1
        Else
            FieldSync = 0
        End If

        ShowPleaseWait("Updating Sync")

        Dim IsOK As Boolean = BBCoreWSHelper.SyncField(CustomerStore.GetState().selectedField.Guid, CInt(FieldSync))
        If (IsOK) Then

            Dim CustomerIndex As Long = CustomerData.GetCustomerIndexFromGuid(CustomerStore.GetState().selectedCustomer.Guid)
            If CustomerIndex <> -1 Then
                Dim FarmIndex As Long = CustomerData.GetFarmIndexFromGuid(CustomerStore.GetState().selectedCustomer.Guid, CustomerStore.GetState().selectedFarm.Guid)
                If FarmIndex <> -1 Then
                    ' The field index is looked up by field GUID alone and then used inside the
                    ' farm found above.
                    Dim FieldIndex As Long = CustomerData.GetFieldIndexFromGuid(CustomerStore.GetState().selectedField.Guid)
                    If FieldIndex <> -1 Then
                        CustomerData.Customers(CustomerIndex).Farms(FarmIndex).Fields(FieldIndex).Sync = FieldSync
                    End If
                End If
            End If
            Dim Customer As Customer = CustomerData.GetCustomerFromGuid(CustomerStore.GetState().selectedCustomer.Guid)
            Me.CustomerTree.UpdateTreeForCustomer(Customer)
        Else
            MsgBox("Sync selection failed")
        End If

        HidePleaseWait()
    End Sub

#End Region

#Region "Search Map"
    ''' <summary>
    ''' Any dialog result other than Cancel centres the map on the entered search text.
    ''' </summary>
    Private Sub toolSearchMap_Click(sender As System.Object, e As System.EventArgs) Handles toolSearchMap.Click
        If frmSearchMap.ShowDialog() <> DialogResult.Cancel Then
            MapHelper.centerMainMapBySearchString(frmSearchMap.SearchString)
        End If
        frmSearchMap.Dispose()
    End Sub
#End Region

#Region "Open Seed Spacing Control and Set Plates"
    ''' <summary>
    ''' Opens the surface-mapping dialog as a modal window.
    ''' </summary>
    Private Sub ctxFieldSurfaceMapping_Click(sender As System.Object, e As System.EventArgs) Handles ctxFieldSurfaceMapping.Click
        frmSurfaceMap.ShowDialog()
    End Sub
#End Region

#Region "Mapping Options Menu"
    Private Sub FileMenuMappingOptions_Click(sender As System.Object, e As System.EventArgs) Handles FileMenuMappingOptions.Click
        ' Opens the mapping options dialog as a modal window.
        frmSettingsMappingOptions.ShowDialog()
    End Sub
#End Region

#Region "Convert USB to AirMarine"
    Private Sub FileMenuConvertUSBToAirMarine_Click(sender As System.Object, e As System.EventArgs) Handles FileMenuConvertUSBToAirMarine.Click
        ' Opens the USB-to-AirMarine conversion dialog as a modal window.
        frmConvertUSBToAirMarine.ShowDialog()
    End Sub
#End Region

#Region "Create Sample Plan"
    ''' <summary>
    ''' Builds a sample plan for the current field, but only once a boundary exists, because the
    ''' plan is laid out within CurrentBoundary.
    ''' </summary>
    Private Sub ctxFieldCreateSamplePlan_Click(sender As System.Object, e As System.EventArgs) Handles ctxFieldCreateSamplePlan.Click

        If (CustomerData.CurrentBoundary.Count = 0) Then
            MsgBox("Please create a boundary before creating a sample plan")
            Exit Sub
        End If

        ' The sample-plan dialog sets NewPointJob.CurrentPointMode. The rotated-grid modes need
        ' the extra step below.
        Dim result As DialogResult = frmCreateSamplePlan.ShowDialog()

        If (result = DialogResult.OK) Then

            ' For either rotated-grid mode, the rotate-grid dialog is opened with this form as its
            ' owner so the grid can be adjusted on the map.
            If (NewPointJob.CurrentPointMode = NewPointMode.RotatedGrid Or NewPointJob.CurrentPointMode = NewPointMode.RotatedGridWithZoneMap) Then

                Dim location As Point = MainMap.PointToScreen(New Point(0, 0))
                location = PointToClient(location)
                frmRotateGrid.dialog.Open(Me)
            End If
            ' Reloads the job list so the new plan shows in the grid.
            UpdateJobList()
        End If

    End Sub

#End Region

#Region "Export To KML"
    ''' <summary>
    ''' Writes checked boundary (type 0) and soil sample (type 3) jobs as KML into a folder the user
    ''' picks. Other types are skipped.
    ''' </summary>
    Private Sub toolJobExportToKML_Click(sender As System.Object, e As System.EventArgs) Handles toolJobExportToKML.Click
        Dim custstate As CustomerState = CustomerStore.GetState()

        Dim result As DialogResult = Me.FolderBrowserDialog1.ShowDialog()
        If (result = DialogResult.OK) Then

            For i As Integer = 0 To grdJobs.Rows.Count - 1
                If grdJobs.Rows(i).Cells(0).Value = True Then
                    Dim JobIndex As Integer = CustomerData.FindJobIndexByGuid(grdJobs.Rows(i).Cells(6).Value)

                    Dim pwxml As New Patchwork.Libraries.PWXML.Win32.PWXML
                    ' Output names come from the selected field's name plus a suffix for the job
                    ' type, so two checked jobs of the same type resolve to the same path.
                    Dim FarmFieldName As String = custstate.selectedField.Name

                    If CustomerData.Jobs(JobIndex).OperationTypeId = 0 Then ' Boundary
                        ' The source path is built from the storage folder, a backslash and the
                        ' bare file name of the job's XMLFilename.
                        ExportBoundaryAsKML(FileHelper.LocalStorage + "\" + Path.GetFileName(CustomerData.Jobs(JobIndex).XMLFilename), FolderBrowserDialog1.SelectedPath + "\" + FarmFieldName + "-boundary.kml", FarmFieldName)
                    End If
                    ' ********************************************************************************************************************


                    If CustomerData.Jobs(JobIndex).OperationTypeId = 3 Then ' Soil Sample
                        ExportPointJobAsKML(FileHelper.LocalStorage + "\" + Path.GetFileName(CustomerData.Jobs(JobIndex).XMLFilename), FolderBrowserDialog1.SelectedPath + "\" + FarmFieldName + "-pointjob.kml", FarmFieldName)
                    End If
                End If
            Next

        End If

    End Sub
#End Region

#Region "Restore Local Data"
    Private Sub ToolsMenuRestoreLocalData_Click(sender As System.Object, e As System.EventArgs) Handles ToolsMenuRestoreLocalData.Click

        ' Opens the restore-data dialog as a modal window.
        frmRestoreData.ShowDialog()

    End Sub
#End Region

#Region "Edit Sample Plan Click"

    ''' <summary>
    ''' Enters point-editing mode for checked sample-plan jobs, but only when no other point mode is
    ''' active.
    ''' </summary>
    Private Sub toolJobEditSamplePlan_Click(sender As System.Object, e As System.EventArgs) Handles toolJobEditSamplePlan.Click

        If NewPointJob.CurrentPointMode = NewPointMode.None Then
            For i As Integer = 0 To grdJobs.Rows.Count - 1
                If grdJobs.Rows(i).Cells(0).Value = True Then
                    Dim JobIndex As Integer = CustomerData.FindJobIndexByGuid(grdJobs.Rows(i).Cells(6).Value)
                    ' These form-level fields record which job and layer are being edited, for the
                    ' edit overlay and the edit dialog.
                    SelectedPointJobIndex = JobIndex
                    SelectedPointJobLayername = CustomerData.Jobs(JobIndex).LayerName
                    MapHelper.ClearEditPointJobOverlay()
                    ' The editable overlay is built from the job's local file, and the normal
                    ' point overlays are cleared afterwards so only the editable copy shows.
                    MapHelper.AddPointJobOverlayFromLocalJobFileForEdit(CustomerData.Jobs(JobIndex).XMLFilename)
                    NewPointJob.CurrentPointMode = NewPointMode.Editing
                    ' Editing starts in Move mode with no point selected, where -1 means no
                    ' selection.
                    NewPointJob.CurrentPointEditMode = PointEditMode.Move
                    SelectedPointJobPoint = -1
                    MapHelper.ClearPointJobOverlays()
                    ' UpdateJobToolBar runs after the mode change, so the toolbar reflects editing
                    ' mode.
                    UpdateJobToolBar()
                    Dim location As Point = MainMap.PointToScreen(New Point(0, 0))
                    location = PointToClient(location)
                    frmEditPointJob.SelectedPointJobIndex = JobIndex
                    ' The edit dialog gets the job index before it opens, so it works on the same
                    ' job as the overlay.
                    frmEditPointJob.dialog.Open(Me)
                End If
            Next
        End If
    End Sub

#End Region

#Region "Edit Boundary Click"

    ''' <summary>
    ''' Enters boundary-editing mode for checked jobs. The guard tests the point-job mode, so this
    ''' mode cannot start while a point job is being created or edited.
    ''' </summary>
    Private Sub toolJobEditBoundaryPoints_Click(sender As System.Object, e As System.EventArgs) Handles toolJobEditBoundaryPoints.Click

        If NewPointJob.CurrentPointMode = NewPointMode.None Then
            For i As Integer = 0 To grdJobs.Rows.Count - 1
                If grdJobs.Rows(i).Cells(0).Value = True Then
                    Dim JobIndex As Integer = CustomerData.FindJobIndexByGuid(grdJobs.Rows(i).Cells(6).Value)
                    MapHelper.ClearEditBoundaryOverlay()
                    ' The editable boundary comes from the job's local file, and the normal
                    ' boundary overlays are cleared afterwards so only the editable copy shows.
                    MapHelper.AddFieldBoundaryOverlayFromLocalJobFileForEdit(CustomerData.Jobs(JobIndex).XMLFilename)
                    NewBoundary.CurrentBoundaryMode = NewBoundaryMode.Editing
                    ' No boundary vertex is selected at the start, where -1 means no selection.
                    SelectedBoundaryPoint = -1
                    UpdateJobToolBar()
                    MapHelper.ClearBoundaryOverlays()
                    Dim location As Point = MainMap.PointToScreen(New Point(0, 0))
                    location = PointToClient(location)
                    frmEditBoundary.SelectedBoundaryJobIndex = JobIndex
                    ' The boundary edit dialog gets the job index before it opens, so it works on
                    ' the same job as the overlay.
                    frmEditBoundary.dialog.Open(Me)
                End If
            Next
        End If
    End Sub

#End Region

End Class
