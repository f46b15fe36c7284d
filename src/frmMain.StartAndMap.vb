' Sets up the main window and runs its map interaction. Form_Load runs in order: a connectivity
' check, folders and settings, login (with first-time setup, expired-account and retry paths),
' command-line parsing, the customer tree, licence-gated menus, the map and its event handlers,
' and reference data. It then starts a one-shot timer, and UpdateMainForm fills the grids and
' lists after Load has returned. The map mouse handlers share state through the form's mode enums
' and the selection fields. Marker enter and leave pick a point, mouse down and up bracket a drag,
' and mouse up applies the edit for the current boundary, point or zone-map mode.
Imports System.ComponentModel

Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' InitializeComponent must run first because every handler below reads designer-created
    ''' controls such as MainMap's container panels and the list boxes.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Declarations"

    ''' <summary>
    ''' Date of the job selected on Field tab - used for working out if the list of colours for the boundary needs colouring in
    ''' differently because it's not the latest version of the boundary
    ''' </summary>
    Public SelectedJobDate As Date = New Date(1900, 1, 1)
    ''' <summary>
    ''' Set by the boundary search on mouse up: True when the selected field's bounds have a
    ''' non-zero width and height, so the map was zoomed to them; False when it fell back to
    ''' centring on the farm.
    ''' </summary>
    Public BoundaryAvailable As Boolean = False


    ''' <summary>
    ''' Holds the selected point in a boundary
    ''' </summary>
    Public SelectedBoundaryPoint As Long = -1

    ''' <summary>
    ''' Index of the marker under the cursor while editing a point job or a rotated grid, read from
    ''' the marker's Tag; -1 means none. In rotated-grid modes the values 1 and 2 identify the two
    ''' direction points.
    ''' </summary>
    Public SelectedPointJobPoint As Long = -1
    ''' <summary>
    ''' True between MouseDown and the end of MouseUp. Marker-leave events keep the current
    ''' selection while this is set, so a point stays selected while it is dragged off its marker.
    ''' </summary>
    Public MousePressDown As Boolean = False


    ''' <summary>
    ''' Not read or written in this file; its -1 default follows the same "nothing selected"
    ''' convention as the other selection fields.
    ''' </summary>
    Public SelectedPointJobIndex As Long = -1
    Public SelectedPointJobLayername As String = ""

#End Region

#Region "Load / Unload"

    Private Sub Form_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load


        ' Colours the menu bar from the build configuration before any check that can close the
        ' form.
        MenuStrip1.BackColor = BuildConfig.BannerColour

        ' Without a working connection to the web service nothing else can load, so the
        ' application exits before touching directories, settings or login.
        If Not BBCoreWSHelper.TestInternet() Then
            MsgBox("Connection to WebTrack3 failed. This may be a limitation of your current connection - please try again later")
            Application.Exit()
            Exit Sub
        End If

        ' Program folders are created before temporary files are cleaned and settings are loaded,
        ' because both of those steps work inside these folders.
        SetupProgramDirectories()

        CleanUpTemporaryFiles()

        ' A failed load triggers a save, which writes the in-memory settings back to disk so the
        ' next start can load them.
        Dim generalSettingsLoadSuccessFully As Boolean = GeneralSettingsHelper.Load()

        If Not generalSettingsLoadSuccessFully Then
            GeneralSettingsHelper.Save()
        End If


        ' ReadSettings returning False is treated as a first run. The add-user dialog is shown in
        ' first-setup mode, and cancelling it closes the form before any login is attempted.
        If Not ReadSettings() Then
            'No login details saved, must be the first time the program is run so get the user to login
            'This will also copy the license file from the location installed to the Application Data folder which is writable by the program
            frmAddUser.FirstSetup = True
            If frmAddUser.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
                MsgBox("Login failed, program closing")
                Close()
                Exit Sub
            End If
        End If

        ' Login returns a string, and an empty string is treated as failure further down. It is
        ' called again only if the account was expired and the user added a voucher in that
        ' dialog.
        Dim loginSuccess = BlackBoxCore.BBCoreWSHelper.Login()

        If BlackBoxCore.BBCoreWSHelper.AccountExpired Then
            frmExpiredAccount.ShowDialog()
            If frmExpiredAccount.ExpiryResult = ExpiryFormResult.VOUCHER_ADDED Then
                loginSuccess = BlackBoxCore.BBCoreWSHelper.Login()
            End If
        End If

        ' On failure the user gets a settings dialog to choose another user. The form closes if
        ' both username and password are still empty, or if a second login also returns an empty
        ' string.
        If loginSuccess = "" Then
            MsgBox("Your login details have failed. Please select a valid user", MsgBoxStyle.OkCancel, "Bad login")
            frmSettings.ShowDialog()
            If username = "" And password = "" Then
                MsgBox("No user selected. Application closing.")
                Close()
                Exit Sub
            End If
            'See if login works again with new user... if not, program won't work properly if a tablet is connected, so give up
            If BlackBoxCore.BBCoreWSHelper.Login() = "" Then
                MsgBox("Login failed. Please contact Fernbrook.")
                Close()
                Exit Sub
            End If
        End If

        ' The command line is parsed here, but it is only acted on in UpdateMainForm, once the
        ' customer tree created on the next line exists.
        CommandLineStore.Parse()

        ' The tree wrapper takes the tree control and this form; UpdateMainForm, the tab handler
        ' and the boundary search all go through it.
        CustomerTree = New CustomerTree(treFarmFieldList, Me)

        UpdateMenus()


        SetupMap()

        ' Handlers are attached only after SetupMap, so they bind to the MainMap instance that
        ' SetupMap has prepared.
        AddHandler MainMap.OnMarkerClick, AddressOf Map_OnMarkerClick
        AddHandler MainMap.OnPolygonClick, AddressOf Map_OnPolygonClick
        AddHandler MainMap.MouseClick, AddressOf Map_OnClick
        AddHandler MainMap.MouseUp, AddressOf Map_OnMouseUp
        AddHandler MainMap.OnMarkerEnter, AddressOf Map_OnMarkerEnter
        AddHandler MainMap.OnMarkerLeave, AddressOf Map_OnMarkerLeave
        AddHandler MainMap.MouseDown, AddressOf Map_OnMouseDown

        AddHandler MainMap.MouseDoubleClick, AddressOf Map_DoubleClick
        AddHandler MainMap.MouseMove, AddressOf Map_MouseMove

        ' Distance filtering of map data starts off. The flag is copied from the menu item's
        ' Checked state so the two agree; the boundary search later sets the flag to True.
        toolJobFilterMapData.Text = "Filter Job Data: Off"
        toolJobFilterMapData.Checked = False

        FilterMapByDistance = toolJobFilterMapData.Checked
        BBCoreWSHelper.UpdateListOfDeviceTypes()

        BBCoreWSHelper.UpdateListOfDeviceModels()

        ' Product, crop and colour-range data is loaded only when one of the pH mapping licences
        ' is present. Each named range (P, K, Mg, pH) that is missing from colors.txt is built and
        ' the file is saved straight away, so later starts find all four and skip the build.
        If License.CheckpHMapping() Or License.CheckPKMgpHMapping() Then
            'get list of lime and fert products when form is loaded, so it's fast when used in submenu
            BBCoreWSHelper.GetListOfLimeProducts()
            BBCoreWSHelper.GetListOfFertProducts()
            BBCoreWSHelper.GetListOfOrganicProducts()
            BBCoreWSHelper.GetListOfCrops()

            ColorRanges.LoadColorRanges("colors.txt")
            If ColorRanges.FindColorRangeByName("P") = -1 Then
                ColorRanges.BuildPRange()
                ColorRanges.SaveColorRanges("colors.txt")
            End If
            If ColorRanges.FindColorRangeByName("K") = -1 Then
                ColorRanges.BuildKRange()
                ColorRanges.SaveColorRanges("colors.txt")
            End If
            If ColorRanges.FindColorRangeByName("Mg") = -1 Then
                ColorRanges.BuildMgRange()
                ColorRanges.SaveColorRanges("colors.txt")
            End If
            If ColorRanges.FindColorRangeByName("pH") = -1 Then
                ColorRanges.BuildpHRange()
                ColorRanges.SaveColorRanges("colors.txt")
            End If

        End If

        ' No boundary mode is active at start, so marker clicks select devices rather than editing
        ' boundaries.
        CurrentBoundaryMode = NewBoundaryMode.None

        ' The map is placed into the right-hand panel and anchored on all four sides, so it
        ' follows the panel's size in addition to the explicit sizing in ResizeAllObjects.
        SplitContainer3.Panel1.Controls.Add(MainMap)
        MainMap.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right

        ' Both splitters are set from the form height. For a height of 800 pixels, SplitContainer2
        ' gets 480 and SplitContainer3 gets 560. ResizeAllObjects then refits the child controls
        ' to the new panels.
        SplitContainer2.SplitterDistance = Me.Height * 0.6

        SplitContainer3.SplitterDistance = Me.Height * 0.7

        ResizeAllObjects()

        tabDeviceMgt.SelectedIndex = 0
        ' The timer's Tick runs only after Load returns, so the slower list loading in
        ' UpdateMainForm happens with the window already up.
        timStart.Enabled = True

        ' Soil reference data is fetched only when field recording is licensed, the same licence
        ' that enables the crop season menu.
        If License.CheckFieldRecording() Then
            initSoilData()
        End If

    End Sub

    ''' <summary>
    ''' Fetches soil types and textures from the web service and hands both lists to the store
    ''' together, so the two sets are stored in a single call.
    ''' </summary>
    Private Sub initSoilData()
        Dim soilTypes As List(Of SoilType) = SoilWS.GetSoilTypes()
        Dim soilTextures As List(Of SoilTexture) = SoilWS.GetSoilTextures()

        SoilStore.SetSoilStates(soilTypes, soilTextures)
    End Sub

    Private Sub frmMain_Closing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Temporary files are removed on close as well as on start, so files left by a session
        ' that did not close cleanly are cleared at the next launch.
        CleanUpTemporaryFiles()
    End Sub

    ''' <summary>
    ''' Enables or disables menu items and buttons from the licence. Field management controls the
    ''' import, display, tracking and device-file group, pH mapping controls its menu item, and
    ''' field recording controls the crop season item. Every control is set to an explicit value in
    ''' both branches, so the method can be called again after a licence change.
    ''' </summary>
    Private Sub UpdateMenus()

        If Not License.CheckFieldManagement Then
            FileMenuConvertUSBToAirMarine.Enabled = False
            FileMenuImport.Enabled = False
            ToolsMenuDisplayDeviceStatus.Enabled = False
            ToolsMenuDisplayJobSummary.Enabled = False
            ToolsMenuDisplayMasterRecords.Enabled = False
            ToolsMenuDisplayScoutRecords.Enabled = False


            comTracking.Enabled = False

            btnViewDeviceFiles.Enabled = False
            btnDeviceSettings.Enabled = False
            btnDeviceRequestLog.Enabled = False
            btnProcessScoutData.Enabled = False
            btnReadDeviceLastLogFile.Enabled = False

            btnProcessLocalData.Enabled = False

        Else
            FileMenuConvertUSBToAirMarine.Enabled = True
            FileMenuImport.Enabled = True
            ToolsMenuDisplayDeviceStatus.Enabled = True
            ToolsMenuDisplayJobSummary.Enabled = True
            ToolsMenuDisplayMasterRecords.Enabled = True
            ToolsMenuDisplayScoutRecords.Enabled = True


            comTracking.Enabled = True
            btnViewDeviceFiles.Enabled = True
            btnDeviceSettings.Enabled = True
            btnDeviceRequestLog.Enabled = True
            btnProcessScoutData.Enabled = True
            btnReadDeviceLastLogFile.Enabled = True

            btnProcessLocalData.Enabled = True

        End If

        If Not License.CheckpHMapping() Then
            ToolsMenuPHMapping.Enabled = False

        Else
            ToolsMenuPHMapping.Enabled = True
        End If

        If (License.CheckFieldRecording()) Then
            ToolsMenuCropSeason.Enabled = True
        Else
            ToolsMenuCropSeason.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The button text shows the inbox count, and the colour is red when any files are waiting and
    ''' light green otherwise. For example, 3 files gives "Process InBox (3)" on red, and 0 gives
    ''' "Process InBox (0)" on green.
    ''' </summary>
    Private Sub UpdateInboxButton()
        Dim iNumInboxFiles As Long = BBCoreWSHelper.GetNumFilesInInbox()
        toolProcessInbox.Text = "Process InBox (" & iNumInboxFiles.ToString & ")"

        If iNumInboxFiles > 0 Then
            toolProcessInbox.BackColor = Color.Red
        Else
            toolProcessInbox.BackColor = Color.LightGreen
        End If


    End Sub

#End Region


#Region "Startup"

    'Pleasewait quicker when doing lots of stuff on startup
    Private Sub timStart_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles timStart.Tick
        ' The timer is disabled before any work is done, so this runs only once.
        timStart.Enabled = False
        ShowPleaseWait("Starting program")

        ' The please-wait display is shown before and hidden after this call, covering every list
        ' refresh and web-service call it makes.
        UpdateMainForm()
        HidePleaseWait()
    End Sub

    ''' <summary>
    ''' Fills the job grid and the farm/field tree first, because the command-line selection below
    ''' looks up nodes in that tree. Farm mode selects by customer and farm GUID; Field mode adds
    ''' the field GUID. The equipment lists and the inbox button are then refreshed from the web
    ''' service.
    ''' </summary>
    Private Sub UpdateMainForm()

        SetupJobGrid()
        CustomerTree.ResetFarmFieldTree()

        If CommandLineStore.IsCommandLineMode() AndAlso CommandLineStore.GetCommandLineMode() = CommandLineMode.Farm Then
            CustomerTree.SelectNodeToPoint(CommandLineStore.GetCustomerGuid(), CommandLineStore.GetFarmGuid())
        ElseIf CommandLineStore.IsCommandLineMode() AndAlso CommandLineStore.GetCommandLineMode() = CommandLineMode.Field Then
            CustomerTree.SelectNodeToPoint(CommandLineStore.GetCustomerGuid(), CommandLineStore.GetFarmGuid(), CommandLineStore.GetFieldGuid())
        End If
        UpdateVehicleList()
        UpdateImplementList()
        UpdateOperatorList()
        UpdateDeviceList()
        UpdateJobTypeList()
        UpdateInboxButton()

        ' Repeats the licence-gated product and crop loading from Form_Load, but checks only the
        ' pH colour range here. If it is still missing from colors.txt it is built and saved.
        If License.CheckpHMapping() Or License.CheckPKMgpHMapping() Then
            'get list of lime and fert products when form is loaded, so it's fast when used in submenu
            BBCoreWSHelper.GetListOfLimeProducts()
            BBCoreWSHelper.GetListOfFertProducts()
            BBCoreWSHelper.GetListOfOrganicProducts()
            BBCoreWSHelper.GetListOfCrops()

            ColorRanges.LoadColorRanges("colors.txt")
            If ColorRanges.FindColorRangeByName("pH") = -1 Then
                ColorRanges.BuildpHRange()

                ColorRanges.SaveColorRanges("colors.txt")
            End If

        End If

        ' Selects the first tracking option and clears the device selection, so no device starts
        ' out highlighted.
        comTracking.SelectedIndex = 0
        lstDevices.SelectedIndex = -1

    End Sub

#End Region


#Region "Resize"

    ''' <summary>
    ''' Resizing the form, or moving either splitter, runs the same layout pass, so every
    ''' panel-dependent size is recomputed in one place.
    ''' </summary>
    Private Sub frmMain_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ResizeAllObjects()

    End Sub

    ''' <summary>
    ''' Sizes each control from its containing panel. The tree fills its panel below the customer
    ''' toolbar, less 2 pixels. Each device-management list gets the tab height minus 32 pixels, its
    ''' own toolbar height and 2 pixels: a 400-pixel tab with a 25-pixel toolbar gives a 341-pixel
    ''' list. The map is set to the full size of its panel before the job grid is resized.
    ''' </summary>
    Private Sub ResizeAllObjects()
        treFarmFieldList.Height = SplitContainer2.Panel1.Height - toolCustomer.Height - 2

        'Resize the device management list object heights
        lstVehicles.Height = tabDeviceMgt.Height - 32 - toolVehicles.Height - 2
        lstImplements.Height = tabDeviceMgt.Height - 32 - toolImplements.Height - 2
        lstOperators.Height = tabDeviceMgt.Height - 32 - toolOperators.Height - 2
        lstDevices.Height = tabDeviceMgt.Height - 32 - toolDevices.Height - 2
        lstJobTypes.Height = tabDeviceMgt.Height - 32 - toolJobTypes.Height - 2

        MainMap.Size = New System.Drawing.Size(SplitContainer3.Panel1.Width, SplitContainer3.Panel1.Height)

        ResizeJobGrid()
    End Sub

    Private Sub SplitContainer2_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer2.SplitterMoved
        ResizeAllObjects()
    End Sub

    Private Sub SplitContainer3_SplitterMoved(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SplitContainer3.SplitterMoved
        ResizeAllObjects()
    End Sub

#End Region

#Region "Tab navigation"

    ''' <summary>
    ''' While another form is open on the recording layout, changing tabs only asks that form to
    ''' close and returns without rendering the new tab. Otherwise each tab is rendered as it is
    ''' selected; for the map tab that means resizing, resetting the in-view flags and drawing the
    ''' selected farm's or field's boundaries.
    ''' </summary>
    Private Sub tabMain_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tabMain.SelectedIndexChanged
        If Me.CurrentOpenForm IsNot Nothing Then
            Me.RecordingLayout.formView.closeForm(False)
            Exit Sub
        End If
        If tabMain.SelectedTab.Equals(tabMap) Then
            ' Under Mono the hidden tab's panels are not sized while the window is resized.
            ResizeAllObjects()


            'On entry to the map tab we always want all objects on the map not just those currently in the currently viewport
            ResetAllInCurrentViewFlags()

            'Add the current farm/field boundaries to the map - these are only added when accessing the map as this is when
            'memory overhead will be low so unlikely to cause a crash

            Dim currentState = CustomerStore.GetState()
            ' The tree draws for a farm or a field depending on what is selected in the customer
            ' store; any other selection type draws nothing.
            Dim selectedType As CustomerSelectedType = currentState.getSelectedType()
            If selectedType.Equals(CustomerSelectedType.FARM) Then
                CustomerTree.drawMapForFarm()
            ElseIf selectedType.Equals(CustomerSelectedType.FIELD) Then
                CustomerTree.drawMapForField()
            End If
        End If
        If tabMain.SelectedTab.Equals(tabFieldRecords) Then
            RecordingLayout.render()
        End If
        If tabMain.SelectedTab.Equals(tabConfig) Then
            ConfigView.render()
        End If
        If tabMain.SelectedTab.Equals(tabDataExchange) Then
            DataExchangeLayout.render()
        End If
        If tabMain.SelectedTab.Equals(tabReports) Then
            ReportLayout.render()
        End If


    End Sub

#End Region

#Region "Map"

    ''' <summary>
    ''' Only acts when no boundary or point mode is active, so clicks made while editing do not
    ''' change the device list. The marker's Tag is looked up as a device GUID, and -1 (not found)
    ''' leaves the current selection unchanged.
    ''' </summary>
    Private Sub Map_OnMarkerClick(ByVal item As GMap.NET.WindowsForms.GMapMarker, ByVal e As System.Windows.Forms.MouseEventArgs)
        'When clicking on device marker, highlight it in the list of devices
        If CurrentBoundaryMode = NewBoundaryMode.None And CurrentPointMode = NewPointMode.None Then
            Dim iSelectedDevice As Integer = FindDeviceIndexByGuid(item.Tag)

            If iSelectedDevice <> -1 Then
                lstDevices.SelectedIndex = iSelectedDevice
            End If
        End If

    End Sub

    Private Sub Map_OnPolygonClick(ByVal item As GMap.NET.WindowsForms.GMapPolygon, ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub

    ''' <summary>
    ''' Left clicks are converted from screen position to latitude/longitude, then to map
    ''' coordinates, because the zone-map helpers work in map units while the markers use GPS. Each
    ''' mode is tested with a separate If, so a click is handled by every branch whose mode matches
    ''' when that branch is reached.
    ''' </summary>
    Private Sub Map_OnClick(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            Dim point As GMap.NET.PointLatLng = MainMap.FromLocalToLatLng(e.X, e.Y)

            Dim xMap As Double
            Dim yMap As Double
            ConvertGPSToMap(point.Lng, point.Lat, xMap, yMap)

            ' In search mode the click picks the zone polygon that contains it; -1 means none was
            ' hit and the edit form is left unchanged.
            If (CurrentEditZoneMapMode = EditZoneMapMode.Searching) Then
                Dim pointIndex = ZoneMapHelper.FindPolygon(xMap, yMap)
                If pointIndex <> -1 Then
                    frmEditZoneMap.UpdatePolygon(pointIndex)
                End If
            End If
            If CurrentEditZoneMapMode = EditZoneMapMode.SplitInsidePoints Then
                ' Split points are added only inside the current polygon, and are stored in both
                ' map and GPS coordinates.
                If ZoneMapHelper.InPoly(xMap, yMap) Then
                    ZoneMapHelper.AddSplitPoint(xMap, yMap, point.Lng, point.Lat)
                    MapHelper.AddMarkerToZoneMapForSplit(point.Lng, point.Lat)
                End If
            End If
            If CurrentEditZoneMapMode = EditZoneMapMode.SplitFirstPoint Then

                ' Finds the polygon edge point nearest the click. A result of 0 for both X and Y
                ' is treated as "not found" and shows a retry message.
                ZoneMapHelper.FindNearestDownstreamPointNew(xMap, yMap)
                If Not ZoneMapHelper.NearestPointX = 0 And Not ZoneMapHelper.NearestPointY = 0 Then

                    Dim longitude As Double
                    Dim latitude As Double
                    ConvertMapToGPS(ZoneMapHelper.NearestPointX, ZoneMapHelper.NearestPointY, longitude, latitude)
                    ' The nearest point is inserted after the downstream vertex, and the split
                    ' starts at the next index. For example, a downstream index of 4 gives a split
                    ' start of 5. The mode then moves to SplitInsidePoints, so later clicks inside
                    ' the polygon add split points.
                    ZoneMapHelper.InsertPointIntoPolygon(ZoneMapHelper.NearestPointX, ZoneMapHelper.NearestPointY, longitude, latitude, ZoneMapHelper.CurrentPolygon, ZoneMapHelper.NearestPointDownStream)
                    ZoneMapHelper.SplitStartPointNumber = ZoneMapHelper.NearestPointDownStream + 1
                    ZoneMapHelper.CurrentEditZoneMapMode = EditZoneMapMode.SplitInsidePoints
                    MapHelper.AddMarkerToZoneMapForSplit(longitude, latitude)

                Else
                    MsgBox("There was a problem adding that point, please try again")
                End If


            End If
            If CurrentEditZoneMapMode = EditZoneMapMode.Add Then
                ZoneMapHelper.AddSplitPoint(xMap, yMap, point.Lng, point.Lat)
                MapHelper.AddMarkerToZoneMapForSplit(point.Lng, point.Lat)
            End If
            ' Rotated-grid setup takes two clicks inside the field boundary. The first click
            ' stores point 1 and exits, so the same click cannot also be taken as point 2. The
            ' second stores point 2 and builds the grid. Clicks outside the boundary only show a
            ' message and leave the step unchanged, and once both points are set, further clicks
            ' do nothing here.
            If CurrentPointMode = NewPointMode.RotatedGrid Or
               CurrentPointMode = NewPointMode.RotatedGridWithZoneMap Then
                If CurrentPointEditMode = PointEditMode.None Then
                    'When adding a direction edge point to set up a rotated job the new point is always within the current boundary
                    If InBoundary(point.Lng, point.Lat) Then
                        AddPointToRotatedGrid(point.Lng, point.Lat, 1)
                        CurrentPointEditMode = PointEditMode.FirstRotatedPoint
                        RotatedPoint1 = point
                        Exit Sub
                    Else
                        MsgBox("Please click within the field boundary")
                    End If
                End If
                If CurrentPointEditMode = PointEditMode.FirstRotatedPoint Then
                    If InBoundary(point.Lng, point.Lat) Then
                        AddPointToRotatedGrid(point.Lng, point.Lat, 2)
                        CurrentPointEditMode = PointEditMode.SecondRotatedPoint
                        RotatedPoint2 = point
                        UpdateRotatedGrid()
                        Exit Sub
                    Else
                        MsgBox("Please click within the field boundary")
                    End If
                End If
            End If

        End If
    End Sub

    Private Sub Map_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        ' Dragging works only after marker-enter has stored a vertex index and while the left
        ' button is held. Each move writes the vertex position rounded to 6 decimal places, so
        ' 51.1234567 becomes 51.123457.
        If CurrentEditZoneMapMode = EditZoneMapMode.EditPolygon And ZoneMapHelper.SelectedPointToMove.HasValue Then
            'When mouse down has been pressed the point to be moved is selected, here the user is physically
            'dragging the point that has been selected by clicking once and pressing down on the mouse button
            If e.Button = MouseButtons.Left Then
                Dim point As GMap.NET.PointLatLng = MainMap.FromLocalToLatLng(e.X, e.Y)
                ZoneMapHelper.MovePoint(ZoneMapHelper.CurrentPolygon, ZoneMapHelper.SelectedPointToMove, Math.Round(point.Lng, 6), Math.Round(point.Lat, 6))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid and its sample points from the current two rotated points. In the zone-map
    ''' variant it also builds grid squares from those points, the boundary and the grid size, and
    ''' clears the "RotatedGridZoneMap" layer before adding them, so repeated drags do not leave old
    ''' squares behind.
    ''' </summary>
    Private Sub UpdateRotatedGrid()
        BuildRotatedGrid()
        AddPointsRotatedGridSample(NewPointJobPoints)

        If CurrentPointMode = NewPointMode.RotatedGridWithZoneMap Then
            BuildGrid(RotatedPoint1, RotatedPoint2, pwxmlBoundary, RotatedGridSize)
            ClearSelectedOverlay(FindLayerByName("RotatedGridZoneMap"))
            AddGridZoneMap(FinalSquares)
        End If
    End Sub


    ''' <summary>
    ''' The marker under the cursor is recorded for each active mode by parsing its Tag as an
    ''' integer. Markers whose Tag does not convert fall into the Catch and clear the selection (-1,
    ''' or Nothing for the zone-map vertex), so only numbered point markers can be picked.
    ''' </summary>
    Private Sub Map_OnMarkerEnter(ByVal item As GMap.NET.WindowsForms.GMapMarker)
        'If in Boundary Edit mode and on a point then highlight it so that it can be deleted
        If CurrentBoundaryMode = NewBoundaryMode.Editing Then
            Try
                SelectedBoundaryPoint = Convert.ToInt32(item.Tag)
            Catch ex As Exception
                SelectedBoundaryPoint = -1
            End Try
        End If
        If CurrentPointMode = NewPointMode.Editing Then
            Try
                SelectedPointJobPoint = Convert.ToInt32(item.Tag)
            Catch ex As Exception
                SelectedPointJobPoint = -1
            End Try
        End If

        If CurrentPointMode = NewPointMode.RotatedGrid Or
           CurrentPointMode = NewPointMode.RotatedGridWithZoneMap Then
            Try
                SelectedPointJobPoint = Convert.ToInt32(item.Tag)
            Catch ex As Exception
                SelectedPointJobPoint = -1
            End Try
        End If
        If CurrentEditZoneMapMode = EditZoneMapMode.EditPolygon Then
            Try
                ZoneMapHelper.SelectedPointToMove = Convert.ToInt32(item.Tag)
            Catch ex As Exception
                ZoneMapHelper.SelectedPointToMove = Nothing
            End Try
        End If
    End Sub

    Private Sub Map_OnMarkerLeave(ByVal item As GMap.NET.WindowsForms.GMapMarker)
        ' Selections are cleared on leave only when no button is held. During a drag the cursor
        ' leaves the marker, and the selection has to survive until MouseUp applies the move.
        If CurrentBoundaryMode = NewBoundaryMode.Editing And MousePressDown = False Then
            SelectedBoundaryPoint = -1

        End If
        If CurrentPointMode = NewPointMode.Editing And MousePressDown = False Then
            SelectedPointJobPoint = -1
        End If

        If (CurrentPointMode = NewPointMode.RotatedGrid Or
           CurrentPointMode = NewPointMode.RotatedGridWithZoneMap) And MousePressDown = False Then
            SelectedPointJobPoint = -1
        End If

        If CurrentEditZoneMapMode = EditZoneMapMode.EditPolygon And MousePressDown = False Then
            ZoneMapHelper.SelectedPointToMove = Nothing
        End If
    End Sub

    Private Sub Map_OnMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        MousePressDown = True
    End Sub

    Private Sub Map_OnMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            ' The release position is the target for every edit below. It is converted to map
            ' coordinates here, although the branches below pass only the GPS values.
            Dim PressUpPos As GMap.NET.PointLatLng = MainMap.FromLocalToLatLng(e.X, e.Y)
            Dim xMap As Double
            Dim yMap As Double

            ConvertGPSToMap(PressUpPos.Lng, PressUpPos.Lat, xMap, yMap)


            ' In mapping mode each release adds a boundary vertex. Length and area need at least
            ' two points, and are shown as metres to 1 decimal place and hectares to 3.
            If CurrentBoundaryMode = NewBoundaryMode.Mapping Then
                'Adding a new boundary point in map for Mapper
                AddNewBoundaryPoint(PressUpPos.Lng, PressUpPos.Lat)

                UpdateNewBoundary()

                If GetNumPoints() > 1 Then
                    frmNewBoundary.lblNewBoundaryLength.Text = "Length: " & Math.Round(GetLength(), 1).ToString & "M"
                    frmNewBoundary.lblNewBoundaryArea.Text = "Area: " & Math.Round(GetArea(), 3).ToString & "ha"
                End If

            End If

            If CurrentBoundaryMode = NewBoundaryMode.Searching Then
                'Search for boundary that it clicked on, and then highlight it
                For iLayer As Integer = 0 To MainMap.Overlays.Count - 1
                    If Strings.Left(MainMap.Overlays.Item(iLayer).Id, 8) = "Boundary" Then
                        If MainMap.Overlays.Item(iLayer).Polygons.Item(0).IsInside(PressUpPos) Then
                            Dim strFieldGuid As String = MainMap.Overlays.Item(iLayer).Id.Split("|")(1)

                            CurrentBoundaryMode = NewBoundaryMode.None

                            Dim currentField As Field = GetFieldFromGuid(CustomerStore.GetState().selectedCustomer.Guid, CustomerStore.GetState().selectedFarm.Guid, strFieldGuid)

                            Dim customer = CustomerStore.GetState()
                            ' The customer store is updated with the clicked field before the date
                            ' list and the boundary overlay are refreshed, because both read the
                            ' selected field from the store.
                            CustomerStore.SetState(New CustomerAction(CustomerActionType.UPDATE_SELECTED_FIELD, New CustomerPayload(customer.selectedCustomer, customer.selectedFarm, currentField)))

                            UpdateDateListForField()

                            'Zoom to the boundary just defined
                            FilterMapByDistance = True

                            ClearSingleJobOverlay()
                            ClearBoundaryOverlays()

                            'Draw the boundary on the map
                            AddFieldBoundaryOverlay(CustomerStore.GetState().selectedField.Guid, True, MainMap, False, Color.FromArgb(50, 255, 0, 0), Color.Blue, 1)

                            'Then zoom to fit the current bounds
                            Dim longitude As Double = CurrentMaxX - CurrentMinX
                            Dim latitude As Double = CurrentMaxY - CurrentMinY

                            If Not longitude = 0 And Not latitude = 0 Then
                                MainMap.SetZoomToFitRect(New GMap.NET.RectLatLng(CurrentMaxY, CurrentMinX, longitude, latitude))
                                BoundaryAvailable = True
                            Else
                                BoundaryAvailable = False

                                'If no boundary available then center the map based on the customer farm.
                                Dim farmLatLng As PointF = BBCoreWSHelper.GetFarmLatLng(CustomerStore.GetState().selectedCustomer.Guid)
                                If Not farmLatLng.X = 0 And Not farmLatLng.Y = 0 Then
                                    MainMap.Position = New GMap.NET.PointLatLng(farmLatLng.Y, farmLatLng.X)
                                    MainMap.Zoom = 16
                                End If
                            End If

                            'Also select on field tree
                            For iNode As Integer = 0 To treFarmFieldList.SelectedNode.GetNodeCount(False) - 1
                                If treFarmFieldList.SelectedNode.Nodes.Item(iNode).Name = CustomerStore.GetState().selectedField.Guid Then
                                    treFarmFieldList.SelectedNode = treFarmFieldList.SelectedNode.Nodes.Item(iNode)
                                    Exit For
                                End If
                            Next iNode

                            Exit For
                        End If
                    End If
                Next iLayer
            End If

            If CurrentBoundaryMode = NewBoundaryMode.Editing Then
                ' Boundary editing is a drag: the vertex picked on marker enter is moved to where
                ' the button is released.
                If SelectedBoundaryPoint <> -1 Then
                    'Move to start boundary point
                    UpdateBoundaryPoint(SelectedBoundaryPoint, PressUpPos.Lng, PressUpPos.Lat)


                End If

            End If

            If CurrentPointMode = NewPointMode.Editing Then
                ' The point-edit sub-mode decides what a release does: Add places a new point
                ' there, Move relocates the selected point, and Delete asks for confirmation and
                ' then removes it. After a delete the sub-mode goes back to Move and the edit
                ' panel is refreshed.
                If CurrentPointEditMode = PointEditMode.Add Then
                    AddPointToPointJob(PressUpPos.Lng, PressUpPos.Lat)

                End If

                If CurrentPointEditMode = PointEditMode.Move Then
                    If SelectedPointJobPoint <> -1 Then
                        'Move point to specified location
                        UpdatePointJobPoint(SelectedPointJobPoint, PressUpPos.Lng, PressUpPos.Lat)
                    End If
                End If

                If CurrentPointEditMode = PointEditMode.Delete Then
                    If SelectedPointJobPoint <> -1 Then

                        If MessageBox.Show(Me, "Are you sure you want to delete this point?", "Are your sure", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                            DeletePointFromPointJob(SelectedPointJobPoint, PressUpPos.Lng, PressUpPos.Lat)

                            CurrentPointEditMode = PointEditMode.Move
                            frmEditPointJob.UpdatePointJobPanel()
                        End If
                    End If
                End If

            End If
            If CurrentPointMode = NewPointMode.RotatedGrid Or
               CurrentPointMode = NewPointMode.RotatedGridWithZoneMap Then
                ' Dragging either rotated direction point stores the new position, moves its
                ' marker and rebuilds the whole grid; other marker indexes are ignored.
                If SelectedPointJobPoint <> -1 Then
                    If SelectedPointJobPoint = 1 Then
                        'if dragging rotated point 1 then update both the map and the grid
                        RotatedPoint1 = PressUpPos
                        UpdatePointInRotatedGrid(PressUpPos, 1)
                        UpdateRotatedGrid()
                    End If
                    If SelectedPointJobPoint = 2 Then
                        'if dragging rotated point 2 then update both the map and the grid
                        RotatedPoint2 = PressUpPos
                        UpdatePointInRotatedGrid(PressUpPos, 2)
                        UpdateRotatedGrid()
                    End If
                End If
            End If
        End If
        ' Cleared after all the edits above, so marker-leave events during the drag did not drop
        ' the selection these edits relied on.
        MousePressDown = False


    End Sub


    Private Sub Map_DoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs)

    End Sub

#End Region


#Region "Vehicle"

    ''' <summary>
    ''' Refreshes the vehicle collection from the web service, then refills the list in collection
    ''' order, so a list index matches the index into Vehicles.
    ''' </summary>
    Private Sub UpdateVehicleList()

        BBCoreWSHelper.UpdateListOfVehicles()
        lstVehicles.Items.Clear()

        For iItem As Integer = 0 To Vehicles.Count - 1

            lstVehicles.Items.Add(Vehicles(iItem).Name)

        Next iItem

    End Sub


#End Region

End Class
