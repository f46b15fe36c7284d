Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMenuNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMenuNewCustomer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.FileMenuImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMenuImportCSV = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMenuImportCSVBoundary = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMenuImportCSVSoilSamples = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMenuImportCSVPointData = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMenuImportCSVYieldData = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMenuImportConductivityData = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMenuImportGPSDataLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMenuImportShape = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMenuImportShapeBoundary = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMenuImportShapeMultiBoundary = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMenuImportShapePointData = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMenuImportShapeAsApplied = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMenuImportShapeVRT = New System.Windows.Forms.ToolStripMenuItem()
        Me.PatchworkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileImportPatchworkBBAFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConductivityDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileImportPatchworkBoundary = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileImportPatchworkConductivityData = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.FileMenuPrepareBlackBoxCard = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMenuSyncBlackBox = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMenuConvertUSBToAirMarine = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.FileMenuMappingOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMenuSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.FileMenuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsMenuCropSeason = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolsMenuDisplayJobSummary = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsMenuDisplayDeviceStatus = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsMenuDisplayMasterRecords = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsMenuDisplayScoutRecords = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolsMenuPHMapping = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsMenupHMappingEditColours = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsMenupHMappingEditLimeProducts = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsMenupHMappingOldpHSystem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolsMenuRestoreLocalData = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuCheckForUpdates = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.toolCustomer = New System.Windows.Forms.ToolStrip()
        Me.toolCustomerRefresh = New System.Windows.Forms.ToolStripButton()
        Me.toolCustomerClearAllSyncStatus = New System.Windows.Forms.ToolStripButton()
        Me.toolCustomerSearch = New System.Windows.Forms.ToolStripButton()
        Me.toolProcessInbox = New System.Windows.Forms.ToolStripButton()
        Me.toolSearchMap = New System.Windows.Forms.ToolStripButton()
        Me.treFarmFieldList = New System.Windows.Forms.TreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.tabDeviceMgt = New System.Windows.Forms.TabControl()
        Me.tabDevices = New System.Windows.Forms.TabPage()
        Me.lstDevices = New System.Windows.Forms.ListBox()
        Me.toolDevices = New System.Windows.Forms.ToolStrip()
        Me.btnAddDevice = New System.Windows.Forms.ToolStripButton()
        Me.btnEditDevice = New System.Windows.Forms.ToolStripButton()
        Me.btnDeleteDevice = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnDeviceSettings = New System.Windows.Forms.ToolStripButton()
        Me.btnViewDeviceFiles = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.comTracking = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnDeviceRequestLog = New System.Windows.Forms.ToolStripButton()
        Me.btnProcessScoutData = New System.Windows.Forms.ToolStripButton()
        Me.btnReadDeviceLastLogFile = New System.Windows.Forms.ToolStripButton()
        Me.btnProcessLocalData = New System.Windows.Forms.ToolStripButton()
        Me.tabVehicles = New System.Windows.Forms.TabPage()
        Me.lstVehicles = New System.Windows.Forms.ListBox()
        Me.toolVehicles = New System.Windows.Forms.ToolStrip()
        Me.btnAddVehicle = New System.Windows.Forms.ToolStripButton()
        Me.btnEditVehicle = New System.Windows.Forms.ToolStripButton()
        Me.btnDeleteVehicle = New System.Windows.Forms.ToolStripButton()
        Me.tabImplements = New System.Windows.Forms.TabPage()
        Me.lstImplements = New System.Windows.Forms.ListBox()
        Me.toolImplements = New System.Windows.Forms.ToolStrip()
        Me.btnAddImplement = New System.Windows.Forms.ToolStripButton()
        Me.btnEditImplement = New System.Windows.Forms.ToolStripButton()
        Me.btnDeleteImplement = New System.Windows.Forms.ToolStripButton()
        Me.tabOperators = New System.Windows.Forms.TabPage()
        Me.lstOperators = New System.Windows.Forms.ListBox()
        Me.toolOperators = New System.Windows.Forms.ToolStrip()
        Me.btnAddOperator = New System.Windows.Forms.ToolStripButton()
        Me.btnEditOperator = New System.Windows.Forms.ToolStripButton()
        Me.btnDeleteOperator = New System.Windows.Forms.ToolStripButton()
        Me.tabOperations = New System.Windows.Forms.TabPage()
        Me.lstJobTypes = New System.Windows.Forms.ListBox()
        Me.toolJobTypes = New System.Windows.Forms.ToolStrip()
        Me.btnAddJobType = New System.Windows.Forms.ToolStripButton()
        Me.btnEditJobType = New System.Windows.Forms.ToolStripButton()
        Me.btnDeleteJobType = New System.Windows.Forms.ToolStripButton()
        Me.tabNotes = New System.Windows.Forms.TabPage()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tabMap = New System.Windows.Forms.TabPage()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.toolJob = New System.Windows.Forms.ToolStrip()
        Me.toolJobSelectAll = New System.Windows.Forms.ToolStripButton()
        Me.toolJobSelectNone = New System.Windows.Forms.ToolStripButton()
        Me.toolJobPrintReport = New System.Windows.Forms.ToolStripButton()
        Me.toolJobEditDetails = New System.Windows.Forms.ToolStripButton()
        Me.toolJobMoveAllJobs = New System.Windows.Forms.ToolStripButton()
        Me.toolJobDeleteLayer = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolJobEditBoundaryPoints = New System.Windows.Forms.ToolStripButton()
        Me.toolJobCreateOffsetBoundary = New System.Windows.Forms.ToolStripButton()
        Me.toolJobCreateZoneOutlineFromBoundary = New System.Windows.Forms.ToolStripButton()
        Me.toolJobEditZoneMap = New System.Windows.Forms.ToolStripButton()
        Me.toolJobCreateSamplePlanFromZoneMap = New System.Windows.Forms.ToolStripButton()
        Me.toolJobEditSamplePlan = New System.Windows.Forms.ToolStripButton()
        Me.toolJobBuildConductivityMap = New System.Windows.Forms.ToolStripButton()
        Me.toolJobZoomLayer = New System.Windows.Forms.ToolStripButton()
        Me.toolJobExportToShape = New System.Windows.Forms.ToolStripButton()
        Me.toolJobExportToShapeJD = New System.Windows.Forms.ToolStripButton()
        Me.toolJobExportToKML = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolJobSyncLayer = New System.Windows.Forms.ToolStripButton()
        Me.toolJobCopyLayerToArchiveFolder = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolJobDateList = New System.Windows.Forms.ToolStripComboBox()
        Me.toolJobFilterMapData = New System.Windows.Forms.ToolStripButton()
        Me.grdJobs = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tabFieldRecords = New System.Windows.Forms.TabPage()
        Me.RecordingLayout = New BlackBoxCore.RecordingLayout()
        Me.tabDataExchange = New System.Windows.Forms.TabPage()
        Me.DataExchangeLayout = New BlackBoxCore.DataExchangeLayout()
        Me.tabReports = New System.Windows.Forms.TabPage()
        Me.ReportLayout = New BlackBoxCore.ReportLayout()
        Me.tabConfig = New System.Windows.Forms.TabPage()
        Me.ConfigView = New BlackBoxCore.ConfigView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.titleLabel = New System.Windows.Forms.Label()
        Me.timTracking = New System.Windows.Forms.Timer(Me.components)
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.ctxCustomer = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctxCustomerAddFarm = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxCustomerEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxCustomerDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxCustomerSync = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxFarm = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctxFarmAddField = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxFarmEditFarm = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxFarmDeleteFarm = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxFarmSync = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxFarmReportBoundary = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxFarmpH = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxFarmpHSummaryReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxFarmpHMapReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxFarmpHDetailReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxFarmPKMgpH = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxFarmPKMgpHSummaryReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxField = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctxFieldBoundaryMapping = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxFieldSurfaceMapping = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxFieldCreateSamplePlan = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxFieldpH = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxFieldpHEnterResults = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxFieldpHRerunReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxFieldpHDisplaySummaryRecords = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxFieldPKMgpH = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxFieldPKMgpHEnterResults = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxFieldPKMgpHDisplaySummaryRecords = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxFieldEditProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxFieldDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxFieldSync = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxFieldDeleteLocalStorage = New System.Windows.Forms.ToolStripMenuItem()
        Me.timStart = New System.Windows.Forms.Timer(Me.components)
        Me.openFile = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.saveFile = New System.Windows.Forms.SaveFileDialog()
        Me.Recording1 = New BlackBoxCore.RecordingWS.Recording()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.toolCustomer.SuspendLayout()
        Me.tabDeviceMgt.SuspendLayout()
        Me.tabDevices.SuspendLayout()
        Me.toolDevices.SuspendLayout()
        Me.tabVehicles.SuspendLayout()
        Me.toolVehicles.SuspendLayout()
        Me.tabImplements.SuspendLayout()
        Me.toolImplements.SuspendLayout()
        Me.tabOperators.SuspendLayout()
        Me.toolOperators.SuspendLayout()
        Me.tabOperations.SuspendLayout()
        Me.toolJobTypes.SuspendLayout()
        Me.tabMain.SuspendLayout()
        Me.tabMap.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.toolJob.SuspendLayout()
        CType(Me.grdJobs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabFieldRecords.SuspendLayout()
        Me.tabDataExchange.SuspendLayout()
        Me.tabReports.SuspendLayout()
        Me.tabConfig.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.ctxCustomer.SuspendLayout()
        Me.ctxFarm.SuspendLayout()
        Me.ctxField.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.EditMenu, Me.ToolsMenu, Me.HelpMenu})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1406, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuNew, Me.ToolStripMenuItem2, Me.FileMenuImport, Me.ToolStripMenuItem3, Me.FileMenuPrepareBlackBoxCard, Me.FileMenuSyncBlackBox, Me.FileMenuConvertUSBToAirMarine, Me.ToolStripMenuItem4, Me.FileMenuMappingOptions, Me.FileMenuSettings, Me.ToolStripMenuItem1, Me.FileMenuExit})
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Size = New System.Drawing.Size(37, 20)
        Me.FileMenu.Text = "&File"
        '
        'FileMenuNew
        '
        Me.FileMenuNew.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuNewCustomer})
        Me.FileMenuNew.Name = "FileMenuNew"
        Me.FileMenuNew.Size = New System.Drawing.Size(214, 22)
        Me.FileMenuNew.Text = "New"
        '
        'FileMenuNewCustomer
        '
        Me.FileMenuNewCustomer.Name = "FileMenuNewCustomer"
        Me.FileMenuNewCustomer.Size = New System.Drawing.Size(126, 22)
        Me.FileMenuNewCustomer.Text = "Customer"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(211, 6)
        '
        'FileMenuImport
        '
        Me.FileMenuImport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuImportCSV, Me.FileMenuImportShape, Me.PatchworkToolStripMenuItem})
        Me.FileMenuImport.Name = "FileMenuImport"
        Me.FileMenuImport.Size = New System.Drawing.Size(214, 22)
        Me.FileMenuImport.Text = "Import"
        '
        'FileMenuImportCSV
        '
        Me.FileMenuImportCSV.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuImportCSVBoundary, Me.FileMenuImportCSVSoilSamples, Me.FileMenuImportCSVPointData, Me.FileMenuImportCSVYieldData, Me.FileMenuImportConductivityData, Me.FileMenuImportGPSDataLog})
        Me.FileMenuImportCSV.Name = "FileMenuImportCSV"
        Me.FileMenuImportCSV.Size = New System.Drawing.Size(140, 22)
        Me.FileMenuImportCSV.Text = "CSV Text File"
        '
        'FileMenuImportCSVBoundary
        '
        Me.FileMenuImportCSVBoundary.Name = "FileMenuImportCSVBoundary"
        Me.FileMenuImportCSVBoundary.Size = New System.Drawing.Size(171, 22)
        Me.FileMenuImportCSVBoundary.Text = "Field Boundary"
        '
        'FileMenuImportCSVSoilSamples
        '
        Me.FileMenuImportCSVSoilSamples.Name = "FileMenuImportCSVSoilSamples"
        Me.FileMenuImportCSVSoilSamples.Size = New System.Drawing.Size(171, 22)
        Me.FileMenuImportCSVSoilSamples.Text = "Soil Sample Points"
        '
        'FileMenuImportCSVPointData
        '
        Me.FileMenuImportCSVPointData.Name = "FileMenuImportCSVPointData"
        Me.FileMenuImportCSVPointData.Size = New System.Drawing.Size(171, 22)
        Me.FileMenuImportCSVPointData.Text = "Point Data"
        '
        'FileMenuImportCSVYieldData
        '
        Me.FileMenuImportCSVYieldData.Name = "FileMenuImportCSVYieldData"
        Me.FileMenuImportCSVYieldData.Size = New System.Drawing.Size(171, 22)
        Me.FileMenuImportCSVYieldData.Text = "Yield Data"
        '
        'FileMenuImportConductivityData
        '
        Me.FileMenuImportConductivityData.Name = "FileMenuImportConductivityData"
        Me.FileMenuImportConductivityData.Size = New System.Drawing.Size(171, 22)
        Me.FileMenuImportConductivityData.Text = "Conductivity Data"
        '
        'FileMenuImportGPSDataLog
        '
        Me.FileMenuImportGPSDataLog.Name = "FileMenuImportGPSDataLog"
        Me.FileMenuImportGPSDataLog.Size = New System.Drawing.Size(171, 22)
        Me.FileMenuImportGPSDataLog.Text = "GPS Data Log"
        '
        'FileMenuImportShape
        '
        Me.FileMenuImportShape.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuImportShapeBoundary, Me.FileMenuImportShapeMultiBoundary, Me.FileMenuImportShapePointData, Me.FileMenuImportShapeAsApplied, Me.FileMenuImportShapeVRT})
        Me.FileMenuImportShape.Name = "FileMenuImportShape"
        Me.FileMenuImportShape.Size = New System.Drawing.Size(140, 22)
        Me.FileMenuImportShape.Text = "Shape File"
        '
        'FileMenuImportShapeBoundary
        '
        Me.FileMenuImportShapeBoundary.Name = "FileMenuImportShapeBoundary"
        Me.FileMenuImportShapeBoundary.Size = New System.Drawing.Size(213, 22)
        Me.FileMenuImportShapeBoundary.Text = "Field Boundary / Polygons"
        '
        'FileMenuImportShapeMultiBoundary
        '
        Me.FileMenuImportShapeMultiBoundary.Name = "FileMenuImportShapeMultiBoundary"
        Me.FileMenuImportShapeMultiBoundary.Size = New System.Drawing.Size(213, 22)
        Me.FileMenuImportShapeMultiBoundary.Text = "Multi Field Boundary"
        '
        'FileMenuImportShapePointData
        '
        Me.FileMenuImportShapePointData.Name = "FileMenuImportShapePointData"
        Me.FileMenuImportShapePointData.Size = New System.Drawing.Size(213, 22)
        Me.FileMenuImportShapePointData.Text = "Point Data"
        '
        'FileMenuImportShapeAsApplied
        '
        Me.FileMenuImportShapeAsApplied.Name = "FileMenuImportShapeAsApplied"
        Me.FileMenuImportShapeAsApplied.Size = New System.Drawing.Size(213, 22)
        Me.FileMenuImportShapeAsApplied.Text = "As Applied"
        '
        'FileMenuImportShapeVRT
        '
        Me.FileMenuImportShapeVRT.Name = "FileMenuImportShapeVRT"
        Me.FileMenuImportShapeVRT.Size = New System.Drawing.Size(213, 22)
        Me.FileMenuImportShapeVRT.Text = "VRT"
        '
        'PatchworkToolStripMenuItem
        '
        Me.PatchworkToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileImportPatchworkBBAFile, Me.ConductivityDataToolStripMenuItem})
        Me.PatchworkToolStripMenuItem.Name = "PatchworkToolStripMenuItem"
        Me.PatchworkToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.PatchworkToolStripMenuItem.Text = "Patchwork"
        '
        'FileImportPatchworkBBAFile
        '
        Me.FileImportPatchworkBBAFile.Name = "FileImportPatchworkBBAFile"
        Me.FileImportPatchworkBBAFile.Size = New System.Drawing.Size(117, 22)
        Me.FileImportPatchworkBBAFile.Text = "BBA File"
        '
        'ConductivityDataToolStripMenuItem
        '
        Me.ConductivityDataToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileImportPatchworkBoundary, Me.FileImportPatchworkConductivityData})
        Me.ConductivityDataToolStripMenuItem.Name = "ConductivityDataToolStripMenuItem"
        Me.ConductivityDataToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.ConductivityDataToolStripMenuItem.Text = "PWXML"
        '
        'FileImportPatchworkBoundary
        '
        Me.FileImportPatchworkBoundary.Name = "FileImportPatchworkBoundary"
        Me.FileImportPatchworkBoundary.Size = New System.Drawing.Size(169, 22)
        Me.FileImportPatchworkBoundary.Text = "Boundary"
        '
        'FileImportPatchworkConductivityData
        '
        Me.FileImportPatchworkConductivityData.Name = "FileImportPatchworkConductivityData"
        Me.FileImportPatchworkConductivityData.Size = New System.Drawing.Size(169, 22)
        Me.FileImportPatchworkConductivityData.Text = "Conductivity Data"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(211, 6)
        '
        'FileMenuPrepareBlackBoxCard
        '
        Me.FileMenuPrepareBlackBoxCard.Name = "FileMenuPrepareBlackBoxCard"
        Me.FileMenuPrepareBlackBoxCard.Size = New System.Drawing.Size(214, 22)
        Me.FileMenuPrepareBlackBoxCard.Text = "Prepare BlackBox Card"
        '
        'FileMenuSyncBlackBox
        '
        Me.FileMenuSyncBlackBox.Name = "FileMenuSyncBlackBox"
        Me.FileMenuSyncBlackBox.Size = New System.Drawing.Size(214, 22)
        Me.FileMenuSyncBlackBox.Text = "Sync BlackBox"
        '
        'FileMenuConvertUSBToAirMarine
        '
        Me.FileMenuConvertUSBToAirMarine.Name = "FileMenuConvertUSBToAirMarine"
        Me.FileMenuConvertUSBToAirMarine.Size = New System.Drawing.Size(214, 22)
        Me.FileMenuConvertUSBToAirMarine.Text = "Convert USB to Air/Marine"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(211, 6)
        '
        'FileMenuMappingOptions
        '
        Me.FileMenuMappingOptions.Name = "FileMenuMappingOptions"
        Me.FileMenuMappingOptions.Size = New System.Drawing.Size(214, 22)
        Me.FileMenuMappingOptions.Text = "Mapping Options"
        '
        'FileMenuSettings
        '
        Me.FileMenuSettings.Name = "FileMenuSettings"
        Me.FileMenuSettings.Size = New System.Drawing.Size(214, 22)
        Me.FileMenuSettings.Text = "S&ettings"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(211, 6)
        '
        'FileMenuExit
        '
        Me.FileMenuExit.Name = "FileMenuExit"
        Me.FileMenuExit.Size = New System.Drawing.Size(214, 22)
        Me.FileMenuExit.Text = "E&xit"
        '
        'EditMenu
        '
        Me.EditMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditMenuCopy})
        Me.EditMenu.Name = "EditMenu"
        Me.EditMenu.Size = New System.Drawing.Size(39, 20)
        Me.EditMenu.Text = "&Edit"
        '
        'EditMenuCopy
        '
        Me.EditMenuCopy.Name = "EditMenuCopy"
        Me.EditMenuCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.EditMenuCopy.Size = New System.Drawing.Size(240, 22)
        Me.EditMenuCopy.Text = "&Copy map to Clipboard"
        '
        'ToolsMenu
        '
        Me.ToolsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolsMenuCropSeason, Me.ToolStripSeparator6, Me.ToolsMenuDisplayJobSummary, Me.ToolsMenuDisplayDeviceStatus, Me.ToolsMenuDisplayMasterRecords, Me.ToolsMenuDisplayScoutRecords, Me.ToolStripMenuItem9, Me.ToolsMenuPHMapping, Me.ToolStripMenuItem15, Me.ToolsMenuRestoreLocalData})
        Me.ToolsMenu.Name = "ToolsMenu"
        Me.ToolsMenu.Size = New System.Drawing.Size(46, 20)
        Me.ToolsMenu.Text = "Tools"
        '
        'ToolsMenuCropSeason
        '
        Me.ToolsMenuCropSeason.Name = "ToolsMenuCropSeason"
        Me.ToolsMenuCropSeason.Size = New System.Drawing.Size(196, 22)
        Me.ToolsMenuCropSeason.Text = "Crop Seasons"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(193, 6)
        '
        'ToolsMenuDisplayJobSummary
        '
        Me.ToolsMenuDisplayJobSummary.Name = "ToolsMenuDisplayJobSummary"
        Me.ToolsMenuDisplayJobSummary.Size = New System.Drawing.Size(196, 22)
        Me.ToolsMenuDisplayJobSummary.Text = "Display Job Summary"
        '
        'ToolsMenuDisplayDeviceStatus
        '
        Me.ToolsMenuDisplayDeviceStatus.Name = "ToolsMenuDisplayDeviceStatus"
        Me.ToolsMenuDisplayDeviceStatus.Size = New System.Drawing.Size(196, 22)
        Me.ToolsMenuDisplayDeviceStatus.Text = "Display Device Status"
        '
        'ToolsMenuDisplayMasterRecords
        '
        Me.ToolsMenuDisplayMasterRecords.Name = "ToolsMenuDisplayMasterRecords"
        Me.ToolsMenuDisplayMasterRecords.Size = New System.Drawing.Size(196, 22)
        Me.ToolsMenuDisplayMasterRecords.Text = "Display Master Records"
        '
        'ToolsMenuDisplayScoutRecords
        '
        Me.ToolsMenuDisplayScoutRecords.Name = "ToolsMenuDisplayScoutRecords"
        Me.ToolsMenuDisplayScoutRecords.Size = New System.Drawing.Size(196, 22)
        Me.ToolsMenuDisplayScoutRecords.Text = "Display Scout Records"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(193, 6)
        '
        'ToolsMenuPHMapping
        '
        Me.ToolsMenuPHMapping.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolsMenupHMappingEditColours, Me.ToolsMenupHMappingEditLimeProducts, Me.ToolsMenupHMappingOldpHSystem})
        Me.ToolsMenuPHMapping.Name = "ToolsMenuPHMapping"
        Me.ToolsMenuPHMapping.Size = New System.Drawing.Size(196, 22)
        Me.ToolsMenuPHMapping.Text = "pH Mapping"
        '
        'ToolsMenupHMappingEditColours
        '
        Me.ToolsMenupHMappingEditColours.Name = "ToolsMenupHMappingEditColours"
        Me.ToolsMenupHMappingEditColours.Size = New System.Drawing.Size(204, 22)
        Me.ToolsMenupHMappingEditColours.Text = "Edit Colours"
        '
        'ToolsMenupHMappingEditLimeProducts
        '
        Me.ToolsMenupHMappingEditLimeProducts.Name = "ToolsMenupHMappingEditLimeProducts"
        Me.ToolsMenupHMappingEditLimeProducts.Size = New System.Drawing.Size(204, 22)
        Me.ToolsMenupHMappingEditLimeProducts.Text = "Edit Lime Products"
        '
        'ToolsMenupHMappingOldpHSystem
        '
        Me.ToolsMenupHMappingOldpHSystem.Name = "ToolsMenupHMappingOldpHSystem"
        Me.ToolsMenupHMappingOldpHSystem.Size = New System.Drawing.Size(204, 22)
        Me.ToolsMenupHMappingOldpHSystem.Text = "Old pH Mapping System"
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(193, 6)
        '
        'ToolsMenuRestoreLocalData
        '
        Me.ToolsMenuRestoreLocalData.Enabled = False
        Me.ToolsMenuRestoreLocalData.Name = "ToolsMenuRestoreLocalData"
        Me.ToolsMenuRestoreLocalData.Size = New System.Drawing.Size(196, 22)
        Me.ToolsMenuRestoreLocalData.Text = "Restore Local Data"
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpMenuAbout, Me.HelpMenuCheckForUpdates})
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Size = New System.Drawing.Size(44, 20)
        Me.HelpMenu.Text = "Help"
        '
        'HelpMenuAbout
        '
        Me.HelpMenuAbout.Name = "HelpMenuAbout"
        Me.HelpMenuAbout.Size = New System.Drawing.Size(170, 22)
        Me.HelpMenuAbout.Text = "About"
        '
        'HelpMenuCheckForUpdates
        '
        Me.HelpMenuCheckForUpdates.Name = "HelpMenuCheckForUpdates"
        Me.HelpMenuCheckForUpdates.Size = New System.Drawing.Size(170, 22)
        Me.HelpMenuCheckForUpdates.Text = "Check for updates"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 733)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1406, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 24)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.tabMain)
        Me.SplitContainer1.Size = New System.Drawing.Size(1406, 709)
        Me.SplitContainer1.SplitterDistance = 308
        Me.SplitContainer1.TabIndex = 2
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.toolCustomer)
        Me.SplitContainer2.Panel1.Controls.Add(Me.treFarmFieldList)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.tabDeviceMgt)
        Me.SplitContainer2.Size = New System.Drawing.Size(308, 709)
        Me.SplitContainer2.SplitterDistance = 495
        Me.SplitContainer2.TabIndex = 0
        '
        'toolCustomer
        '
        Me.toolCustomer.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.toolCustomer.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolCustomerRefresh, Me.toolCustomerClearAllSyncStatus, Me.toolCustomerSearch, Me.toolProcessInbox, Me.toolSearchMap})
        Me.toolCustomer.Location = New System.Drawing.Point(0, 0)
        Me.toolCustomer.Name = "toolCustomer"
        Me.toolCustomer.Size = New System.Drawing.Size(308, 27)
        Me.toolCustomer.TabIndex = 1
        Me.toolCustomer.Text = "ToolStrip1"
        '
        'toolCustomerRefresh
        '
        Me.toolCustomerRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolCustomerRefresh.Image = My.Resources.Resources.icon_refresh_128
        Me.toolCustomerRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolCustomerRefresh.Name = "toolCustomerRefresh"
        Me.toolCustomerRefresh.Size = New System.Drawing.Size(24, 24)
        Me.toolCustomerRefresh.Text = "Refresh Tree"
        '
        'toolCustomerClearAllSyncStatus
        '
        Me.toolCustomerClearAllSyncStatus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolCustomerClearAllSyncStatus.Image = CType(resources.GetObject("toolCustomerClearAllSyncStatus.Image"), System.Drawing.Image)
        Me.toolCustomerClearAllSyncStatus.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolCustomerClearAllSyncStatus.Name = "toolCustomerClearAllSyncStatus"
        Me.toolCustomerClearAllSyncStatus.Size = New System.Drawing.Size(24, 24)
        Me.toolCustomerClearAllSyncStatus.Text = "Clear the sync status for all customers"
        '
        'toolCustomerSearch
        '
        Me.toolCustomerSearch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolCustomerSearch.Image = My.Resources.Resources.search
        Me.toolCustomerSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolCustomerSearch.Name = "toolCustomerSearch"
        Me.toolCustomerSearch.Size = New System.Drawing.Size(24, 24)
        Me.toolCustomerSearch.Text = "ToolStripButton1"
        Me.toolCustomerSearch.ToolTipText = "Search Customer"
        '
        'toolProcessInbox
        '
        Me.toolProcessInbox.BackColor = System.Drawing.Color.Lime
        Me.toolProcessInbox.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.toolProcessInbox.Image = CType(resources.GetObject("toolProcessInbox.Image"), System.Drawing.Image)
        Me.toolProcessInbox.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolProcessInbox.Name = "toolProcessInbox"
        Me.toolProcessInbox.Size = New System.Drawing.Size(101, 24)
        Me.toolProcessInbox.Text = "Process Inbox (0)"
        Me.toolProcessInbox.ToolTipText = "Process Inbox on WebTrack3"
        '
        'toolSearchMap
        '
        Me.toolSearchMap.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.toolSearchMap.Image = CType(resources.GetObject("toolSearchMap.Image"), System.Drawing.Image)
        Me.toolSearchMap.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolSearchMap.Name = "toolSearchMap"
        Me.toolSearchMap.Size = New System.Drawing.Size(73, 24)
        Me.toolSearchMap.Text = "Search Map"
        '
        'treFarmFieldList
        '
        Me.treFarmFieldList.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.treFarmFieldList.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.treFarmFieldList.HideSelection = False
        Me.treFarmFieldList.ImageIndex = 0
        Me.treFarmFieldList.ImageList = Me.ImageList1
        Me.treFarmFieldList.Location = New System.Drawing.Point(0, 138)
        Me.treFarmFieldList.Name = "treFarmFieldList"
        Me.treFarmFieldList.SelectedImageIndex = 0
        Me.treFarmFieldList.Size = New System.Drawing.Size(308, 357)
        Me.treFarmFieldList.TabIndex = 0
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "customer.bmp")
        Me.ImageList1.Images.SetKeyName(1, "fh.bmp")
        Me.ImageList1.Images.SetKeyName(2, "fn.bmp")
        Me.ImageList1.Images.SetKeyName(3, "customer-sync.bmp")
        Me.ImageList1.Images.SetKeyName(4, "fh-sync.bmp")
        Me.ImageList1.Images.SetKeyName(5, "fn-sync.bmp")
        '
        'tabDeviceMgt
        '
        Me.tabDeviceMgt.Controls.Add(Me.tabDevices)
        Me.tabDeviceMgt.Controls.Add(Me.tabVehicles)
        Me.tabDeviceMgt.Controls.Add(Me.tabImplements)
        Me.tabDeviceMgt.Controls.Add(Me.tabOperators)
        Me.tabDeviceMgt.Controls.Add(Me.tabOperations)
        Me.tabDeviceMgt.Controls.Add(Me.tabNotes)
        Me.tabDeviceMgt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabDeviceMgt.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.tabDeviceMgt.Location = New System.Drawing.Point(0, 0)
        Me.tabDeviceMgt.Name = "tabDeviceMgt"
        Me.tabDeviceMgt.SelectedIndex = 0
        Me.tabDeviceMgt.Size = New System.Drawing.Size(308, 210)
        Me.tabDeviceMgt.TabIndex = 1
        '
        'tabDevices
        '
        Me.tabDevices.Controls.Add(Me.lstDevices)
        Me.tabDevices.Controls.Add(Me.toolDevices)
        Me.tabDevices.Location = New System.Drawing.Point(4, 25)
        Me.tabDevices.Name = "tabDevices"
        Me.tabDevices.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDevices.Size = New System.Drawing.Size(300, 181)
        Me.tabDevices.TabIndex = 2
        Me.tabDevices.Text = "Devices"
        Me.tabDevices.UseVisualStyleBackColor = True
        '
        'lstDevices
        '
        Me.lstDevices.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lstDevices.FormattingEnabled = True
        Me.lstDevices.ItemHeight = 16
        Me.lstDevices.Location = New System.Drawing.Point(3, 62)
        Me.lstDevices.Name = "lstDevices"
        Me.lstDevices.Size = New System.Drawing.Size(294, 116)
        Me.lstDevices.TabIndex = 1
        '
        'toolDevices
        '
        Me.toolDevices.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.toolDevices.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAddDevice, Me.btnEditDevice, Me.btnDeleteDevice, Me.ToolStripSeparator1, Me.btnDeviceSettings, Me.btnViewDeviceFiles, Me.ToolStripSeparator7, Me.ToolStripLabel1, Me.comTracking, Me.ToolStripSeparator2, Me.btnDeviceRequestLog, Me.btnProcessScoutData, Me.btnReadDeviceLastLogFile, Me.btnProcessLocalData})
        Me.toolDevices.Location = New System.Drawing.Point(3, 3)
        Me.toolDevices.Name = "toolDevices"
        Me.toolDevices.Size = New System.Drawing.Size(294, 27)
        Me.toolDevices.TabIndex = 0
        Me.toolDevices.Text = "ToolStrip1"
        '
        'btnAddDevice
        '
        Me.btnAddDevice.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAddDevice.Image = My.Resources.Resources.Add
        Me.btnAddDevice.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAddDevice.Name = "btnAddDevice"
        Me.btnAddDevice.Size = New System.Drawing.Size(24, 24)
        Me.btnAddDevice.Text = "Add New Device"
        Me.btnAddDevice.ToolTipText = "Add New Device"
        '
        'btnEditDevice
        '
        Me.btnEditDevice.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEditDevice.Image = My.Resources.Resources.Edit
        Me.btnEditDevice.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditDevice.Name = "btnEditDevice"
        Me.btnEditDevice.Size = New System.Drawing.Size(24, 24)
        Me.btnEditDevice.Text = "Edit Device"
        '
        'btnDeleteDevice
        '
        Me.btnDeleteDevice.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDeleteDevice.Image = My.Resources.Resources.Delete
        Me.btnDeleteDevice.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDeleteDevice.Name = "btnDeleteDevice"
        Me.btnDeleteDevice.Size = New System.Drawing.Size(24, 24)
        Me.btnDeleteDevice.Text = "Delete Device"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 27)
        '
        'btnDeviceSettings
        '
        Me.btnDeviceSettings.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDeviceSettings.Image = My.Resources.Resources.Settings
        Me.btnDeviceSettings.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDeviceSettings.Name = "btnDeviceSettings"
        Me.btnDeviceSettings.Size = New System.Drawing.Size(24, 24)
        Me.btnDeviceSettings.Text = "Edit Device Settings"
        '
        'btnViewDeviceFiles
        '
        Me.btnViewDeviceFiles.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnViewDeviceFiles.Image = CType(resources.GetObject("btnViewDeviceFiles.Image"), System.Drawing.Image)
        Me.btnViewDeviceFiles.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnViewDeviceFiles.Name = "btnViewDeviceFiles"
        Me.btnViewDeviceFiles.Size = New System.Drawing.Size(34, 24)
        Me.btnViewDeviceFiles.Text = "Files"
        Me.btnViewDeviceFiles.ToolTipText = "View files ready for download for this device"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 27)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(34, 24)
        Me.ToolStripLabel1.Text = "Track"
        '
        'comTracking
        '
        Me.comTracking.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comTracking.Items.AddRange(New Object() {"Off", "On"})
        Me.comTracking.Name = "comTracking"
        Me.comTracking.Size = New System.Drawing.Size(75, 27)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 27)
        '
        'btnDeviceRequestLog
        '
        Me.btnDeviceRequestLog.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnDeviceRequestLog.Image = CType(resources.GetObject("btnDeviceRequestLog.Image"), System.Drawing.Image)
        Me.btnDeviceRequestLog.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDeviceRequestLog.Name = "btnDeviceRequestLog"
        Me.btnDeviceRequestLog.Size = New System.Drawing.Size(52, 19)
        Me.btnDeviceRequestLog.Text = "Get Log"
        Me.btnDeviceRequestLog.ToolTipText = "Request a log file from this device"
        '
        'btnProcessScoutData
        '
        Me.btnProcessScoutData.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnProcessScoutData.Image = CType(resources.GetObject("btnProcessScoutData.Image"), System.Drawing.Image)
        Me.btnProcessScoutData.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnProcessScoutData.Name = "btnProcessScoutData"
        Me.btnProcessScoutData.Size = New System.Drawing.Size(51, 19)
        Me.btnProcessScoutData.Text = "Process"
        Me.btnProcessScoutData.ToolTipText = "Process the data already uploaded for this device"
        '
        'btnReadDeviceLastLogFile
        '
        Me.btnReadDeviceLastLogFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnReadDeviceLastLogFile.Image = CType(resources.GetObject("btnReadDeviceLastLogFile.Image"), System.Drawing.Image)
        Me.btnReadDeviceLastLogFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnReadDeviceLastLogFile.Name = "btnReadDeviceLastLogFile"
        Me.btnReadDeviceLastLogFile.Size = New System.Drawing.Size(55, 19)
        Me.btnReadDeviceLastLogFile.Text = "Last Log"
        Me.btnReadDeviceLastLogFile.ToolTipText = "Read the last log file and display"
        '
        'btnProcessLocalData
        '
        Me.btnProcessLocalData.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnProcessLocalData.Image = CType(resources.GetObject("btnProcessLocalData.Image"), System.Drawing.Image)
        Me.btnProcessLocalData.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnProcessLocalData.Name = "btnProcessLocalData"
        Me.btnProcessLocalData.Size = New System.Drawing.Size(109, 19)
        Me.btnProcessLocalData.Text = "Process Local Data"
        '
        'tabVehicles
        '
        Me.tabVehicles.Controls.Add(Me.lstVehicles)
        Me.tabVehicles.Controls.Add(Me.toolVehicles)
        Me.tabVehicles.Location = New System.Drawing.Point(4, 25)
        Me.tabVehicles.Name = "tabVehicles"
        Me.tabVehicles.Padding = New System.Windows.Forms.Padding(3)
        Me.tabVehicles.Size = New System.Drawing.Size(300, 181)
        Me.tabVehicles.TabIndex = 1
        Me.tabVehicles.Text = "Vehicles"
        Me.tabVehicles.UseVisualStyleBackColor = True
        '
        'lstVehicles
        '
        Me.lstVehicles.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lstVehicles.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.lstVehicles.FormattingEnabled = True
        Me.lstVehicles.ItemHeight = 16
        Me.lstVehicles.Location = New System.Drawing.Point(3, 94)
        Me.lstVehicles.Name = "lstVehicles"
        Me.lstVehicles.Size = New System.Drawing.Size(294, 84)
        Me.lstVehicles.TabIndex = 2
        '
        'toolVehicles
        '
        Me.toolVehicles.BackColor = System.Drawing.Color.Transparent
        Me.toolVehicles.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.toolVehicles.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAddVehicle, Me.btnEditVehicle, Me.btnDeleteVehicle})
        Me.toolVehicles.Location = New System.Drawing.Point(3, 3)
        Me.toolVehicles.Name = "toolVehicles"
        Me.toolVehicles.Size = New System.Drawing.Size(294, 27)
        Me.toolVehicles.TabIndex = 3
        Me.toolVehicles.Text = "ToolStrip1"
        '
        'btnAddVehicle
        '
        Me.btnAddVehicle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAddVehicle.Image = My.Resources.Resources.Add
        Me.btnAddVehicle.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAddVehicle.Name = "btnAddVehicle"
        Me.btnAddVehicle.Size = New System.Drawing.Size(24, 24)
        Me.btnAddVehicle.Text = "ToolStripButton1"
        Me.btnAddVehicle.ToolTipText = "Add Vehicle"
        '
        'btnEditVehicle
        '
        Me.btnEditVehicle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEditVehicle.Image = My.Resources.Resources.Edit
        Me.btnEditVehicle.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditVehicle.Name = "btnEditVehicle"
        Me.btnEditVehicle.Size = New System.Drawing.Size(24, 24)
        Me.btnEditVehicle.Text = "ToolStripButton1"
        Me.btnEditVehicle.ToolTipText = "Edit Vehicle"
        '
        'btnDeleteVehicle
        '
        Me.btnDeleteVehicle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDeleteVehicle.Image = My.Resources.Resources.Delete
        Me.btnDeleteVehicle.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDeleteVehicle.Name = "btnDeleteVehicle"
        Me.btnDeleteVehicle.Size = New System.Drawing.Size(24, 24)
        Me.btnDeleteVehicle.Text = "ToolStripButton1"
        Me.btnDeleteVehicle.ToolTipText = "Delete Vehicle"
        '
        'tabImplements
        '
        Me.tabImplements.Controls.Add(Me.lstImplements)
        Me.tabImplements.Controls.Add(Me.toolImplements)
        Me.tabImplements.Location = New System.Drawing.Point(4, 25)
        Me.tabImplements.Name = "tabImplements"
        Me.tabImplements.Padding = New System.Windows.Forms.Padding(3)
        Me.tabImplements.Size = New System.Drawing.Size(300, 181)
        Me.tabImplements.TabIndex = 3
        Me.tabImplements.Text = "Implements"
        Me.tabImplements.UseVisualStyleBackColor = True
        '
        'lstImplements
        '
        Me.lstImplements.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lstImplements.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.lstImplements.FormattingEnabled = True
        Me.lstImplements.ItemHeight = 16
        Me.lstImplements.Location = New System.Drawing.Point(3, 94)
        Me.lstImplements.Name = "lstImplements"
        Me.lstImplements.Size = New System.Drawing.Size(294, 84)
        Me.lstImplements.TabIndex = 4
        '
        'toolImplements
        '
        Me.toolImplements.BackColor = System.Drawing.Color.Transparent
        Me.toolImplements.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.toolImplements.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAddImplement, Me.btnEditImplement, Me.btnDeleteImplement})
        Me.toolImplements.Location = New System.Drawing.Point(3, 3)
        Me.toolImplements.Name = "toolImplements"
        Me.toolImplements.Size = New System.Drawing.Size(294, 27)
        Me.toolImplements.TabIndex = 5
        Me.toolImplements.Text = "ToolStrip1"
        '
        'btnAddImplement
        '
        Me.btnAddImplement.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAddImplement.Image = My.Resources.Resources.Add
        Me.btnAddImplement.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAddImplement.Name = "btnAddImplement"
        Me.btnAddImplement.Size = New System.Drawing.Size(24, 24)
        Me.btnAddImplement.Text = "ToolStripButton1"
        Me.btnAddImplement.ToolTipText = "Add Implement"
        '
        'btnEditImplement
        '
        Me.btnEditImplement.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEditImplement.Image = My.Resources.Resources.Edit
        Me.btnEditImplement.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditImplement.Name = "btnEditImplement"
        Me.btnEditImplement.Size = New System.Drawing.Size(24, 24)
        Me.btnEditImplement.Text = "ToolStripButton1"
        Me.btnEditImplement.ToolTipText = "Edit Implement"
        '
        'btnDeleteImplement
        '
        Me.btnDeleteImplement.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDeleteImplement.Image = My.Resources.Resources.Delete
        Me.btnDeleteImplement.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDeleteImplement.Name = "btnDeleteImplement"
        Me.btnDeleteImplement.Size = New System.Drawing.Size(24, 24)
        Me.btnDeleteImplement.Text = "ToolStripButton1"
        Me.btnDeleteImplement.ToolTipText = "Delete Implement"
        '
        'tabOperators
        '
        Me.tabOperators.Controls.Add(Me.lstOperators)
        Me.tabOperators.Controls.Add(Me.toolOperators)
        Me.tabOperators.Location = New System.Drawing.Point(4, 25)
        Me.tabOperators.Name = "tabOperators"
        Me.tabOperators.Padding = New System.Windows.Forms.Padding(3)
        Me.tabOperators.Size = New System.Drawing.Size(300, 181)
        Me.tabOperators.TabIndex = 4
        Me.tabOperators.Text = "Operators"
        Me.tabOperators.UseVisualStyleBackColor = True
        '
        'lstOperators
        '
        Me.lstOperators.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lstOperators.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.lstOperators.FormattingEnabled = True
        Me.lstOperators.ItemHeight = 16
        Me.lstOperators.Location = New System.Drawing.Point(3, 94)
        Me.lstOperators.Name = "lstOperators"
        Me.lstOperators.Size = New System.Drawing.Size(294, 84)
        Me.lstOperators.TabIndex = 6
        '
        'toolOperators
        '
        Me.toolOperators.BackColor = System.Drawing.Color.Transparent
        Me.toolOperators.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.toolOperators.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAddOperator, Me.btnEditOperator, Me.btnDeleteOperator})
        Me.toolOperators.Location = New System.Drawing.Point(3, 3)
        Me.toolOperators.Name = "toolOperators"
        Me.toolOperators.Size = New System.Drawing.Size(294, 27)
        Me.toolOperators.TabIndex = 7
        Me.toolOperators.Text = "ToolStrip1"
        '
        'btnAddOperator
        '
        Me.btnAddOperator.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAddOperator.Image = My.Resources.Resources.Add
        Me.btnAddOperator.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAddOperator.Name = "btnAddOperator"
        Me.btnAddOperator.Size = New System.Drawing.Size(24, 24)
        Me.btnAddOperator.Text = "Add Operator Name"
        '
        'btnEditOperator
        '
        Me.btnEditOperator.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEditOperator.Image = My.Resources.Resources.Edit
        Me.btnEditOperator.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditOperator.Name = "btnEditOperator"
        Me.btnEditOperator.Size = New System.Drawing.Size(24, 24)
        Me.btnEditOperator.Text = "Edit Operator Name"
        '
        'btnDeleteOperator
        '
        Me.btnDeleteOperator.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDeleteOperator.Image = My.Resources.Resources.Delete
        Me.btnDeleteOperator.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDeleteOperator.Name = "btnDeleteOperator"
        Me.btnDeleteOperator.Size = New System.Drawing.Size(24, 24)
        Me.btnDeleteOperator.Text = "Delete Operator"
        '
        'tabOperations
        '
        Me.tabOperations.Controls.Add(Me.lstJobTypes)
        Me.tabOperations.Controls.Add(Me.toolJobTypes)
        Me.tabOperations.Location = New System.Drawing.Point(4, 25)
        Me.tabOperations.Name = "tabOperations"
        Me.tabOperations.Size = New System.Drawing.Size(300, 181)
        Me.tabOperations.TabIndex = 5
        Me.tabOperations.Text = "Job Types"
        Me.tabOperations.UseVisualStyleBackColor = True
        '
        'lstJobTypes
        '
        Me.lstJobTypes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstJobTypes.FormattingEnabled = True
        Me.lstJobTypes.ItemHeight = 16
        Me.lstJobTypes.Location = New System.Drawing.Point(3, 36)
        Me.lstJobTypes.Name = "lstJobTypes"
        Me.lstJobTypes.Size = New System.Drawing.Size(306, 84)
        Me.lstJobTypes.TabIndex = 0
        '
        'toolJobTypes
        '
        Me.toolJobTypes.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.toolJobTypes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAddJobType, Me.btnEditJobType, Me.btnDeleteJobType})
        Me.toolJobTypes.Location = New System.Drawing.Point(0, 0)
        Me.toolJobTypes.Name = "toolJobTypes"
        Me.toolJobTypes.Size = New System.Drawing.Size(300, 27)
        Me.toolJobTypes.TabIndex = 1
        Me.toolJobTypes.Text = "ToolStrip2"
        '
        'btnAddJobType
        '
        Me.btnAddJobType.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAddJobType.Image = My.Resources.Resources.Add
        Me.btnAddJobType.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAddJobType.Name = "btnAddJobType"
        Me.btnAddJobType.Size = New System.Drawing.Size(24, 24)
        Me.btnAddJobType.Text = "Add Job Type"
        '
        'btnEditJobType
        '
        Me.btnEditJobType.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEditJobType.Image = My.Resources.Resources.Edit
        Me.btnEditJobType.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditJobType.Name = "btnEditJobType"
        Me.btnEditJobType.Size = New System.Drawing.Size(24, 24)
        Me.btnEditJobType.Text = "Edit Job Type"
        '
        'btnDeleteJobType
        '
        Me.btnDeleteJobType.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDeleteJobType.Image = My.Resources.Resources.Delete
        Me.btnDeleteJobType.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDeleteJobType.Name = "btnDeleteJobType"
        Me.btnDeleteJobType.Size = New System.Drawing.Size(24, 24)
        Me.btnDeleteJobType.Text = "Delete Job Type"
        '
        'tabNotes
        '
        Me.tabNotes.Location = New System.Drawing.Point(4, 25)
        Me.tabNotes.Name = "tabNotes"
        Me.tabNotes.Padding = New System.Windows.Forms.Padding(3)
        Me.tabNotes.Size = New System.Drawing.Size(300, 181)
        Me.tabNotes.TabIndex = 6
        Me.tabNotes.Text = "Notes"
        Me.tabNotes.UseVisualStyleBackColor = True
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.tabMap)
        Me.tabMain.Controls.Add(Me.tabFieldRecords)
        Me.tabMain.Controls.Add(Me.tabDataExchange)
        Me.tabMain.Controls.Add(Me.tabReports)
        Me.tabMain.Controls.Add(Me.tabConfig)
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.Location = New System.Drawing.Point(0, 0)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(1094, 709)
        Me.tabMain.TabIndex = 0
        '
        'tabMap
        '
        Me.tabMap.Controls.Add(Me.SplitContainer3)
        Me.tabMap.Location = New System.Drawing.Point(4, 22)
        Me.tabMap.Name = "tabMap"
        Me.tabMap.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMap.Size = New System.Drawing.Size(1086, 683)
        Me.tabMap.TabIndex = 0
        Me.tabMap.Text = "Mapping"
        Me.tabMap.UseVisualStyleBackColor = True
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer3.Panel2.Controls.Add(Me.toolJob)
        Me.SplitContainer3.Panel2.Controls.Add(Me.grdJobs)
        Me.SplitContainer3.Panel2.Controls.Add(Me.Label1)
        Me.SplitContainer3.Size = New System.Drawing.Size(1080, 677)
        Me.SplitContainer3.SplitterDistance = 492
        Me.SplitContainer3.TabIndex = 0
        '
        'toolJob
        '
        Me.toolJob.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.toolJob.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolJobSelectAll, Me.toolJobSelectNone, Me.toolJobPrintReport, Me.toolJobEditDetails, Me.toolJobMoveAllJobs, Me.toolJobDeleteLayer, Me.ToolStripSeparator5, Me.toolJobEditBoundaryPoints, Me.toolJobCreateOffsetBoundary, Me.toolJobCreateZoneOutlineFromBoundary, Me.toolJobEditZoneMap, Me.toolJobCreateSamplePlanFromZoneMap, Me.toolJobEditSamplePlan, Me.toolJobBuildConductivityMap, Me.toolJobZoomLayer, Me.toolJobExportToShape, Me.toolJobExportToShapeJD, Me.toolJobExportToKML, Me.ToolStripSeparator4, Me.toolJobSyncLayer, Me.toolJobCopyLayerToArchiveFolder, Me.ToolStripSeparator3, Me.toolJobDateList, Me.toolJobFilterMapData})
        Me.toolJob.Location = New System.Drawing.Point(0, 0)
        Me.toolJob.Name = "toolJob"
        Me.toolJob.Size = New System.Drawing.Size(1080, 27)
        Me.toolJob.TabIndex = 2
        Me.toolJob.Text = "ToolStrip1"
        '
        'toolJobSelectAll
        '
        Me.toolJobSelectAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolJobSelectAll.Image = My.Resources.Resources.select_all_512__1_
        Me.toolJobSelectAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolJobSelectAll.Name = "toolJobSelectAll"
        Me.toolJobSelectAll.Size = New System.Drawing.Size(24, 24)
        Me.toolJobSelectAll.Text = "Select All"
        '
        'toolJobSelectNone
        '
        Me.toolJobSelectNone.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolJobSelectNone.Image = My.Resources.Resources.select_none_512
        Me.toolJobSelectNone.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolJobSelectNone.Name = "toolJobSelectNone"
        Me.toolJobSelectNone.Size = New System.Drawing.Size(24, 24)
        Me.toolJobSelectNone.Text = "Select None"
        '
        'toolJobPrintReport
        '
        Me.toolJobPrintReport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolJobPrintReport.Enabled = False
        Me.toolJobPrintReport.Image = My.Resources.Resources.print
        Me.toolJobPrintReport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolJobPrintReport.Name = "toolJobPrintReport"
        Me.toolJobPrintReport.Size = New System.Drawing.Size(24, 24)
        Me.toolJobPrintReport.Text = "Print Report"
        '
        'toolJobEditDetails
        '
        Me.toolJobEditDetails.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolJobEditDetails.Enabled = False
        Me.toolJobEditDetails.Image = My.Resources.Resources.Edit
        Me.toolJobEditDetails.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolJobEditDetails.Name = "toolJobEditDetails"
        Me.toolJobEditDetails.Size = New System.Drawing.Size(24, 24)
        Me.toolJobEditDetails.Text = "Edit Job Details"
        '
        'toolJobMoveAllJobs
        '
        Me.toolJobMoveAllJobs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolJobMoveAllJobs.Enabled = False
        Me.toolJobMoveAllJobs.Image = My.Resources.Resources.Move3
        Me.toolJobMoveAllJobs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolJobMoveAllJobs.Name = "toolJobMoveAllJobs"
        Me.toolJobMoveAllJobs.Size = New System.Drawing.Size(24, 24)
        Me.toolJobMoveAllJobs.Text = "Move All Jobs To Another Field"
        '
        'toolJobDeleteLayer
        '
        Me.toolJobDeleteLayer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolJobDeleteLayer.Enabled = False
        Me.toolJobDeleteLayer.Image = My.Resources.Resources.Delete
        Me.toolJobDeleteLayer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolJobDeleteLayer.Name = "toolJobDeleteLayer"
        Me.toolJobDeleteLayer.Size = New System.Drawing.Size(24, 24)
        Me.toolJobDeleteLayer.Text = "Delete job"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 27)
        '
        'toolJobEditBoundaryPoints
        '
        Me.toolJobEditBoundaryPoints.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolJobEditBoundaryPoints.Enabled = False
        Me.toolJobEditBoundaryPoints.Image = My.Resources.Resources.bmp00002
        Me.toolJobEditBoundaryPoints.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolJobEditBoundaryPoints.Name = "toolJobEditBoundaryPoints"
        Me.toolJobEditBoundaryPoints.Size = New System.Drawing.Size(24, 24)
        Me.toolJobEditBoundaryPoints.Text = "Edit Boundary Points"
        '
        'toolJobCreateOffsetBoundary
        '
        Me.toolJobCreateOffsetBoundary.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolJobCreateOffsetBoundary.Enabled = False
        Me.toolJobCreateOffsetBoundary.Image = My.Resources.Resources.offsetboundary
        Me.toolJobCreateOffsetBoundary.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolJobCreateOffsetBoundary.Name = "toolJobCreateOffsetBoundary"
        Me.toolJobCreateOffsetBoundary.Size = New System.Drawing.Size(24, 24)
        Me.toolJobCreateOffsetBoundary.Text = "Create Offset Boundary"
        '
        'toolJobCreateZoneOutlineFromBoundary
        '
        Me.toolJobCreateZoneOutlineFromBoundary.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolJobCreateZoneOutlineFromBoundary.Enabled = False
        Me.toolJobCreateZoneOutlineFromBoundary.Image = My.Resources.Resources.zone
        Me.toolJobCreateZoneOutlineFromBoundary.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolJobCreateZoneOutlineFromBoundary.Name = "toolJobCreateZoneOutlineFromBoundary"
        Me.toolJobCreateZoneOutlineFromBoundary.Size = New System.Drawing.Size(24, 24)
        Me.toolJobCreateZoneOutlineFromBoundary.Text = "ToolStripButton1"
        Me.toolJobCreateZoneOutlineFromBoundary.ToolTipText = "Create Zone Map From Boundary"
        '
        'toolJobEditZoneMap
        '
        Me.toolJobEditZoneMap.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolJobEditZoneMap.Enabled = False
        Me.toolJobEditZoneMap.Image = My.Resources.Resources.field1
        Me.toolJobEditZoneMap.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolJobEditZoneMap.Name = "toolJobEditZoneMap"
        Me.toolJobEditZoneMap.Size = New System.Drawing.Size(24, 24)
        Me.toolJobEditZoneMap.Text = "ToolStripButton2"
        Me.toolJobEditZoneMap.ToolTipText = "Edit Zone Map"
        '
        'toolJobCreateSamplePlanFromZoneMap
        '
        Me.toolJobCreateSamplePlanFromZoneMap.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolJobCreateSamplePlanFromZoneMap.Enabled = False
        Me.toolJobCreateSamplePlanFromZoneMap.Image = My.Resources.Resources.zonesample
        Me.toolJobCreateSamplePlanFromZoneMap.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolJobCreateSamplePlanFromZoneMap.Name = "toolJobCreateSamplePlanFromZoneMap"
        Me.toolJobCreateSamplePlanFromZoneMap.Size = New System.Drawing.Size(24, 24)
        Me.toolJobCreateSamplePlanFromZoneMap.Text = "Create Sample Plan From Zone Map"
        '
        'toolJobEditSamplePlan
        '
        Me.toolJobEditSamplePlan.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolJobEditSamplePlan.Enabled = False
        Me.toolJobEditSamplePlan.Image = My.Resources.Resources.soil_dat
        Me.toolJobEditSamplePlan.ImageTransparentColor = System.Drawing.Color.Black
        Me.toolJobEditSamplePlan.Name = "toolJobEditSamplePlan"
        Me.toolJobEditSamplePlan.Size = New System.Drawing.Size(24, 24)
        Me.toolJobEditSamplePlan.Text = "Edit Sample Plan"
        '
        'toolJobBuildConductivityMap
        '
        Me.toolJobBuildConductivityMap.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolJobBuildConductivityMap.Enabled = False
        Me.toolJobBuildConductivityMap.Image = My.Resources.Resources.scanning
        Me.toolJobBuildConductivityMap.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolJobBuildConductivityMap.Name = "toolJobBuildConductivityMap"
        Me.toolJobBuildConductivityMap.Size = New System.Drawing.Size(24, 24)
        Me.toolJobBuildConductivityMap.Text = "Build Contour Map"
        Me.toolJobBuildConductivityMap.ToolTipText = "Build Conductivity Map"
        '
        'toolJobZoomLayer
        '
        Me.toolJobZoomLayer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolJobZoomLayer.Enabled = False
        Me.toolJobZoomLayer.Image = My.Resources.Resources.bmp00003
        Me.toolJobZoomLayer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolJobZoomLayer.Name = "toolJobZoomLayer"
        Me.toolJobZoomLayer.Size = New System.Drawing.Size(24, 24)
        Me.toolJobZoomLayer.Text = "Zoom to layer"
        '
        'toolJobExportToShape
        '
        Me.toolJobExportToShape.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolJobExportToShape.Enabled = False
        Me.toolJobExportToShape.Image = My.Resources.Resources.export_icon_29
        Me.toolJobExportToShape.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolJobExportToShape.Name = "toolJobExportToShape"
        Me.toolJobExportToShape.Size = New System.Drawing.Size(24, 24)
        Me.toolJobExportToShape.Text = "Export to Shape File"
        '
        'toolJobExportToShapeJD
        '
        Me.toolJobExportToShapeJD.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolJobExportToShapeJD.Enabled = False
        Me.toolJobExportToShapeJD.Image = CType(resources.GetObject("toolJobExportToShapeJD.Image"), System.Drawing.Image)
        Me.toolJobExportToShapeJD.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolJobExportToShapeJD.Name = "toolJobExportToShapeJD"
        Me.toolJobExportToShapeJD.Size = New System.Drawing.Size(24, 24)
        Me.toolJobExportToShapeJD.Text = "ToolStripButton1"
        Me.toolJobExportToShapeJD.ToolTipText = "Export to John Deere Shape File"
        '
        'toolJobExportToKML
        '
        Me.toolJobExportToKML.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolJobExportToKML.Enabled = False
        Me.toolJobExportToKML.Image = My.Resources.Resources.export_icon_kml
        Me.toolJobExportToKML.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolJobExportToKML.Name = "toolJobExportToKML"
        Me.toolJobExportToKML.Size = New System.Drawing.Size(24, 24)
        Me.toolJobExportToKML.Text = "Export to KML file"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 27)
        '
        'toolJobSyncLayer
        '
        Me.toolJobSyncLayer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolJobSyncLayer.Enabled = False
        Me.toolJobSyncLayer.Image = My.Resources.Resources.SyncTag
        Me.toolJobSyncLayer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolJobSyncLayer.Name = "toolJobSyncLayer"
        Me.toolJobSyncLayer.Size = New System.Drawing.Size(24, 24)
        Me.toolJobSyncLayer.Text = "Mark job to be synced"
        '
        'toolJobCopyLayerToArchiveFolder
        '
        Me.toolJobCopyLayerToArchiveFolder.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolJobCopyLayerToArchiveFolder.Enabled = False
        Me.toolJobCopyLayerToArchiveFolder.Image = My.Resources.Resources.Share
        Me.toolJobCopyLayerToArchiveFolder.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolJobCopyLayerToArchiveFolder.Name = "toolJobCopyLayerToArchiveFolder"
        Me.toolJobCopyLayerToArchiveFolder.Size = New System.Drawing.Size(24, 24)
        Me.toolJobCopyLayerToArchiveFolder.Text = "Copy job to device archive folder"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 27)
        '
        'toolJobDateList
        '
        Me.toolJobDateList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.toolJobDateList.Name = "toolJobDateList"
        Me.toolJobDateList.Size = New System.Drawing.Size(121, 27)
        '
        'toolJobFilterMapData
        '
        Me.toolJobFilterMapData.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.toolJobFilterMapData.Image = CType(resources.GetObject("toolJobFilterMapData.Image"), System.Drawing.Image)
        Me.toolJobFilterMapData.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolJobFilterMapData.Name = "toolJobFilterMapData"
        Me.toolJobFilterMapData.Size = New System.Drawing.Size(91, 24)
        Me.toolJobFilterMapData.Text = "Filter Map Data"
        '
        'grdJobs
        '
        Me.grdJobs.AllowUserToAddRows = False
        Me.grdJobs.AllowUserToDeleteRows = False
        Me.grdJobs.AllowUserToResizeRows = False
        Me.grdJobs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdJobs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdJobs.Location = New System.Drawing.Point(0, 70)
        Me.grdJobs.Name = "grdJobs"
        Me.grdJobs.ReadOnly = True
        Me.grdJobs.Size = New System.Drawing.Size(1080, 100)
        Me.grdJobs.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(-3, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Label1"
        '
        'tabFieldRecords
        '
        Me.tabFieldRecords.Controls.Add(Me.RecordingLayout)
        Me.tabFieldRecords.Location = New System.Drawing.Point(4, 22)
        Me.tabFieldRecords.Name = "tabFieldRecords"
        Me.tabFieldRecords.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFieldRecords.Size = New System.Drawing.Size(1086, 683)
        Me.tabFieldRecords.TabIndex = 1
        Me.tabFieldRecords.Text = "Field Records"
        Me.tabFieldRecords.UseVisualStyleBackColor = True
        '
        'RecordingLayout
        '
        Me.RecordingLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RecordingLayout.Location = New System.Drawing.Point(3, 3)
        Me.RecordingLayout.Margin = New System.Windows.Forms.Padding(0)
        Me.RecordingLayout.Name = "RecordingLayout"
        Me.RecordingLayout.Size = New System.Drawing.Size(1080, 677)
        Me.RecordingLayout.TabIndex = 0
        '
        'tabDataExchange
        '
        Me.tabDataExchange.Controls.Add(Me.DataExchangeLayout)
        Me.tabDataExchange.Location = New System.Drawing.Point(4, 22)
        Me.tabDataExchange.Name = "tabDataExchange"
        Me.tabDataExchange.Size = New System.Drawing.Size(1086, 683)
        Me.tabDataExchange.TabIndex = 3
        Me.tabDataExchange.Text = "Data Exchange"
        Me.tabDataExchange.UseVisualStyleBackColor = True
        '
        'DataExchangeLayout
        '
        Me.DataExchangeLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataExchangeLayout.Location = New System.Drawing.Point(0, 0)
        Me.DataExchangeLayout.Name = "DataExchangeLayout"
        Me.DataExchangeLayout.Size = New System.Drawing.Size(1086, 683)
        Me.DataExchangeLayout.TabIndex = 0
        '
        'tabReports
        '
        Me.tabReports.Controls.Add(Me.ReportLayout)
        Me.tabReports.Location = New System.Drawing.Point(4, 22)
        Me.tabReports.Name = "tabReports"
        Me.tabReports.Size = New System.Drawing.Size(1086, 683)
        Me.tabReports.TabIndex = 4
        Me.tabReports.Text = "Reports"
        Me.tabReports.UseVisualStyleBackColor = True
        '
        'ReportLayout
        '
        Me.ReportLayout.BackColor = System.Drawing.Color.AliceBlue
        Me.ReportLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReportLayout.Location = New System.Drawing.Point(0, 0)
        Me.ReportLayout.Margin = New System.Windows.Forms.Padding(0)
        Me.ReportLayout.Name = "ReportLayout"
        Me.ReportLayout.Size = New System.Drawing.Size(1086, 683)
        Me.ReportLayout.TabIndex = 0
        '
        'tabConfig
        '
        Me.tabConfig.Controls.Add(Me.ConfigView)
        Me.tabConfig.Controls.Add(Me.Panel1)
        Me.tabConfig.Location = New System.Drawing.Point(4, 22)
        Me.tabConfig.Name = "tabConfig"
        Me.tabConfig.Size = New System.Drawing.Size(1086, 683)
        Me.tabConfig.TabIndex = 2
        Me.tabConfig.Text = "Configuration"
        Me.tabConfig.UseVisualStyleBackColor = True
        '
        'ConfigView
        '
        Me.ConfigView.BackColor = System.Drawing.Color.AliceBlue
        Me.ConfigView.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ConfigView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ConfigView.Location = New System.Drawing.Point(0, 0)
        Me.ConfigView.Name = "ConfigView"
        Me.ConfigView.Size = New System.Drawing.Size(1086, 683)
        Me.ConfigView.TabIndex = 5
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel1.Controls.Add(Me.titleLabel)
        Me.Panel1.Location = New System.Drawing.Point(1, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(0, 50)
        Me.Panel1.TabIndex = 4
        '
        'titleLabel
        '
        Me.titleLabel.BackColor = System.Drawing.Color.Transparent
        Me.titleLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.titleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.titleLabel.Location = New System.Drawing.Point(0, 0)
        Me.titleLabel.Name = "titleLabel"
        Me.titleLabel.Size = New System.Drawing.Size(0, 50)
        Me.titleLabel.TabIndex = 1
        Me.titleLabel.Text = "Application Configuration and Settings"
        Me.titleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'timTracking
        '
        Me.timTracking.Interval = 5000
        '
        'ctxCustomer
        '
        Me.ctxCustomer.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ctxCustomer.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxCustomerAddFarm, Me.ToolStripMenuItem8, Me.ctxCustomerEdit, Me.ctxCustomerDelete, Me.ToolStripMenuItem10, Me.ctxCustomerSync})
        Me.ctxCustomer.Name = "ctxCustomer"
        Me.ctxCustomer.Size = New System.Drawing.Size(163, 104)
        '
        'ctxCustomerAddFarm
        '
        Me.ctxCustomerAddFarm.Name = "ctxCustomerAddFarm"
        Me.ctxCustomerAddFarm.Size = New System.Drawing.Size(162, 22)
        Me.ctxCustomerAddFarm.Text = "Add Farm"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(159, 6)
        '
        'ctxCustomerEdit
        '
        Me.ctxCustomerEdit.Name = "ctxCustomerEdit"
        Me.ctxCustomerEdit.Size = New System.Drawing.Size(162, 22)
        Me.ctxCustomerEdit.Text = "Edit Customer"
        '
        'ctxCustomerDelete
        '
        Me.ctxCustomerDelete.Name = "ctxCustomerDelete"
        Me.ctxCustomerDelete.Size = New System.Drawing.Size(162, 22)
        Me.ctxCustomerDelete.Text = "Delete Customer"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(159, 6)
        '
        'ctxCustomerSync
        '
        Me.ctxCustomerSync.Name = "ctxCustomerSync"
        Me.ctxCustomerSync.Size = New System.Drawing.Size(162, 22)
        Me.ctxCustomerSync.Text = "Set Sync Status"
        '
        'ctxFarm
        '
        Me.ctxFarm.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ctxFarm.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxFarmAddField, Me.ToolStripMenuItem6, Me.ctxFarmEditFarm, Me.ctxFarmDeleteFarm, Me.ToolStripMenuItem7, Me.ctxFarmSync, Me.ToolStripMenuItem12, Me.ctxFarmReportBoundary, Me.ctxFarmpH, Me.ctxFarmPKMgpH})
        Me.ctxFarm.Name = "ctxFarm"
        Me.ctxFarm.Size = New System.Drawing.Size(192, 176)
        '
        'ctxFarmAddField
        '
        Me.ctxFarmAddField.Name = "ctxFarmAddField"
        Me.ctxFarmAddField.Size = New System.Drawing.Size(191, 22)
        Me.ctxFarmAddField.Text = "Add Field"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(188, 6)
        '
        'ctxFarmEditFarm
        '
        Me.ctxFarmEditFarm.Name = "ctxFarmEditFarm"
        Me.ctxFarmEditFarm.Size = New System.Drawing.Size(191, 22)
        Me.ctxFarmEditFarm.Text = "Edit Farm"
        '
        'ctxFarmDeleteFarm
        '
        Me.ctxFarmDeleteFarm.Name = "ctxFarmDeleteFarm"
        Me.ctxFarmDeleteFarm.Size = New System.Drawing.Size(191, 22)
        Me.ctxFarmDeleteFarm.Text = "Delete Farm"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(188, 6)
        '
        'ctxFarmSync
        '
        Me.ctxFarmSync.Name = "ctxFarmSync"
        Me.ctxFarmSync.Size = New System.Drawing.Size(191, 22)
        Me.ctxFarmSync.Text = "Set Sync Status"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(188, 6)
        '
        'ctxFarmReportBoundary
        '
        Me.ctxFarmReportBoundary.Name = "ctxFarmReportBoundary"
        Me.ctxFarmReportBoundary.Size = New System.Drawing.Size(191, 22)
        Me.ctxFarmReportBoundary.Text = "Field Boundary Report"
        '
        'ctxFarmpH
        '
        Me.ctxFarmpH.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxFarmpHSummaryReport, Me.ctxFarmpHMapReport, Me.ctxFarmpHDetailReport})
        Me.ctxFarmpH.Name = "ctxFarmpH"
        Me.ctxFarmpH.Size = New System.Drawing.Size(191, 22)
        Me.ctxFarmpH.Text = "pH"
        '
        'ctxFarmpHSummaryReport
        '
        Me.ctxFarmpHSummaryReport.Name = "ctxFarmpHSummaryReport"
        Me.ctxFarmpHSummaryReport.Size = New System.Drawing.Size(213, 22)
        Me.ctxFarmpHSummaryReport.Text = "Display Summary Report"
        '
        'ctxFarmpHMapReport
        '
        Me.ctxFarmpHMapReport.Name = "ctxFarmpHMapReport"
        Me.ctxFarmpHMapReport.Size = New System.Drawing.Size(213, 22)
        Me.ctxFarmpHMapReport.Text = "Display Farm Map Report"
        '
        'ctxFarmpHDetailReport
        '
        Me.ctxFarmpHDetailReport.Name = "ctxFarmpHDetailReport"
        Me.ctxFarmpHDetailReport.Size = New System.Drawing.Size(213, 22)
        Me.ctxFarmpHDetailReport.Text = "Display Farm Detail Report"
        '
        'ctxFarmPKMgpH
        '
        Me.ctxFarmPKMgpH.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxFarmPKMgpHSummaryReport})
        Me.ctxFarmPKMgpH.Name = "ctxFarmPKMgpH"
        Me.ctxFarmPKMgpH.Size = New System.Drawing.Size(191, 22)
        Me.ctxFarmPKMgpH.Text = "P,K,Mg+pH"
        '
        'ctxFarmPKMgpHSummaryReport
        '
        Me.ctxFarmPKMgpHSummaryReport.Name = "ctxFarmPKMgpHSummaryReport"
        Me.ctxFarmPKMgpHSummaryReport.Size = New System.Drawing.Size(204, 22)
        Me.ctxFarmPKMgpHSummaryReport.Text = "Display Summary Report"
        '
        'ctxField
        '
        Me.ctxField.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ctxField.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxFieldBoundaryMapping, Me.ctxFieldSurfaceMapping, Me.ToolStripMenuItem11, Me.ctxFieldCreateSamplePlan, Me.ctxFieldpH, Me.ctxFieldPKMgpH, Me.ToolStripMenuItem14, Me.ctxFieldEditProperties, Me.ctxFieldDelete, Me.ToolStripMenuItem5, Me.ctxFieldSync, Me.ToolStripMenuItem13, Me.ctxFieldDeleteLocalStorage})
        Me.ctxField.Name = "ctxField"
        Me.ctxField.Size = New System.Drawing.Size(182, 226)
        '
        'ctxFieldBoundaryMapping
        '
        Me.ctxFieldBoundaryMapping.Name = "ctxFieldBoundaryMapping"
        Me.ctxFieldBoundaryMapping.Size = New System.Drawing.Size(181, 22)
        Me.ctxFieldBoundaryMapping.Text = "Draw Boundary"
        '
        'ctxFieldSurfaceMapping
        '
        Me.ctxFieldSurfaceMapping.Name = "ctxFieldSurfaceMapping"
        Me.ctxFieldSurfaceMapping.Size = New System.Drawing.Size(181, 22)
        Me.ctxFieldSurfaceMapping.Text = "Surface Mapping"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(178, 6)
        '
        'ctxFieldCreateSamplePlan
        '
        Me.ctxFieldCreateSamplePlan.Name = "ctxFieldCreateSamplePlan"
        Me.ctxFieldCreateSamplePlan.Size = New System.Drawing.Size(181, 22)
        Me.ctxFieldCreateSamplePlan.Text = "Create Sample Plan"
        '
        'ctxFieldpH
        '
        Me.ctxFieldpH.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxFieldpHEnterResults, Me.ctxFieldpHRerunReport, Me.ctxFieldpHDisplaySummaryRecords})
        Me.ctxFieldpH.Name = "ctxFieldpH"
        Me.ctxFieldpH.Size = New System.Drawing.Size(181, 22)
        Me.ctxFieldpH.Text = "pH"
        '
        'ctxFieldpHEnterResults
        '
        Me.ctxFieldpHEnterResults.Name = "ctxFieldpHEnterResults"
        Me.ctxFieldpHEnterResults.Size = New System.Drawing.Size(211, 22)
        Me.ctxFieldpHEnterResults.Text = "Enter Results"
        '
        'ctxFieldpHRerunReport
        '
        Me.ctxFieldpHRerunReport.Name = "ctxFieldpHRerunReport"
        Me.ctxFieldpHRerunReport.Size = New System.Drawing.Size(211, 22)
        Me.ctxFieldpHRerunReport.Text = "Rerun Report"
        '
        'ctxFieldpHDisplaySummaryRecords
        '
        Me.ctxFieldpHDisplaySummaryRecords.Name = "ctxFieldpHDisplaySummaryRecords"
        Me.ctxFieldpHDisplaySummaryRecords.Size = New System.Drawing.Size(211, 22)
        Me.ctxFieldpHDisplaySummaryRecords.Text = "Display Summary Records"
        '
        'ctxFieldPKMgpH
        '
        Me.ctxFieldPKMgpH.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxFieldPKMgpHEnterResults, Me.ctxFieldPKMgpHDisplaySummaryRecords})
        Me.ctxFieldPKMgpH.Name = "ctxFieldPKMgpH"
        Me.ctxFieldPKMgpH.Size = New System.Drawing.Size(181, 22)
        Me.ctxFieldPKMgpH.Text = "P,K,Mg+pH"
        '
        'ctxFieldPKMgpHEnterResults
        '
        Me.ctxFieldPKMgpHEnterResults.Name = "ctxFieldPKMgpHEnterResults"
        Me.ctxFieldPKMgpHEnterResults.Size = New System.Drawing.Size(211, 22)
        Me.ctxFieldPKMgpHEnterResults.Text = "Enter Results"
        '
        'ctxFieldPKMgpHDisplaySummaryRecords
        '
        Me.ctxFieldPKMgpHDisplaySummaryRecords.Name = "ctxFieldPKMgpHDisplaySummaryRecords"
        Me.ctxFieldPKMgpHDisplaySummaryRecords.Size = New System.Drawing.Size(211, 22)
        Me.ctxFieldPKMgpHDisplaySummaryRecords.Text = "Display Summary Records"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(178, 6)
        '
        'ctxFieldEditProperties
        '
        Me.ctxFieldEditProperties.Name = "ctxFieldEditProperties"
        Me.ctxFieldEditProperties.Size = New System.Drawing.Size(181, 22)
        Me.ctxFieldEditProperties.Text = "Edit Field"
        '
        'ctxFieldDelete
        '
        Me.ctxFieldDelete.Name = "ctxFieldDelete"
        Me.ctxFieldDelete.Size = New System.Drawing.Size(181, 22)
        Me.ctxFieldDelete.Text = "Delete Field"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(178, 6)
        '
        'ctxFieldSync
        '
        Me.ctxFieldSync.Name = "ctxFieldSync"
        Me.ctxFieldSync.Size = New System.Drawing.Size(181, 22)
        Me.ctxFieldSync.Text = "Set Sync Status"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(178, 6)
        '
        'ctxFieldDeleteLocalStorage
        '
        Me.ctxFieldDeleteLocalStorage.Name = "ctxFieldDeleteLocalStorage"
        Me.ctxFieldDeleteLocalStorage.Size = New System.Drawing.Size(181, 22)
        Me.ctxFieldDeleteLocalStorage.Text = "Delete Local Storage"
        '
        'openFile
        '
        Me.openFile.FileName = "OpenFileDialog1"
        '
        'Recording1
        '
        Me.Recording1.Credentials = Nothing
        Me.Recording1.Url = "https://records.example/services/recording.asmx"
        Me.Recording1.UseDefaultCredentials = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1406, 755)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BlackBox Core"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.toolCustomer.ResumeLayout(False)
        Me.toolCustomer.PerformLayout()
        Me.tabDeviceMgt.ResumeLayout(False)
        Me.tabDevices.ResumeLayout(False)
        Me.tabDevices.PerformLayout()
        Me.toolDevices.ResumeLayout(False)
        Me.toolDevices.PerformLayout()
        Me.tabVehicles.ResumeLayout(False)
        Me.tabVehicles.PerformLayout()
        Me.toolVehicles.ResumeLayout(False)
        Me.toolVehicles.PerformLayout()
        Me.tabImplements.ResumeLayout(False)
        Me.tabImplements.PerformLayout()
        Me.toolImplements.ResumeLayout(False)
        Me.toolImplements.PerformLayout()
        Me.tabOperators.ResumeLayout(False)
        Me.tabOperators.PerformLayout()
        Me.toolOperators.ResumeLayout(False)
        Me.toolOperators.PerformLayout()
        Me.tabOperations.ResumeLayout(False)
        Me.tabOperations.PerformLayout()
        Me.toolJobTypes.ResumeLayout(False)
        Me.toolJobTypes.PerformLayout()
        Me.tabMain.ResumeLayout(False)
        Me.tabMap.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.Panel2.PerformLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.toolJob.ResumeLayout(False)
        Me.toolJob.PerformLayout()
        CType(Me.grdJobs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabFieldRecords.ResumeLayout(False)
        Me.tabDataExchange.ResumeLayout(False)
        Me.tabReports.ResumeLayout(False)
        Me.tabConfig.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ctxCustomer.ResumeLayout(False)
        Me.ctxFarm.ResumeLayout(False)
        Me.ctxField.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
