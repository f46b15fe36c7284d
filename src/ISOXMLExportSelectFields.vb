' Drives the wizard page where the user picks fields of the selected farm and an output folder,
' then exports their prescription files as an ISOXML task data set. On load it reads the export
' template from the wizard's shared data, records the main map's centre and zoom as a start view,
' and fills a checked list from the customer store's selected farm. Checking items redraws their
' boundaries on an embedded square map. When Next is pressed, ProcessNextButton validates the
' choices, fetches export records for the checked field GUIDs, downloads every referenced file,
' filters them by the template into boundary and prescription pairs, and hands those pairs to the
' converter.
Imports System.IO
Imports System.Threading
Imports BlackBoxCore.DataExchangeImportExportWS

Public Class ISOXMLExportSelectFields
    Implements IsWizardForm

    ''' <summary>
    ''' Parent wizard, taken from Me.Parent in Load; UpdateButtons and ProcessNextButton use it, so
    ''' Load must run before either.
    ''' </summary>
    Dim wizardForm As WizardView
    ''' <summary>
    ''' Fields of the selected farm, refilled by PoplateFields whenever the state shows a farm
    ''' selected; BuildFieldList adds these objects directly as list items.
    ''' </summary>
    Dim fields As New List(Of Field)
    ''' <summary>
    ''' GUID strings of the checked fields, cleared and rebuilt from the list's checked items at the
    ''' start of ProcessNextButton.
    ''' </summary>
    Dim selectedFieldGuids As New List(Of String)

    Private WithEvents mapDisplay As New BlackBoxCore.MapFarmReport

    ''' <summary>
    ''' Map centre and zoom captured at load; CheckBoxUpdated returns the map to this view when no
    ''' field is checked.
    ''' </summary>
    Dim startPoint As New GMap.NET.PointLatLng
    Dim startZoom As Double


    ''' <summary>
    ''' Replaced in Load by the template held in wizardData(0); BuildListToExport and
    ''' ProcessNextButton read its product, year, boundary and option flags.
    ''' </summary>
    Dim exportTemplate As New ISOXMLExportTemplate

    Private Sub ISOXMLExportSelectFields_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The cast throws if this page is not hosted directly inside a WizardView.
        wizardForm = DirectCast(Me.Parent, WizardView)
        ' Restores the last export folder, which ExportFolderButton_Click saves whenever a folder
        ' is chosen.
        TemplateSettingsHelper.Load()
        If TemplateSettingsHelper.settings.ISOXMLExportFolder <> "" Then
            ExportFolderText.Text = TemplateSettingsHelper.settings.ISOXMLExportFolder
        End If


        ' The state-change handler is attached before the template cast, so it stays attached even
        ' if Load exits early; the Disposed handler removes it.
        EventInit()
        InitForm()
        ClearError()

        Try
            ' If wizardData(0) is missing or is not an export template, Load stops here, leaving
            ' the map uncreated and the field list empty.
            exportTemplate = CType(wizardForm.wizardData(0), ISOXMLExportTemplate)
        Catch ex As Exception
            Exit Sub
        End Try


        ' Copies the main map's current centre and zoom so this page opens on the same area.
        InitMap(MapHelper.MainMap.ViewArea.LocationMiddle, MapHelper.MainMap.Zoom)

        mapDisplay.StartPos = startPoint
        ' CInt rounds half to even, so a start zoom of 12.5 becomes 12 and 13.5 becomes 14, while
        ' startZoom keeps the exact value for later resets.
        mapDisplay.StartZoom = CInt(startZoom)

        mapDisplay.InitEvents()
        ' The map is created at the panel's size here; MapPanel_Resize then keeps it square.
        mapDisplay.Init(MapPanel.Width, MapPanel.Height, MapType.RoadMap)

        MapPanel.Controls.Add(mapDisplay.Map)

        render()

    End Sub

    ''' <summary>
    ''' Paint keeps the main farm tree disabled on every repaint.
    ''' </summary>
    Private Sub ISOXMLExportSelectFields_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        frmMain.treFarmFieldList.Enabled = False
    End Sub

    Private Sub EventInit()
        AddHandler CustomerStore.stateChange, AddressOf HandleCustomerStateChange
    End Sub

    Private Sub ISOXMLExportSelectFields_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        RemoveHandler CustomerStore.stateChange, AddressOf HandleCustomerStateChange
    End Sub


    Private Sub InitForm()
        UpdateButtons()
        ButtonHelper.UpdateGeneralButtonStyle(Me.SelectAllButton)
        ButtonHelper.UpdateGeneralButtonStyle(Me.SelectNoneButton)
    End Sub

    Sub render()
        ' Renders from the store's current state; later state changes reach RenderLayout through
        ' HandleCustomerStateChange.
        RenderLayout(CustomerStore.GetState())
        frmMain.treFarmFieldList.Enabled = False
    End Sub

    Private Sub RenderLayout(customerState As CustomerState)
        ' Any open dialogs are closed before the layout is redrawn.
        Call DialogHelper.CloseDialogs
        Me.Dock = DockStyle.Fill

        ' Only a farm selection refreshes the list; for any other selected type the list and map
        ' keep what they had.
        If customerState.getSelectedType.Equals(CustomerSelectedType.FARM) Then
            Call PoplateFields()
            ' The list is rebuilt from scratch, so a state change while this page is open drops
            ' every check mark.
            Call buildFieldList()
        End If


    End Sub

    Sub InitMap(startP As GMap.NET.PointLatLng, startZ As Double)
        ' Coordinates are copied into the startPoint field, which mapDisplay.StartPos and the
        ' empty-selection reset both read.
        startPoint.Lat = startP.Lat
        startPoint.Lng = startP.Lng
        startZoom = startZ
    End Sub

    Private Sub UpdateButtons()
        wizardForm.PreviousButton.Visible = True
    End Sub

    Private Sub SelectAllButton_Click(sender As Object, e As EventArgs) Handles SelectAllButton.Click
        ' Setting each item raises ItemCheck, which queues its own refresh; the direct call below
        ' refreshes the map again.
        For i As Integer = 0 To CheckedListBoxOfFields.Items.Count - 1
            CheckedListBoxOfFields.SetItemCheckState(i, CheckState.Checked)
        Next
        CheckBoxUpdated()

    End Sub

    Private Sub SelectNoneButton_Click(sender As Object, e As EventArgs) Handles SelectNoneButton.Click
        For i As Integer = 0 To CheckedListBoxOfFields.Items.Count - 1
            CheckedListBoxOfFields.SetItemCheckState(i, CheckState.Unchecked)
        Next
        CheckBoxUpdated()

    End Sub

    ''' <summary>
    ''' Keeps the map square, sized to the shorter side of the panel: a 400 by 300 panel gives a 300
    ''' by 300 map, and a 300 by 500 panel gives 300 by 300.
    ''' </summary>
    Private Sub MapPanel_Resize(sender As Object, e As EventArgs) Handles MapPanel.Resize
        If MapPanel.Height > MapPanel.Width Then
            mapDisplay.Map.Width = MapPanel.Width
            mapDisplay.Map.Height = MapPanel.Width
        Else
            mapDisplay.Map.Width = MapPanel.Height
            mapDisplay.Map.Height = MapPanel.Height
        End If
    End Sub

    Private Sub PoplateFields()
        Dim farm_guid As String
        farm_guid = CustomerStore.GetState().selectedFarm.Guid
        ' The list is taken straight from the selected farm in the store.
        fields = CustomerStore.GetState().selectedFarm.Fields
    End Sub

    Private Sub BuildFieldList()

        ' Items are added directly rather than bound through DataSource, so each item is the Field
        ' object itself and the checked handlers can cast it back to Field.
        CheckedListBoxOfFields.DisplayMember = "DeviceDisplayName"
        CheckedListBoxOfFields.ValueMember = "Value"

        CheckedListBoxOfFields.Items.Clear()

        For Each field In fields
            ' Every field starts unchecked.
            CheckedListBoxOfFields.Items.Add(field, False)
        Next

    End Sub

    Private Sub CheckBoxUpdated()

        ' With nothing checked the boundary layer is cleared and the map goes back to the view
        ' captured at load, since there are no extents to zoom to.
        If CheckedListBoxOfFields.CheckedItems.Count = 0 Then
            mapDisplay.ClearOverlays("Boundary")
            mapDisplay.Map.Position = startPoint
            mapDisplay.Map.Zoom = startZoom
        Else
            BuildBoundaryMaps()
        End If

    End Sub


    Private Sub BuildBoundaryMaps()
        ' All boundaries are cleared and the checked ones redrawn, so unchecking an item removes
        ' its outline.
        mapDisplay.ClearOverlays("Boundary")

        For i As Long = 0 To CheckedListBoxOfFields.CheckedItems.Count - 1
            Dim field As Field = CType(CheckedListBoxOfFields.CheckedItems(CInt(i)), Field)
            mapDisplay.AddFieldBoundaryForFarm(field.Guid.ToString)
        Next
        ' Zooms to the combined extents of the boundaries just added.
        mapDisplay.ZoomToExtents(mapDisplay.getExtents)
    End Sub

    Private Sub HandleCustomerStateChange(customerState As CustomerState)
        ' Store callback; it gets the new state as an argument instead of reading it from the
        ' store.
        RenderLayout(customerState)
    End Sub

    Private Sub UpdateSelectedFieldGuids()
        selectedFieldGuids.Clear()
        ' CheckedItems follows list order, so the GUIDs are collected in the order the fields
        ' appear.
        For i As Long = 0 To CheckedListBoxOfFields.CheckedItems.Count - 1
            Dim field As Field = CType(CheckedListBoxOfFields.CheckedItems(CInt(i)), Field)
            selectedFieldGuids.Add(field.Guid.ToString)
        Next
    End Sub


#Region " ERROR"

    Private Sub ClearError()
        ErrorLabel.Visible = False
    End Sub

    Private Sub ShowError(ErrorText As String)
        ErrorLabel.Text = ErrorText
        ErrorLabel.Visible = True
    End Sub


#End Region


    Public Sub UpdateNextButton(ByRef nextButton As System.Windows.Forms.Button) Implements IsWizardForm.UpdateNextButton
        ' The wizard's Next button is relabelled because this page runs the export instead of
        ' moving on.
        nextButton.Text = "Export"
    End Sub

    Public Sub ProcessCancelButton() Implements IsWizardForm.ProcessCancelButton

    End Sub

    ''' <summary>
    ''' Downloads, per export record, up to fifteen files (one boundary, four TSP, four MOP, four
    ''' Cal Mag, two Lime) whatever the template selects, while a status form counts progress.
    ''' </summary>
    Private Sub DownloadAllFiles(exportRecords() As ISOXMLExportDTO)

        frmStatus.UpdateProgressText("Downloading files")
        ' The bar gets fifteen steps per record less one: three records give 44. An empty array
        ' gives -1, and CType to Int16 throws OverflowException past 2184 records, because 2185
        ' times 15 minus 1 is 32774.
        frmStatus.SetProgressBarCount(CType(exportRecords.Count() * 15 - 1, Int16))
        frmStatus.TopMost = True
        frmStatus.Show()

        ' Lets the status form paint before the blocking downloads start.
        Application.DoEvents()
        Thread.Sleep(10)
        Dim i As Int16 = 0

        frmStatus.SetProgressValue(i)
        'For each field selected
        For Each exportRecord In exportRecords

            'Download field boundaries
            WebSync.CheckLocalFileAndDownload(exportRecord.FieldBoundaryFilename, False)
            ' The progress counter takes whatever SetProgressValue returns after each file, so the
            ' form decides how the counter advances.
            i = frmStatus.SetProgressValue(i)

            'Download TSP
            WebSync.CheckLocalFileAndDownload(exportRecord.TSP.Year1FileName, False)
            i = frmStatus.SetProgressValue(i)
            WebSync.CheckLocalFileAndDownload(exportRecord.TSP.Year2FileName, False)
            i = frmStatus.SetProgressValue(i)

            WebSync.CheckLocalFileAndDownload(exportRecord.TSP.Year3FileName, False)
            i = frmStatus.SetProgressValue(i)

            WebSync.CheckLocalFileAndDownload(exportRecord.TSP.Year4FileName, False)
            i = frmStatus.SetProgressValue(i)

            'Download MOP
            WebSync.CheckLocalFileAndDownload(exportRecord.MOP.Year1FileName, False)
            i = frmStatus.SetProgressValue(i)

            WebSync.CheckLocalFileAndDownload(exportRecord.MOP.Year2FileName, False)
            i = frmStatus.SetProgressValue(i)

            WebSync.CheckLocalFileAndDownload(exportRecord.MOP.Year3FileName, False)
            i = frmStatus.SetProgressValue(i)

            WebSync.CheckLocalFileAndDownload(exportRecord.MOP.Year4FileName, False)
            i = frmStatus.SetProgressValue(i)

            'Download Cal Mag
            WebSync.CheckLocalFileAndDownload(exportRecord.CalMag.Year1FileName, False)
            i = frmStatus.SetProgressValue(i)

            WebSync.CheckLocalFileAndDownload(exportRecord.CalMag.Year2FileName, False)
            i = frmStatus.SetProgressValue(i)

            WebSync.CheckLocalFileAndDownload(exportRecord.CalMag.Year3FileName, False)
            i = frmStatus.SetProgressValue(i)

            WebSync.CheckLocalFileAndDownload(exportRecord.CalMag.Year4FileName, False)
            i = frmStatus.SetProgressValue(i)

            'Download Lime
            WebSync.CheckLocalFileAndDownload(exportRecord.Lime.Year1FileName, False)
            i = frmStatus.SetProgressValue(i)

            WebSync.CheckLocalFileAndDownload(exportRecord.Lime.Year2FileName, False)
            i = frmStatus.SetProgressValue(i)
        Next

        ' The status form is hidden only on a normal finish; an exception from a download leaves
        ' it shown.
        frmStatus.Hide()

    End Sub

    ''' <summary>
    ''' Turns each record into boundary and prescription pairs, keeping only products and years
    ''' enabled in the template and non-empty file names. Lime has only years 1 and 2.
    ''' </summary>
    Private Function BuildListToExport(exportRecords() As ISOXMLExportDTO, sourceFolder As String) As List(Of ISOVRTandBoundary)
        'Build list of jobs to convert
        Dim iSOVRTandBoundaryList As New List(Of ISOVRTandBoundary)



        ' Adds a trailing backslash so names join into paths: a folder "C:\data" gives "C:\data\"
        ' and then "C:\data\file.xml".
        If Strings.Right(sourceFolder, 1) <> "\" Then
            sourceFolder = sourceFolder + "\"
        End If

        ' Per product and year, the two tests differ only in ExportBoundary, so at most one entry
        ' is added: with the boundary path when it is on, with an empty boundary when it is off.
        ' For two records with TSP and Lime enabled, years 1 and 2 on and all names present, each
        ' record adds 2 TSP and 2 Lime entries, giving 8.
        For Each exportRecord In exportRecords

            'TSP

            If exportRecord.TSP.Year1FileName <> "" And exportTemplate.ProductTSP = True And exportTemplate.Year1 = True And exportTemplate.ExportBoundary = True Then
                ' VB's And evaluates every operand, so each test reads all four values even when
                ' the first is false.
                iSOVRTandBoundaryList.Add(New ISOVRTandBoundary(sourceFolder + exportRecord.FieldBoundaryFilename, sourceFolder + exportRecord.TSP.Year1FileName))
            End If

            If exportRecord.TSP.Year1FileName <> "" And exportTemplate.ProductTSP = True And exportTemplate.Year1 = True And exportTemplate.ExportBoundary = False Then
                iSOVRTandBoundaryList.Add(New ISOVRTandBoundary("", sourceFolder + exportRecord.TSP.Year1FileName))
            End If

            If exportRecord.TSP.Year2FileName <> "" And exportTemplate.ProductTSP = True And exportTemplate.Year2 = True And exportTemplate.ExportBoundary = True Then
                iSOVRTandBoundaryList.Add(New ISOVRTandBoundary(sourceFolder + exportRecord.FieldBoundaryFilename, sourceFolder + exportRecord.TSP.Year2FileName))
            End If

            If exportRecord.TSP.Year2FileName <> "" And exportTemplate.ProductTSP = True And exportTemplate.Year2 = True And exportTemplate.ExportBoundary = False Then
                iSOVRTandBoundaryList.Add(New ISOVRTandBoundary("", sourceFolder + exportRecord.TSP.Year2FileName))
            End If

            If exportRecord.TSP.Year3FileName <> "" And exportTemplate.ProductTSP = True And exportTemplate.Year3 = True And exportTemplate.ExportBoundary = True Then
                iSOVRTandBoundaryList.Add(New ISOVRTandBoundary(sourceFolder + exportRecord.FieldBoundaryFilename, sourceFolder + exportRecord.TSP.Year3FileName))
            End If

            If exportRecord.TSP.Year3FileName <> "" And exportTemplate.ProductTSP = True And exportTemplate.Year3 = True And exportTemplate.ExportBoundary = False Then
                iSOVRTandBoundaryList.Add(New ISOVRTandBoundary("", sourceFolder + exportRecord.TSP.Year3FileName))
            End If

            If exportRecord.TSP.Year4FileName <> "" And exportTemplate.ProductTSP = True And exportTemplate.Year4 = True And exportTemplate.ExportBoundary = True Then
                iSOVRTandBoundaryList.Add(New ISOVRTandBoundary(sourceFolder + exportRecord.FieldBoundaryFilename, sourceFolder + exportRecord.TSP.Year4FileName))
            End If

            If exportRecord.TSP.Year4FileName <> "" And exportTemplate.ProductTSP = True And exportTemplate.Year4 = True And exportTemplate.ExportBoundary = False Then
                iSOVRTandBoundaryList.Add(New ISOVRTandBoundary("", sourceFolder + exportRecord.TSP.Year4FileName))
            End If

            'MOP

            If exportRecord.MOP.Year1FileName <> "" And exportTemplate.ProductMOP = True And exportTemplate.Year1 = True And exportTemplate.ExportBoundary = True Then
                iSOVRTandBoundaryList.Add(New ISOVRTandBoundary(sourceFolder + exportRecord.FieldBoundaryFilename, sourceFolder + exportRecord.MOP.Year1FileName))
            End If

            If exportRecord.MOP.Year1FileName <> "" And exportTemplate.ProductMOP = True And exportTemplate.Year1 = True And exportTemplate.ExportBoundary = False Then
                iSOVRTandBoundaryList.Add(New ISOVRTandBoundary("", sourceFolder + exportRecord.MOP.Year1FileName))
            End If

            If exportRecord.MOP.Year2FileName <> "" And exportTemplate.ProductMOP = True And exportTemplate.Year2 = True And exportTemplate.ExportBoundary = True Then
                iSOVRTandBoundaryList.Add(New ISOVRTandBoundary(sourceFolder + exportRecord.FieldBoundaryFilename, sourceFolder + exportRecord.MOP.Year2FileName))
            End If

            If exportRecord.MOP.Year2FileName <> "" And exportTemplate.ProductMOP = True And exportTemplate.Year2 = True And exportTemplate.ExportBoundary = False Then
                iSOVRTandBoundaryList.Add(New ISOVRTandBoundary("", sourceFolder + exportRecord.MOP.Year2FileName))
            End If

            If exportRecord.MOP.Year3FileName <> "" And exportTemplate.ProductMOP = True And exportTemplate.Year3 = True And exportTemplate.ExportBoundary = True Then
                iSOVRTandBoundaryList.Add(New ISOVRTandBoundary(sourceFolder + exportRecord.FieldBoundaryFilename, sourceFolder + exportRecord.MOP.Year3FileName))
            End If

            If exportRecord.MOP.Year3FileName <> "" And exportTemplate.ProductMOP = True And exportTemplate.Year3 = True And exportTemplate.ExportBoundary = False Then
                iSOVRTandBoundaryList.Add(New ISOVRTandBoundary("", sourceFolder + exportRecord.MOP.Year3FileName))
            End If

            If exportRecord.MOP.Year4FileName <> "" And exportTemplate.ProductMOP = True And exportTemplate.Year4 = True And exportTemplate.ExportBoundary = True Then
                iSOVRTandBoundaryList.Add(New ISOVRTandBoundary(sourceFolder + exportRecord.FieldBoundaryFilename, sourceFolder + exportRecord.MOP.Year4FileName))
            End If

            If exportRecord.MOP.Year4FileName <> "" And exportTemplate.ProductMOP = True And exportTemplate.Year4 = True And exportTemplate.ExportBoundary = False Then
                iSOVRTandBoundaryList.Add(New ISOVRTandBoundary("", sourceFolder + exportRecord.MOP.Year4FileName))
            End If

            'Cal Mag

            If exportRecord.CalMag.Year1FileName <> "" And exportTemplate.ProductCalMag = True And exportTemplate.Year1 = True And exportTemplate.ExportBoundary = True Then
                iSOVRTandBoundaryList.Add(New ISOVRTandBoundary(sourceFolder + exportRecord.FieldBoundaryFilename, sourceFolder + exportRecord.CalMag.Year1FileName))
            End If

            If exportRecord.CalMag.Year1FileName <> "" And exportTemplate.ProductCalMag = True And exportTemplate.Year1 = True And exportTemplate.ExportBoundary = False Then
                iSOVRTandBoundaryList.Add(New ISOVRTandBoundary("", sourceFolder + exportRecord.CalMag.Year1FileName))
            End If

            If exportRecord.CalMag.Year2FileName <> "" And exportTemplate.ProductCalMag = True And exportTemplate.Year2 = True And exportTemplate.ExportBoundary = True Then
                iSOVRTandBoundaryList.Add(New ISOVRTandBoundary(sourceFolder + exportRecord.FieldBoundaryFilename, sourceFolder + exportRecord.CalMag.Year2FileName))
            End If

            If exportRecord.CalMag.Year2FileName <> "" And exportTemplate.ProductCalMag = True And exportTemplate.Year2 = True And exportTemplate.ExportBoundary = False Then
                iSOVRTandBoundaryList.Add(New ISOVRTandBoundary("", sourceFolder + exportRecord.CalMag.Year2FileName))
            End If

            If exportRecord.CalMag.Year3FileName <> "" And exportTemplate.ProductCalMag = True And exportTemplate.Year3 = True And exportTemplate.ExportBoundary = True Then
                iSOVRTandBoundaryList.Add(New ISOVRTandBoundary(sourceFolder + exportRecord.FieldBoundaryFilename, sourceFolder + exportRecord.CalMag.Year3FileName))
            End If

            If exportRecord.CalMag.Year3FileName <> "" And exportTemplate.ProductCalMag = True And exportTemplate.Year3 = True And exportTemplate.ExportBoundary = False Then
                iSOVRTandBoundaryList.Add(New ISOVRTandBoundary("", sourceFolder + exportRecord.CalMag.Year3FileName))
            End If

            If exportRecord.CalMag.Year4FileName <> "" And exportTemplate.ProductCalMag = True And exportTemplate.Year4 = True And exportTemplate.ExportBoundary = True Then
                iSOVRTandBoundaryList.Add(New ISOVRTandBoundary(sourceFolder + exportRecord.FieldBoundaryFilename, sourceFolder + exportRecord.CalMag.Year4FileName))
            End If

            If exportRecord.CalMag.Year4FileName <> "" And exportTemplate.ProductCalMag = True And exportTemplate.Year4 = True And exportTemplate.ExportBoundary = False Then
                iSOVRTandBoundaryList.Add(New ISOVRTandBoundary("", sourceFolder + exportRecord.CalMag.Year4FileName))
            End If

            'Lime

            If exportRecord.Lime.Year1FileName <> "" And exportTemplate.ProductLime = True And exportTemplate.Year1 = True And exportTemplate.ExportBoundary = True Then
                iSOVRTandBoundaryList.Add(New ISOVRTandBoundary(sourceFolder + exportRecord.FieldBoundaryFilename, sourceFolder + exportRecord.Lime.Year1FileName))
            End If

            If exportRecord.Lime.Year1FileName <> "" And exportTemplate.ProductLime = True And exportTemplate.Year1 = True And exportTemplate.ExportBoundary = False Then
                iSOVRTandBoundaryList.Add(New ISOVRTandBoundary("", sourceFolder + exportRecord.Lime.Year1FileName))
            End If

            If exportRecord.Lime.Year2FileName <> "" And exportTemplate.ProductLime = True And exportTemplate.Year2 = True And exportTemplate.ExportBoundary = True Then
                iSOVRTandBoundaryList.Add(New ISOVRTandBoundary(sourceFolder + exportRecord.FieldBoundaryFilename, sourceFolder + exportRecord.Lime.Year2FileName))
            End If

            If exportRecord.Lime.Year2FileName <> "" And exportTemplate.ProductLime = True And exportTemplate.Year2 = True And exportTemplate.ExportBoundary = False Then
                iSOVRTandBoundaryList.Add(New ISOVRTandBoundary("", sourceFolder + exportRecord.Lime.Year2FileName))
            End If


        Next

        ' Order is record by record, then TSP, MOP, Cal Mag and Lime, each by year.
        Return iSOVRTandBoundaryList

    End Function

    ''' <summary>
    ''' Runs the export when Next, now labelled Export, is pressed; it returns False to keep the
    ''' page open after showing an error, or True after the export once the wizard forms are closed.
    ''' </summary>
    Public Function ProcessNextButton() As Boolean Implements IsWizardForm.ProcessNextButton
        UpdateSelectedFieldGuids()

        ' Validation runs in this order, and only the first failure is shown: no field checked,
        ' then empty folder, then a folder that does not exist.
        If selectedFieldGuids.Count = 0 Then
            ShowError("Please select a field before building the report")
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

        ' The wait cursor is restored only when the method reaches its end; an exception during
        ' the export leaves it in place.
        Cursor = Cursors.WaitCursor

        If selectedFieldGuids.Count > 0 Then

            UtilHelper.ShowPleaseWait("Retrieving data for report")
            ' Fetches one export record per request over the web service using the checked GUIDs;
            ' the please-wait message covers only this call.
            Dim exportRecords() As ISOXMLExportDTO = ISOXMLExportHelperWS.GetListOfJobsToExport(selectedFieldGuids)

            UtilHelper.HidePleaseWait()

            ' Files must be local before BuildListToExport builds paths under
            ' FileHelper.LocalStorage, since the converter reads from there.
            DownloadAllFiles(exportRecords)

            UtilHelper.ShowPleaseWait("Exporting files")

            Dim iSOVRTandBoundaryList As List(Of ISOVRTandBoundary) = BuildListToExport(exportRecords, FileHelper.LocalStorage)

            'Convert Dataset to XML files
            Dim gridOption As Int16
            ' OptionGrid1 selects grid option 1; anything else selects 2.
            If exportTemplate.OptionGrid1 = True Then
                gridOption = 1
            Else
                gridOption = 2
            End If

            ' Writes the task data into the chosen folder using the pairs, the grid option, the
            ' zip and task-naming options from the template, and the selected farm's name.
            ISOXMLHelper.ConvertPWXMLVRTToISOXMLTaskDataFile(ExportFolderText.Text + "\", iSOVRTandBoundaryList, gridOption, 100, exportTemplate.OptionZipAtEnd, exportTemplate.OptionTaskAddFieldName, CustomerStore.GetState().selectedFarm.Name)


            UtilHelper.HidePleaseWait()

        End If

        Cursor = Cursors.Default

        ' Ends the wizard and moves to the mapping tab once the export has finished.
        wizardForm.CloseAllFormsAndSelectMappingTab()

        Return True


    End Function

    Private Sub ExportFolderButton_Click(sender As Object, e As EventArgs) Handles ExportFolderButton.Click
        If FolderBrowserDialog.ShowDialog() = DialogResult.OK Then
            ExportFolderText.Text = FolderBrowserDialog.SelectedPath
            ' The chosen folder is saved to the template settings at once, so Load shows it next
            ' time even if this export is never run.
            TemplateSettingsHelper.settings.ISOXMLExportFolder = ExportFolderText.Text
            TemplateSettingsHelper.Save()

        End If
    End Sub

    ''' <summary>
    ''' Selecting an item also refreshes the map, as some check changes may already be applied by
    ''' then.
    ''' </summary>
    Private Sub CheckedListBoxOfFields_SelectedValueChanged(sender As Object, e As EventArgs) Handles CheckedListBoxOfFields.SelectedValueChanged
        CheckBoxUpdated()
    End Sub

    Private Sub CheckedListBoxOfFields_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles CheckedListBoxOfFields.ItemCheck
        ' ItemCheck fires before the check state changes, so the map refresh runs afterwards.
        BeginInvoke(New MethodInvoker(AddressOf CheckBoxUpdated))
    End Sub

    Private Sub TableLayoutPanel1_Paint(sender As Object, e As PaintEventArgs) Handles TableLayoutPanel1.Paint

    End Sub
End Class
