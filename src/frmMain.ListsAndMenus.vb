' Keeps the main form's side lists, menus, device tracking and job grid in step with the data held
' in CustomerData. The list refreshes shown here first ask BBCoreWSHelper to reload one
' CustomerData collection, then rebuild a list box from it. Edit and delete handlers find the
' selected entry by its displayed name, pass its Guid to a dialog or delete call, then refresh the
' list. Import menu items load a file into shared ImportHelper fields before opening the import
' dialog that reads them. A timer drives device tracking, and the job grid shows CustomerData.Jobs
' filtered by SelectedJobDate.
Imports System.IO
Imports System.IO.Compression
Imports System.Threading
Imports System.Windows.Forms
Imports System.Windows.Forms.DataVisualization.Charting
Imports Boxed.Mapping
Imports Boxed.Mapping.Caching
Imports Boxed.Mapping.Projection
Imports Boxed.Mapping.Tiles
Imports GMap.NET
Imports GMap.NET.CacheProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports Patchwork.Libraries.PWContour
Imports Patchwork.Libraries.IsoXml
Imports Patchwork.Libraries.PWXML

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reloads the implement collection through the web service helper, then refills the list with
    ''' names only. The displayed name is what the edit and delete handlers later pass to
    ''' FindImplementIndexByName, so the list text is the only link back to the record.
    ''' </summary>
    Private Sub UpdateImplementList()
        BBCoreWSHelper.UpdateListOfImplements()
        Me.lstImplements.Items.Clear()
        For i = 0 To CustomerData.ImplementList.Count - 1
            Me.lstImplements.Items.Add(CustomerData.ImplementList.Item(i).Name)
        Next
    End Sub

    ''' <summary>
    ''' Same reload-then-rebuild pattern as the implement list. The operator names are later
    ''' resolved through FindOperatorIndexByName.
    ''' </summary>
    Private Sub UpdateOperatorList()
        BBCoreWSHelper.UpdateListOfOperators()
        Me.lstOperators.Items.Clear()
        For i = 0 To CustomerData.Operators.Count - 1
            Me.lstOperators.Items.Add(CustomerData.Operators.Item(i).Name)
        Next
    End Sub

    ''' <summary>
    ''' Same reload-then-rebuild pattern for job types. Only the names are listed.
    ''' </summary>
    Private Sub UpdateJobTypeList()
        BBCoreWSHelper.UpdateListOfJobTypes()
        Me.lstJobTypes.Items.Clear()
        For i = 0 To CustomerData.JobTypes.Count - 1
            Me.lstJobTypes.Items.Add(CustomerData.JobTypes.Item(i).Name)
        Next
    End Sub

    ''' <summary>
    ''' Unlike the other lists, this one holds the Device objects themselves, because the tracking
    ''' and device handlers cast SelectedItem back to Device. DataSource is cleared first because
    ''' WinForms refuses to change Items while a DataSource is bound. DisplayMember makes the box
    ''' show DeviceDisplayName, and the selection is dropped before the rebuild.
    ''' </summary>
    Private Sub UpdateDeviceList()
        BBCoreWSHelper.UpdateListOfDevices()
        Me.lstDevices.DataSource = Nothing
        Me.lstDevices.DisplayMember = "DeviceDisplayName"
        Me.lstDevices.ValueMember = "Value"
        Me.lstDevices.SelectedIndex = -1
        Me.lstDevices.Items.Clear()
        For i = 0 To CustomerData.Devices.Count - 1
            Me.lstDevices.Items.Add(CustomerData.Devices.Item(i))
        Next
    End Sub

    ''' <summary>
    ''' The farm/field tree is rebuilt only when the dialog returns OK. The default form instance is
    ''' disposed either way, so the next use starts with a fresh form instead of old field values.
    ''' </summary>
    Private Sub FileMenuNewCustomer_Click(sender As System.Object, e As System.EventArgs) Handles FileMenuNewCustomer.Click
        If frmAddCustomer.ShowDialog = Windows.Forms.DialogResult.OK Then
            CustomerTree.ResetFarmFieldTree()
        End If
        frmAddCustomer.Dispose()
    End Sub

    Private Sub FileMenuPrepareBlackBoxCard_Click(sender As System.Object, e As System.EventArgs) Handles FileMenuPrepareBlackBoxCard.Click
        frmPrepareCard.ShowDialog()
    End Sub

    ''' <summary>
    ''' The tree and the map/job state are reset whatever the sync dialog returns.
    ''' </summary>
    Private Sub FileMenuSyncBlackBox_Click(sender As System.Object, e As System.EventArgs) Handles FileMenuSyncBlackBox.Click
        frmSyncBB.ShowDialog()
        CustomerTree.ResetFarmFieldTree()

        ' Displayed customer or field may no longer exist in DB
        ResetMapAndJobs()

    End Sub

    ''' <summary>
    ''' Public so other code can reuse it. When no field is selected, UpdateJobGrid clears its rows
    ''' itself, so this also empties the grid after a sync that removed the field.
    ''' </summary>
    Public Sub ResetMapAndJobs() ' Reset form after sync. In case customer or field selected by the user is no longer in DB
        MapHelper.ClearAllOverlays() ' remove layers named to old fields / farms / customers
        UpdateJobGrid() 'field was removed from DB, do not show its jobs
        DialogHelper.CloseDialogs()
        UpdateJobToolBar()
    End Sub

    ''' <summary>
    ''' The lime product list is reloaded and the menus and form are repopulated after the dialog
    ''' closes, whether or not settings were changed.
    ''' </summary>
    Private Sub SettingsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles FileMenuSettings.Click
        frmSettings.ShowDialog()
        BBCoreWSHelper.GetListOfLimeProducts()

        'Repopulate the UI with the new settings
        UpdateMenus()
        UpdateMainForm()

    End Sub

    Private Sub FileMenuExit_Click(sender As System.Object, e As System.EventArgs) Handles FileMenuExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The "*.shp" preset acts as a filter in the dialog's file name box. The matching .dbf must
    ''' sit beside the .shp with the same base name, since its path comes from Path.ChangeExtension.
    ''' New PWShape/PWDBase objects drop any earlier import. The ImportHelper fields are shared
    ''' state the import dialog reads, so they must be filled before ShowDialog.
    ''' </summary>
    Private Sub FileMenuImportShapeBoundary_Click(sender As System.Object, e As System.EventArgs) Handles FileMenuImportShapeBoundary.Click
        'Show dialog box to choose shape file
        openFile.FileName = "*.shp"
        openFile.DefaultExt = "shp"
        ' Any result other than Cancel is treated as a confirmed file choice.
        If openFile.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
            ' Import shape object here
            ImportHelper.ShapeObject = New PWShape
            ImportHelper.DBaseObject = New PWDBase
            ImportHelper.ShapeObject.ReadShapeFile(openFile.FileName)
            ImportHelper.DBaseObject.DBFReadFile(Path.ChangeExtension(openFile.FileName, "dbf"))
            ImportHelper.SelectedFilename = openFile.FileName

            frmImportShapeBoundaryPolygons.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Loads the shape/dBase pair exactly as the single-boundary import does and differs only in
    ''' the dialog that reads ImportHelper afterwards.
    ''' </summary>
    Private Sub FileMenuImportShapeMultiBoundary_Click(sender As System.Object, e As System.EventArgs) Handles FileMenuImportShapeMultiBoundary.Click
        'Show dialog box to choose shape file
        openFile.FileName = "*.shp"
        openFile.DefaultExt = "shp"
        If openFile.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
            ' Import shape object here
            ImportHelper.ShapeObject = New PWShape
            ImportHelper.DBaseObject = New PWDBase
            ImportHelper.ShapeObject.ReadShapeFile(openFile.FileName)
            ImportHelper.DBaseObject.DBFReadFile(Path.ChangeExtension(openFile.FileName, "dbf"))
            ImportHelper.SelectedFilename = openFile.FileName

            frmImportShapeMultiBoundary.ShowDialog()
        End If
    End Sub


    ''' <summary>
    ''' Same loading steps as the boundary imports, but frmImportShapePoints consumes the data.
    ''' </summary>
    Private Sub FileMenuImportShapePointData_Click(sender As System.Object, e As System.EventArgs) Handles FileMenuImportShapePointData.Click
        'Shape as point data. Import each point as a sample
        openFile.FileName = "*.shp"
        openFile.DefaultExt = "shp"
        If openFile.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
            ' Import shape object here
            ImportHelper.ShapeObject = New PWShape
            ImportHelper.DBaseObject = New PWDBase
            ImportHelper.ShapeObject.ReadShapeFile(openFile.FileName)
            ImportHelper.DBaseObject.DBFReadFile(Path.ChangeExtension(openFile.FileName, "dbf"))
            ImportHelper.SelectedFilename = openFile.FileName

            frmImportShapePoints.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same loading steps and the same frmImportShapeBoundaryPolygons dialog as the shape
    ''' boundary import. The two menu items therefore lead to identical behaviour.
    ''' </summary>
    Private Sub FileMenuImportShapeAsApplied_Click(sender As System.Object, e As System.EventArgs) Handles FileMenuImportShapeAsApplied.Click
        'Click shape as applied data, and the shape file contains areas where things were applied
        openFile.FileName = "*.shp"
        openFile.DefaultExt = "shp"
        If openFile.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
            ' Import shape object here
            ImportHelper.ShapeObject = New PWShape
            ImportHelper.DBaseObject = New PWDBase
            ImportHelper.ShapeObject.ReadShapeFile(openFile.FileName)
            ImportHelper.DBaseObject.DBFReadFile(Path.ChangeExtension(openFile.FileName, "dbf"))
            ImportHelper.SelectedFilename = openFile.FileName

            frmImportShapeBoundaryPolygons.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' ImportCSVData returns False when a required column is missing, and the user then only sees a
    ''' message. On success the parsed CSV is converted into PWXML in ImportHelper.CsvPWXML. The
    ''' shared frmImportCSVData dialog then reads it. The three CSV handlers differ only in which
    ''' converter fills CsvPWXML.
    ''' </summary>
    Private Sub FileMenuImportCSVBoundary_Click(sender As System.Object, e As System.EventArgs) Handles FileMenuImportCSVBoundary.Click
        openFile.FileName = "*.csv"
        openFile.DefaultExt = "csv"
        If openFile.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
            If CSVData.ImportCSVData(openFile.FileName) = True Then
                ' Set import samples to csv selected file (converts from csv to pwxml)
                ImportHelper.CsvPWXML = CSVData.ConvertCSVDataToBoundaryPwxml()
                ImportHelper.SelectedFilename = openFile.FileName
                frmImportCSVData.ShowDialog()
            Else
                MsgBox("One of the columns could not be found in the CSV file")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Identical flow to the CSV boundary import, using the soil sample converter.
    ''' </summary>
    Private Sub FileMenuImportCSVSoilSamples_Click(sender As System.Object, e As System.EventArgs) Handles FileMenuImportCSVSoilSamples.Click
        openFile.FileName = "*.csv"
        openFile.DefaultExt = "csv"
        If openFile.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
            If CSVData.ImportCSVData(openFile.FileName) = True Then
                ' Set import samples to csv selected file (converts from csv to pwxml)
                ImportHelper.CsvPWXML = CSVData.ConvertCSVDataToSoilSamplesPwxml()
                ImportHelper.SelectedFilename = openFile.FileName
                frmImportCSVData.ShowDialog()
            Else
                MsgBox("One of the columns could not be found in the CSV file")
            End If
        End If
    End Sub

    ''' <summary>
    ''' The "*.*" preset lets files of any extension be picked. The converter also receives the bare
    ''' file name, with no folder, from Path.GetFileName.
    ''' </summary>
    Private Sub FileMenuImportCSVPointData_Click(sender As System.Object, e As System.EventArgs) Handles FileMenuImportCSVPointData.Click
        openFile.FileName = "*.*"
        openFile.DefaultExt = "csv"
        If openFile.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
            If CSVData.ImportCSVData(openFile.FileName) = True Then
                ' Set import samples to csv selected file (converts from csv to pwxml)
                ImportHelper.CsvPWXML = CSVData.ConvertCSVDataToPointDataPwxml(System.IO.Path.GetFileName(openFile.FileName))
                ImportHelper.SelectedFilename = openFile.FileName
                frmImportCSVData.ShowDialog()
            Else
                MsgBox("One of the columns could not be found in the CSV file")
            End If
        End If
    End Sub

    Private Sub FileMenuImportBBAVRT_Click(sender As System.Object, e As System.EventArgs)
    End Sub

    Private Sub FileMenuImportShapeVRT_Click(sender As System.Object, e As System.EventArgs) Handles FileMenuImportShapeVRT.Click
        frmUploadShape.ShowDialog()
    End Sub


    Private Sub HelpMenuAbout_Click(sender As System.Object, e As System.EventArgs) Handles HelpMenuAbout.Click
        frmAbout.ShowDialog()
    End Sub

    ''' <summary>
    ''' The upgrader is launched only if it exists in the program folder, and the main form then
    ''' closes. If it is absent, nothing happens and no message is shown. ProgramFolder is joined by
    ''' plain concatenation, so it must already end with a path separator.
    ''' </summary>
    Private Sub HelpMenuCheckForUpdates_Click(sender As System.Object, e As System.EventArgs) Handles HelpMenuCheckForUpdates.Click
        Dim Process As New Process
        If File.Exists(FileHelper.ProgramFolder + "bbcoreupgrade.exe") = True Then
            Process.Start(FileHelper.ProgramFolder + "bbcoreupgrade.exe", "")
            Me.Close()
        End If
    End Sub

    Private Sub ToolsMenuDisplayJobSummary_Click(sender As System.Object, e As System.EventArgs) Handles ToolsMenuDisplayJobSummary.Click
        frmDisplayJobSummary.ShowDialog()
    End Sub

#Region " Tools"
    Private Sub ToolsMenuDisplayDeviceStatus_Click(sender As System.Object, e As System.EventArgs) Handles ToolsMenuDisplayDeviceStatus.Click
        frmDisplayDeviceStatus.ShowDialog()
    End Sub

    Private Sub ToolsMenuDisplayMasterRecords_Click(sender As System.Object, e As System.EventArgs) Handles ToolsMenuDisplayMasterRecords.Click
        frmDisplayMasterRecord.ShowDialog()
    End Sub

    Private Sub ToolsMenuDisplayScoutRecords_Click(sender As System.Object, e As System.EventArgs) Handles ToolsMenuDisplayScoutRecords.Click
        frmDisplayScoutRecords.ShowDialog()
    End Sub


    ''' <summary>
    ''' The customer list is exported before launch so the external mapping program has current
    ''' customers to read. The program runs synchronously and blocks the UI thread until it exits.
    ''' Standard output is redirected and read to the end before WaitForExit; waiting first could
    ''' deadlock once the child fills the output pipe. Afterwards the job list is reloaded from the
    ''' database so the grid reflects any changes made while it ran.
    ''' </summary>
    Private Sub ToolsMenupHMappingOldpHSystem_Click(sender As System.Object, e As System.EventArgs) Handles ToolsMenupHMappingOldpHSystem.Click

        'Export Customer list for use in Addin.
        CustomerData.ExportCustomerListForAddIn()

        Dim myProcess As New Process
        myProcess.StartInfo.UseShellExecute = False
        myProcess.StartInfo.RedirectStandardOutput = True
        myProcess.StartInfo.FileName = FileHelper.ProgramFolder + "BlackBox_Core_pHMapping.exe"
        myProcess.Start()
        myProcess.StandardOutput.ReadToEnd()
        myProcess.WaitForExit()
        myProcess.Dispose()

        ' Both a missing field and a field with an empty Guid skip the reload.
        If CustomerStore.GetState.selectedField IsNot Nothing AndAlso CustomerStore.GetState.selectedField.Guid <> "" Then
            BBCoreWSHelper.GetListOfJobs(CustomerStore.GetState.selectedField.Guid)
            UpdateJobGrid()
        End If

    End Sub

    Private Sub ToolsMenupHMappingEditColours_Click(sender As System.Object, e As System.EventArgs) Handles ToolsMenupHMappingEditColours.Click
        frmConfigColorRange.ShowDialog()
    End Sub

    Private Sub ToolsMenupHMappingEditLimeProducts_Click(sender As System.Object, e As System.EventArgs) Handles ToolsMenupHMappingEditLimeProducts.Click
        frmLimeProducts.ShowDialog()
    End Sub
#End Region

#Region " Monitor Tracking"

    ''' <summary>
    ''' Runs on each timer tick. With a device selected, its Guid (the Device's Value) is resolved
    ''' to an index in CustomerData.Devices and handed to the tracking dialog, whose grid is
    ''' refreshed. MapHelper is updated on every tick. With no selection DeviceIndex stays -1, so
    ''' only the map is refreshed.
    ''' </summary>
    Private Sub timTracking_Tick(sender As System.Object, e As System.EventArgs) Handles timTracking.Tick
        Dim DeviceIndex As Integer = -1
        If lstDevices.SelectedIndex <> -1 Then
            Dim SelectedDevice As String = CType(lstDevices.SelectedItem, Device).Value
            DeviceIndex = CustomerData.FindDeviceIndexByGuid(SelectedDevice)
            frmTrackingData.SelectedDeviceGuid = SelectedDevice
            frmTrackingData.SelectedDeviceIndex = DeviceIndex

            frmTrackingData.UpdateDeviceInfoGrid()

        End If
        MapHelper.UpdateTrackingInfo(lstDevices, DeviceIndex)
    End Sub
    ''' <summary>
    ''' Index 0 of the combo means tracking off. Any other index turns it on.
    ''' </summary>
    Private Sub comTracking_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles comTracking.SelectedIndexChanged
        If comTracking.SelectedIndex = 0 Then
            'Tracking Off
            EndTracking()
        Else
            'Tracking On
            StartTracking()
        End If
    End Sub

    ''' <summary>
    ''' The map is refreshed once straight away with no device index, so the overlay appears without
    ''' waiting for the first tick. The tracking dialog is opened with the main form as owner.
    ''' </summary>
    Private Sub StartTracking()
        'Start Timer
        timTracking.Enabled = True
        MapHelper.UpdateTrackingInfo(lstDevices, -1)
        frmTrackingData.dialog.Open(Me)
    End Sub
    ''' <summary>
    ''' The timer is stopped before the overlay is cleared, so no later tick redraws it. Invalidate
    ''' forces the map to repaint without the removed overlay.
    ''' </summary>
    Private Sub EndTracking()
        timTracking.Enabled = False
        MapHelper.ClearTrackingOverlay()
        MapHelper.MainMap.Invalidate()
        'Close Tracking Dialog
        frmTrackingData.dialog.Close(True)
    End Sub

    Private Sub lstDevices_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstDevices.SelectedIndexChanged
        If lstDevices.SelectedIndex <> -1 Then
        End If
    End Sub

    ''' <summary>
    ''' The licence check is given the current device count, and the add dialog is shown only while
    ''' under the limit. The list is refreshed only when the dialog returns OK, and the default
    ''' instance is disposed afterwards.
    ''' </summary>
    Private Sub btnAddDevice_Click(sender As System.Object, e As System.EventArgs) Handles btnAddDevice.Click
        If License.CheckNumberOfDevices(CustomerData.Devices.Count) = False Then
            MsgBox("You have reached the maximum number of devices for your account. Please update your subscription to add more devices.")
        Else
            If frmAddDevice.ShowDialog = Windows.Forms.DialogResult.OK Then
                'DeviceAdded
                UpdateDeviceList()
            End If
            frmAddDevice.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' The device is looked up by Name here, while the tracking timer looks it up by Guid. Its
    ''' current values are copied into the edit dialog's properties before it is shown. The list is
    ''' rebuilt afterwards whatever the dialog result.
    ''' </summary>
    Private Sub btnEditDevice_Click(sender As System.Object, e As System.EventArgs) Handles btnEditDevice.Click
        If Me.lstDevices.SelectedIndex <> -1 Then
            Dim DeviceIndex As Integer = CustomerData.FindDeviceIndexByName(CType(lstDevices.SelectedItem, Device).Name)
            If DeviceIndex <> -1 Then
                frmEditDevice.DeviceName = CustomerData.Devices.Item(DeviceIndex).Name
                frmEditDevice.DeviceType = CustomerData.Devices.Item(DeviceIndex).DeviceType
                frmEditDevice.DeviceModel = CustomerData.Devices.Item(DeviceIndex).DeviceBlackBoxModel
                frmEditDevice.DeviceTracking = CustomerData.Devices.Item(DeviceIndex).TrackingEnabled
                frmEditDevice.DeviceGuid = CustomerData.Devices.Item(DeviceIndex).Guid
                frmEditDevice.ShowDialog()
                frmEditDevice.Dispose()
                UpdateDeviceList()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The list is refreshed only when DeleteDevice reports success, unlike the vehicle, implement
    ''' and operator deletes, which always refresh.
    ''' </summary>
    Private Sub btnDeleteDevice_Click(sender As System.Object, e As System.EventArgs) Handles btnDeleteDevice.Click
        If Me.lstDevices.SelectedIndex <> -1 Then
            If MsgBox("Are you sure you want to delete this device?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim DeviceIndex As Integer = CustomerData.FindDeviceIndexByName(CType(lstDevices.SelectedItem, Device).Name)
                If DeviceIndex <> -1 Then
                    If BBCoreWSHelper.DeleteDevice(CustomerData.Devices.Item(DeviceIndex).Guid) = True Then
                        UpdateDeviceList()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the device Guid is passed, and the dialog loads the files for it.
    ''' </summary>
    Private Sub btnViewDeviceFiles_Click(sender As System.Object, e As System.EventArgs) Handles btnViewDeviceFiles.Click
        If Me.lstDevices.SelectedIndex <> -1 Then
            Dim DeviceIndex As Integer = CustomerData.FindDeviceIndexByName(CType(lstDevices.SelectedItem, Device).Name)
            If DeviceIndex <> -1 Then
                frmViewDeviceFiles.SelectedDeviceGuid = CustomerData.Devices.Item(DeviceIndex).Guid
                frmViewDeviceFiles.ShowDialog()
            End If
        End If
    End Sub


#End Region

#Region " Organise"

#Region " Vehicle"

    ''' <summary>
    ''' The vehicle list is refreshed even if the add dialog was cancelled.
    ''' </summary>
    Private Sub btnAddVehicle_Click(sender As System.Object, e As System.EventArgs) Handles btnAddVehicle.Click
        frmAddVehicle.ShowDialog()
        'Need to update the list view
        UpdateVehicleList()
    End Sub

    ''' <summary>
    ''' The vehicle list holds plain strings, so the selected text is the name used to find the
    ''' record. The dialog gets Guid, name and registration, and the list is refreshed after any
    ''' result.
    ''' </summary>
    Private Sub btnEditVehicle_Click(sender As System.Object, e As System.EventArgs) Handles btnEditVehicle.Click
        If Me.lstVehicles.SelectedIndex <> -1 Then
            Dim VehicleIndex As Integer = CustomerData.FindVehicleIndexByName(CStr(lstVehicles.SelectedItem))
            If VehicleIndex <> -1 Then
                frmEditVehicle.VehicleGuid = CustomerData.Vehicles.Item(VehicleIndex).Guid
                frmEditVehicle.VehicleName = CustomerData.Vehicles.Item(VehicleIndex).Name
                frmEditVehicle.VehicleRegistration = CustomerData.Vehicles.Item(VehicleIndex).Registration
                frmEditVehicle.ShowDialog()
                UpdateVehicleList()
            End If
        End If
    End Sub

    ''' <summary>
    ''' DeleteVehicle's result is not checked, so the list is always rebuilt and simply shows
    ''' whatever the reload returns.
    ''' </summary>
    Private Sub btnDeleteVehicle_Click(sender As System.Object, e As System.EventArgs) Handles btnDeleteVehicle.Click
        If Me.lstVehicles.SelectedIndex <> -1 Then
            If MsgBox("Are you sure you want to delete this vehicle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim VehicleIndex As Integer = CustomerData.FindVehicleIndexByName(CStr(lstVehicles.SelectedItem))
                If VehicleIndex <> -1 Then
                    BBCoreWSHelper.DeleteVehicle(CustomerData.Vehicles.Item(VehicleIndex).Guid)
                    UpdateVehicleList()
                End If
            End If
        End If
    End Sub

#End Region

#Region " Implements"

    ''' <summary>
    ''' The implement list is refreshed whether or not an implement was added.
    ''' </summary>
    Private Sub btnAddImplement_Click(sender As System.Object, e As System.EventArgs) Handles btnAddImplement.Click
        frmAddImplement.ShowDialog()
        UpdateImplementList()
    End Sub

    ''' <summary>
    ''' Looks up the implement by its listed name and hands Guid, name, width and switch to the edit
    ''' dialog. The list is rebuilt after any result.
    ''' </summary>
    Private Sub btnEditImplement_Click(sender As System.Object, e As System.EventArgs) Handles btnEditImplement.Click
        If Me.lstImplements.SelectedIndex <> -1 Then
            Dim ImplementIndex As Integer = CustomerData.FindImplementIndexByName(CStr(lstImplements.SelectedItem))
            If ImplementIndex <> -1 Then
                frmEditImplement.ImplementGuid = CustomerData.ImplementList.Item(ImplementIndex).Guid
                frmEditImplement.ImplementName = CustomerData.ImplementList.Item(ImplementIndex).Name
                frmEditImplement.ImplementWidth = CustomerData.ImplementList.Item(ImplementIndex).Width
                frmEditImplement.ImplementSwitch = CustomerData.ImplementList.Item(ImplementIndex).Switch
                frmEditImplement.ShowDialog()
                UpdateImplementList()
            End If
        End If
    End Sub

    ''' <summary>
    ''' As with vehicles, the list is rebuilt after the delete call regardless of its outcome.
    ''' </summary>
    Private Sub btnDeleteImplement_Click(sender As System.Object, e As System.EventArgs) Handles btnDeleteImplement.Click
        If Me.lstImplements.SelectedIndex <> -1 Then
            If MsgBox("Are you sure you want to delete this implement?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim ImplementIndex As Integer = CustomerData.FindImplementIndexByName(CStr(lstImplements.SelectedItem))
                If ImplementIndex <> -1 Then
                    BBCoreWSHelper.DeleteImplement(CustomerData.ImplementList.Item(ImplementIndex).Guid)
                    UpdateImplementList()
                End If
            End If
        End If
    End Sub

#End Region

#Region " Operator"

    ''' <summary>
    ''' The operator list is refreshed whether or not an operator was added.
    ''' </summary>
    Private Sub btnAddOperator_Click(sender As System.Object, e As System.EventArgs) Handles btnAddOperator.Click
        frmAddOperator.ShowDialog()
        'Need to update the list view
        UpdateOperatorList()
    End Sub

    ''' <summary>
    ''' Only Guid and name are passed to the edit dialog for operators.
    ''' </summary>
    Private Sub btnEditOperator_Click(sender As System.Object, e As System.EventArgs) Handles btnEditOperator.Click
        If Me.lstOperators.SelectedIndex <> -1 Then
            Dim OperatorIndex As Integer = CustomerData.FindOperatorIndexByName(CStr(lstOperators.SelectedItem))
            If OperatorIndex <> -1 Then
                frmEditOperator.OperatorGuid = CustomerData.Operators.Item(OperatorIndex).guid
                frmEditOperator.OperatorName = CustomerData.Operators.Item(OperatorIndex).Name
                frmEditOperator.ShowDialog()
                UpdateOperatorList()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The operator list is rebuilt after the delete call regardless of its outcome.
    ''' </summary>
    Private Sub btnDeleteOperator_Click(sender As System.Object, e As System.EventArgs) Handles btnDeleteOperator.Click
        If Me.lstOperators.SelectedIndex <> -1 Then
            If MsgBox("Are you sure you want to delete this operator?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim OperatorIndex As Integer = CustomerData.FindOperatorIndexByName(CStr(lstOperators.SelectedItem))
                If OperatorIndex <> -1 Then
                    BBCoreWSHelper.DeleteOperator(CustomerData.Operators.Item(OperatorIndex).guid)
                    UpdateOperatorList()
                End If
            End If
        End If
    End Sub

#End Region

#End Region

#Region " Context Menus"
    ''' <summary>
    ''' Each farm menu item's Enabled state mirrors one licence check, so the menu must be updated
    ''' again after the licence state changes.
    ''' </summary>
    Public Sub UpdateFarmRightClickMenu()
        If License.CheckFieldManagement() = False Then
            'Turn off menu items
            Me.ctxFarmReportBoundary.Enabled = False
        Else
            'Turn on menu items
            Me.ctxFarmReportBoundary.Enabled = True
        End If
        If License.CheckpHMapping() = False Then
            Me.ctxFarmpH.Enabled = False
        Else
            Me.ctxFarmpH.Enabled = True
        End If
        If License.CheckPKMgpHMapping() = False Then
            Me.ctxFarmPKMgpH.Enabled = False
        Else
            Me.ctxFarmPKMgpH.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Order matters here: the pH block may disable Create Sample Plan, and the PKMgpH block can
    ''' turn it back on. With pH mapping unlicensed but PKMgpHUnlock true, the item ends up enabled.
    ''' Moving the pH block below would disable it again. This menu reads License.PKMgpHUnlock,
    ''' while the farm menu calls CheckPKMgpHMapping.
    ''' </summary>
    Public Sub UpdateFieldRightClickMenu()

        If License.CheckFieldManagement() = False Then
            Me.ctxFieldBoundaryMapping.Enabled = False
        Else
            Me.ctxFieldBoundaryMapping.Enabled = True
        End If

        If License.CheckpHMapping() = False Then
            Me.ctxFieldCreateSamplePlan.Enabled = False
            Me.ctxFieldpH.Enabled = False
        Else
            Me.ctxFieldCreateSamplePlan.Enabled = True
            Me.ctxFieldpH.Enabled = True
        End If

        If License.CheckSurfaceMapping() = False Then
            Me.ctxFieldSurfaceMapping.Enabled = False
        Else
            Me.ctxFieldSurfaceMapping.Enabled = True
        End If
        If License.PKMgpHUnlock = False Then
            Me.ctxFieldPKMgpH.Enabled = False
        Else
            Me.ctxFieldPKMgpH.Enabled = True
            Me.ctxFieldCreateSamplePlan.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' The selected customer's Guid tells the dialog which customer owns the new farm. The tree is
    ''' refreshed only on OK, and nothing happens when no customer is selected.
    ''' </summary>
    Private Sub ctxCustomerAddFarm_Click(sender As System.Object, e As System.EventArgs) Handles ctxCustomerAddFarm.Click
        ' Check if selected customer exists
        If CustomerStore.GetState.selectedCustomer IsNot Nothing Then
            frmAddFarm.SelectedCustomerGuid = CustomerStore.GetState.selectedCustomer.Guid
            If frmAddFarm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                'EXPAND tree item
                CustomerTree.UpdateTreeForCustomer(CustomerStore.GetState.selectedCustomer)
            End If
            frmAddFarm.Dispose()
        Else
            'No customer is selected

        End If
    End Sub

    ''' <summary>
    ''' Requires a selected farm, but the tree refresh after OK is done for the selected customer.
    ''' </summary>
    Private Sub ctxFarmAddField_Click(sender As System.Object, e As System.EventArgs) Handles ctxFarmAddField.Click
        If CustomerStore.GetState().selectedFarm IsNot Nothing Then
            If frmAddField.ShowDialog() = Windows.Forms.DialogResult.OK Then
                CustomerTree.UpdateTreeForCustomer(CustomerStore.GetState.selectedCustomer)
            End If
            frmAddField.Dispose()
        End If
    End Sub

    Private Sub ctxFieldDrawBoundary_Click(sender As System.Object, e As System.EventArgs) Handles ctxFieldBoundaryMapping.Click
        ' Mapping mode is set and old points are cleared before the dialog opens, so a previous
        ' boundary's points are not carried into the new one.
        NewBoundary.CurrentBoundaryMode = NewBoundaryMode.Mapping
        NewBoundary.ClearNewBoundaryPoints()
        MapHelper.MainMap.Cursor = Cursors.Cross

        Dim ZeroPoint As Point = MapHelper.MainMap.PointToScreen(New Point(0, 0))
        ZeroPoint = PointToClient(ZeroPoint)

        frmNewBoundary.dialog.Open(Me)

    End Sub


    Private Sub ctxFarmReportBoundary_Click(sender As System.Object, e As System.EventArgs) Handles ctxFarmReportBoundary.Click
        ' The report dialog starts from the map's current centre and zoom.
        FarmBoundaryReportDialog.Init(MapHelper.MainMap.ViewArea.LocationMiddle, MapHelper.MainMap.Zoom)
        FarmBoundaryReportDialog.dialog.Open()
        FarmBoundaryReportDialog.Dispose()
    End Sub
#End Region

#Region " Job Grid"

    ''' <summary>
    ''' The column order is fixed: 0 checkbox, 1 type, 2 layer, 3 operator, 4 date, 5 size, 6 Guid.
    ''' ResizeJobGrid and UpdateJobGrid address columns only by these indexes. The Guid column has
    ''' no header and is hidden when the grid is resized. Sorting on column 4 descending puts the
    ''' newest jobs first.
    ''' </summary>
    Private Sub SetupJobGrid()
        grdJobs.Columns.Clear()
        Dim chk As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn()
        grdJobs.Columns.Add(chk)
        chk.HeaderText = "Selected"
        chk.Name = "chk"
        grdJobs.Columns.Add("JobType", "Job Type")
        grdJobs.Columns.Add("LayerName", "Layer Name")
        grdJobs.Columns.Add("Operator", "Operator")
        grdJobs.Columns.Add("JobDate", "Job Date")
        grdJobs.Columns.Add("JobSize", "Job Size")
        grdJobs.Columns.Add("JobGuid", "")
        grdJobs.ColumnHeadersVisible = True
        grdJobs.RowHeadersVisible = False
        grdJobs.DefaultCellStyle.WrapMode = DataGridViewTriState.False
        grdJobs.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grdJobs.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        grdJobs.Sort(grdJobs.Columns(4), System.ComponentModel.ListSortDirection.Descending)
        ResizeJobGrid()
    End Sub

    Public Sub ResizeJobGrid()
        ' Under Mono the panel has no size while the Mapping tab is hidden: the grid keeps its own.
        If SplitContainer3.Panel2.Width > 0 Then
            ' The grid starts below the job toolbar and fills the rest of the panel.
            grdJobs.Top = toolJob.Height
            grdJobs.Height = SplitContainer3.Panel2.Height - toolJob.Height
            grdJobs.Width = SplitContainer3.Panel2.Width
        End If
        ' Columns exist only after SetupJobGrid, so this guard makes a resize before setup
        ' harmless. Widths are fractions of the grid width. For an 800-pixel grid: checkbox 60,
        ' the three text columns 200 each, and date and size 80 each.
        If grdJobs.Columns.Count > 0 Then
            grdJobs.Columns(0).Width = 60
            grdJobs.Columns(1).Width = grdJobs.Width * 0.25
            grdJobs.Columns(2).Width = grdJobs.Width * 0.25
            grdJobs.Columns(3).Width = grdJobs.Width * 0.25
            grdJobs.Columns(4).Width = grdJobs.Width * 0.1
            grdJobs.Columns(5).Width = grdJobs.Width * 0.1
            grdJobs.Columns(6).Visible = False

        End If
    End Sub

    ''' <summary>
    ''' With no field selected, the rows are cleared and the method returns before the toolbar
    ''' update. Otherwise the rows are rebuilt from CustomerData.Jobs, but only after SetupJobGrid
    ''' has created the columns.
    ''' </summary>
    Public Sub UpdateJobGrid()

        Dim addRow As Boolean = False
        Dim JobCount As Long = 0

        If CustomerStore.GetState.selectedField Is Nothing Then
            ' if jobs grid clear and end method
            grdJobs.Rows.Clear()
            Return
        End If


        If grdJobs.Columns.Count > 0 Then
            Try
                grdJobs.Rows.Clear()
                For jobIndex = 0 To CustomerData.Jobs.Count - 1
                    addRow = False
                    ' The sentinel date in SelectedJobDate means no date filter, so every job is
                    ' listed.
                    If SelectedJobDate = #1/1/1900# Then
                        addRow = True
                    End If

                    ' Otherwise a job is listed only if its end date matches. Round-tripping
                    ' EndOfJob through ToShortDateString and CDate drops the time. A job ending
                    ' mid-afternoon on the selected day becomes midnight of that day and matches.
                    ' Both operands of And are evaluated, so the conversion runs even when the
                    ' sentinel is set.
                    If (SelectedJobDate <> #1/1/1900# And SelectedJobDate = CDate(CustomerData.Jobs(jobIndex).EndOfJob.ToShortDateString)) Then
                        addRow = True
                    End If

                    If addRow Then
                        ' Job size is shown rounded to three decimals, so 12.34567 is shown as
                        ' 12.346.
                        Dim size As String = Math.Round(CustomerData.Jobs.Item(jobIndex).JobSize, 3).ToString

                        ' JobCount, not jobIndex, is the row index, because filtered-out jobs add
                        ' no row.
                        grdJobs.Rows.Add(1)

                        grdJobs.Rows(JobCount).Cells(0).Value = False
                        grdJobs.Rows(JobCount).Cells(1).Value = CustomerData.Jobs.Item(jobIndex).OperationType
                        grdJobs.Rows(JobCount).Cells(2).Value = CustomerData.Jobs.Item(jobIndex).LayerName
                        grdJobs.Rows(JobCount).Cells(3).Value = CustomerData.Jobs.Item(jobIndex).OperatorName
                        grdJobs.Rows(JobCount).Cells(4).Value = CustomerData.Jobs.Item(jobIndex).EndOfJob
                        grdJobs.Rows(JobCount).Cells(5).Value = size
                        ' The job Guid goes into hidden column 6, from which a row can be tied
                        ' back to its job.
                        grdJobs.Rows(JobCount).Cells(6).Value = CustomerData.Jobs.Item(jobIndex).Guid
                        JobCount += 1
                    End If
                Next

                ' Sorting is reapplied after the refill so rows stay newest first. The selection
                ' is cleared so no job appears chosen.
                grdJobs.Sort(grdJobs.Columns(4), System.ComponentModel.ListSortDirection.Descending)
                grdJobs.ClearSelection()

            Catch ex As Exception
                ' Logging disabled here as it throws when the controls no longer exist
            End Try
        End If

        UpdateJobToolBar()
    End Sub

#End Region

End Class
