''' <summary>
''' Lets the user pick a sample plan for the field already chosen in CustomerStore, enter or import
''' P, K, Mg and pH results per sample in a five-column grid, and turn those results into nutrient
''' maps, optional per-year variable-rate maps and a report. Load resolves the selected customer,
''' farm and field into list indexes, fetches the field's sample plans and fills the drop-down.
''' Choosing a plan fills the grid and enables the build and import buttons. Both build buttons
''' validate the grid, save each row through BBCoreWSHelper and into CustomerData.SampleResults,
''' then pick the grid or zone routine from the plan's Type. Each routine builds files in
''' DataFolder, uploads copies through UploadMap or UploadVRTMap, records summary rows against the
''' plan's JobId and shows a report form, all using the index fields set at load and on plan
''' selection.
''' </summary>
Public Class frmEnterPKResults

    ' Note - this version assumes that all values are for the whole in one go NOT x/y/z as previous versions.

    Private selectedCustomer As Customer
    Private selectedFarm As Farm
    Private selectedField As Field

    ''' <summary>
    ''' Positions of the selected customer, farm and field in CustomerData's nested lists, worked
    ''' out from GUIDs at load. A value of -1 means not found. Both build buttons refuse to run
    ''' while any of them is -1, and the processing routines use them to index Customers, Farms and
    ''' Fields directly.
    ''' </summary>
    Private SelectedCustomerIndex As Long = -1
    Private SelectedFarmIndex As Long = -1
    Private SelectedFieldIndex As Long = -1
    ''' <summary>
    ''' Set from the chosen plan's PlanIndex and used as a position in CustomerData.SamplePlans by
    ''' every later step, so PlanIndex must match the plan's place in that list. It is reset to -1
    ''' at load and after a new plan is created, which blocks both build buttons until a plan is
    ''' picked again.
    ''' </summary>
    Private SelectedSampleJobIndex As Long = -1
    ''' <summary>
    ''' Position of the chosen lime product in LimeProducts.LimeProductList. Only the two
    ''' recommendation routines fill it, just before the lime maps are built, and they reuse it for
    ''' the pH summary record.
    ''' </summary>
    Private SelectedLimeProductIndex As Long = -1

    Private startup As Boolean = True

    Private Sub frmEnterResults_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The three objects come from the shared CustomerStore state, so a customer, farm and
        ' field must already be chosen before this form is opened.
        selectedCustomer = CustomerStore.GetState.selectedCustomer
        selectedFarm = CustomerStore.GetState.selectedFarm
        selectedField = CustomerStore.GetState.selectedField

        ' Each lookup depends on the one before it: the farm index is found within the customer's
        ' GUID, and the field index needs both the customer and farm indexes, so these three calls
        ' must stay in this order.
        SelectedCustomerIndex = CustomerData.GetCustomerIndexFromGuid(selectedCustomer.Guid)
        SelectedFarmIndex = CustomerData.GetFarmIndexFromGuid(selectedCustomer.Guid, selectedFarm.Guid)
        SelectedFieldIndex = CustomerData.GetFieldIndexByGuid(SelectedCustomerIndex, SelectedFarmIndex, selectedField.Guid)

        SelectedSampleJobIndex = -1

        startup = True
        ' Refreshes CustomerData.SamplePlans for this field. FillSamplePlanList below reads that
        ' list, so the fetch must come first.
        BBCoreWSHelper.GetListOfSamplePlans(selectedField.Guid)

        txtCustomer.Text = selectedCustomer.CompanyName
        txtFarm.Text = selectedFarm.Name
        txtField.Text = selectedField.Name

        ' The customer, farm and field boxes are display only, because the selection is fixed by
        ' the shared state read above.
        txtCustomer.Enabled = False
        txtFarm.Enabled = False
        txtField.Enabled = False

        ' Import and both build buttons start disabled and are enabled only by
        ' drpSamplePlan_SelectedIndexChanged, once a plan has loaded its rows into the grid.
        btnImport.Enabled = False

        FillSamplePlanList()

        SetupGrid()

        btnBuildMapsAndRecs.Enabled = False
        btnBuildMapsOnly.Enabled = False

        startup = False

        ' Runs after everything else in Load, once the text boxes, list and grid have their
        ' content.
        dialog.UpdateSizeAndPosition()
    End Sub

    ''' <summary>
    ''' Helper created with the form and tied to frmMain through anchorScope. Load calls its
    ''' UpdateSizeAndPosition once setup is done.
    ''' </summary>
    Public dialog As New ModalHelper(Me) With {.anchorScope = frmMain}

    ''' <summary>
    ''' Centres the five grid columns, which the rest of the form treats as sample number (0), P
    ''' (1), K (2), Mg (3) and pH (4), then empties the grid. The grid must already have at least
    ''' five columns from the designer, or the Columns lookups fail.
    ''' </summary>
    Private Sub SetupGrid()
        gridResults.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        gridResults.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        gridResults.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        gridResults.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        gridResults.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        gridResults.Rows.Clear()

    End Sub

    ''' <summary>
    ''' Rebuilds the plan drop-down from CustomerData.SamplePlans, keeping only plans whose
    ''' FieldGuid equals the selected field's GUID. Items are added as SamplePlan objects, so
    ''' drpSamplePlan_SelectedIndexChanged can cast SelectedItem back to SamplePlan. DisplayMember
    ''' decides the text shown for each item.
    ''' </summary>
    Private Sub FillSamplePlanList()
        Dim t As Integer

        ' The data source is cleared first because WinForms does not allow Items to be changed
        ' while a DataSource is bound.
        drpSamplePlan.DataSource = Nothing
        drpSamplePlan.DisplayMember = "DeviceDisplayName"
        drpSamplePlan.ValueMember = "Value"
        drpSamplePlan.Items.Clear()

        ' Plans are listed only when the field was found at load. Example: with three plans in
        ' SamplePlans, of which two share this field's GUID, the list shows those two in their
        ' SamplePlans order.
        If SelectedFieldIndex <> -1 Then
            For t = 0 To CustomerData.SamplePlans.Count - 1
                If CustomerData.SamplePlans.Item(t).FieldGuid = selectedField.Guid Then
                    drpSamplePlan.Items.Add(CustomerData.SamplePlans.Item(t))
                End If
            Next
            ' Clearing the grid here drops any rows from a previously chosen plan, since the list
            ' selection is also gone.
            gridResults.Rows.Clear()

        End If

    End Sub

    ''' <summary>
    ''' Runs when the user picks a plan and also when the list is cleared, and the Nothing check
    ''' stops the cleared case. For a plan with no stored results it fills the grid with blank
    ''' numbered rows; otherwise it shows the stored results. It then enables import and both build
    ''' buttons.
    ''' </summary>
    Private Sub drpSamplePlan_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles drpSamplePlan.SelectedIndexChanged

        Dim t As Integer
        Dim i As Long
        Dim sPlan As SamplePlan
        sPlan = DirectCast(drpSamplePlan.SelectedItem, SamplePlan)
        If sPlan Is Nothing Then Exit Sub
        ' PlanIndex is used directly as a position in CustomerData.SamplePlans, both here and in
        ' every build routine.
        SelectedSampleJobIndex = sPlan.PlanIndex

        If SelectedCustomerIndex <> -1 Then
            Dim response As Long
            ' The grid is emptied before it is refilled, so rows are always indexed from 0. The
            ' Rows.Item(i) and Rows.Item(t) writes below rely on this.
            gridResults.Rows.Clear()

            ' Asks BBCoreWSHelper for the stored results of this plan's JobId. A return of 0 means
            ' none. Any other value fills the grid from CustomerData.SampleResults, so the row
            ' count comes from that list rather than from the returned value.
            response = BBCoreWSHelper.GetListOfPKMgpHValues(CustomerData.SamplePlans.Item(SelectedSampleJobIndex).JobId)
            If response = 0 Then
                ' No samples found so just add the sample few rows according to the sample plan

                For i = 0 To CustomerData.SamplePlans.Item(SelectedSampleJobIndex).NumSamples - 1
                    ' Blank rows are numbered from 1. Example: NumSamples = 3 gives rows numbered
                    ' 1, 2 and 3 with empty P, K, Mg and pH cells, which the build buttons reject
                    ' until they are filled.
                    gridResults.Rows.Add()
                    gridResults.Rows.Item(i).Cells(0).Value = i + 1
                Next i

            Else
                ' Display samples found
                For t = 0 To CustomerData.SampleResults.Count - 1
                    ' Each stored result becomes one row, in SampleResults order, with every value
                    ' written as text. The build buttons convert the text back with
                    ' Convert.ToSingle.
                    gridResults.Rows.Add()
                    gridResults.Rows.Item(t).Cells(0).Value = CustomerData.SampleResults.Item(t).SampleRef.ToString
                    gridResults.Rows.Item(t).Cells(1).Value = CustomerData.SampleResults.Item(t).SamplePValue.ToString
                    gridResults.Rows.Item(t).Cells(2).Value = CustomerData.SampleResults.Item(t).SampleKValue.ToString
                    gridResults.Rows.Item(t).Cells(3).Value = CustomerData.SampleResults.Item(t).SampleMgValue.ToString
                    gridResults.Rows.Item(t).Cells(4).Value = CustomerData.SampleResults.Item(t).SamplePhValue.ToString

                Next t
            End If

            ' Reached only when the customer index is valid, so a plan chosen while the customer
            ' is unresolved leaves the buttons disabled.
            btnBuildMapsAndRecs.Enabled = True
            btnBuildMapsOnly.Enabled = True
            btnImport.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Checks the edited value in one result column against that column's range and blanks the cell
    ''' if it fails: P 0 to 200, K 0 to 1000, Mg 0 to 500, pH 3 to 9. Only one branch can match a
    ''' given event, so the shared hasError flag never carries over between columns. Example: typing
    ''' 250 under P shows the 0 to 200 message and leaves the cell empty.
    ''' </summary>
    Private Sub gridResults_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridResults.CellEndEdit
        Dim hasError As Boolean = False
        Dim theValue As Single
        ' IsNumeric is tested before Convert.ToSingle, so text such as "abc" raises the message
        ' instead of a conversion exception. Both ends of the range are inclusive: 0 and 200 pass,
        ' while 200.1 fails.
        If e.ColumnIndex = 1 Then
            If Not IsNumeric(gridResults.Rows.Item(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                hasError = True
            Else
                theValue = Convert.ToSingle(gridResults.Rows.Item(e.RowIndex).Cells(e.ColumnIndex).Value)
                If theValue < 0 Or theValue > 200 Then hasError = True
            End If

            If hasError Then
                MsgBox("There is a problem with this value. The range is 0 to 200")
                ' The bad value is blanked rather than restored. The empty cell then fails the
                ' numeric check in the build buttons, so the user must enter the value again.
                gridResults.Rows.Item(e.RowIndex).Cells(e.ColumnIndex).Value = ""
            End If
        End If

        ' Same pattern for K, with a wider range of 0 to 1000.
        If e.ColumnIndex = 2 Then
            If Not IsNumeric(gridResults.Rows.Item(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                hasError = True
            Else
                theValue = Convert.ToSingle(gridResults.Rows.Item(e.RowIndex).Cells(e.ColumnIndex).Value)
                If theValue < 0 Or theValue > 1000 Then hasError = True
            End If

            If hasError Then
                MsgBox("There is a problem with this value. The range is 0 to 1000")
                gridResults.Rows.Item(e.RowIndex).Cells(e.ColumnIndex).Value = ""
            End If
        End If

        ' Same pattern for Mg, with a range of 0 to 500.
        If e.ColumnIndex = 3 Then
            If Not IsNumeric(gridResults.Rows.Item(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                hasError = True
            Else
                theValue = Convert.ToSingle(gridResults.Rows.Item(e.RowIndex).Cells(e.ColumnIndex).Value)
                If theValue < 0 Or theValue > 500 Then hasError = True
            End If

            If hasError Then
                MsgBox("There is a problem with this value. The range is 0 to 500")
                gridResults.Rows.Item(e.RowIndex).Cells(e.ColumnIndex).Value = ""
            End If
        End If

        ' pH has a lower bound of 3 rather than 0, so a typed 0 is blanked here. The zero check in
        ' the build buttons covers values that arrive without an edit, such as those set by
        ' btnImport_Click.
        If e.ColumnIndex = 4 Then
            If Not IsNumeric(gridResults.Rows.Item(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                hasError = True
            Else
                theValue = Convert.ToSingle(gridResults.Rows.Item(e.RowIndex).Cells(e.ColumnIndex).Value)
                If theValue < 3 Or theValue > 9 Then hasError = True
            End If

            If hasError Then
                MsgBox("There is a problem with this value. The range is 3 to 9")
                gridResults.Rows.Item(e.RowIndex).Cells(e.ColumnIndex).Value = ""
            End If
        End If

    End Sub

    ''' <summary>
    ''' Cancelling edits in column 0 keeps the sample number fixed. The build buttons send t + 1 as
    ''' the sample reference anyway, so this column is display only.
    ''' </summary>
    Private Sub gridResults_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles gridResults.CellBeginEdit
        If e.ColumnIndex = 0 Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Publishes one nutrient map. It reads DataFolder &amp; "output_" &amp; Nutrient &amp; ".xml"
    ''' (output_Mg.xml for "Mg") and copies it, with its .leg, .ext, .grd and .png siblings, into
    ''' LocalStorage under the name from CreateXMLFileNameOnly. It then compresses the copied XML,
    ''' registers the job as "Contour" labelled with the nutrient, uploads six files to
    ''' ServerFolder.Processed and returns the server file name for the summary records.
    ''' </summary>
    Private Function UploadMap(Nutrient As String) As String

        Dim fname As String = "output_" & Nutrient & ".xml"
        Dim sourcefile As String = FileHelper.DataFolder & fname
        Dim p As New Patchwork.Libraries.PWXML.Win32.PWXML

        Dim targetfile As String = ""
        Dim serverTargetFilename As String = ""
        ' CreateXMLFileNameOnly is called after LoadXMLFile and ReadWholeJob. Its result names the
        ' local copy and is also the value returned to the caller.
        If p.LoadXMLFile(sourcefile) Then
            p.ReadWholeJob()
            serverTargetFilename = p.CreateXMLFileNameOnly
            targetfile = FileHelper.LocalStorage & serverTargetFilename
            FileHelper.CopyFile(sourcefile, targetfile)
            ' Each sibling path is derived from the XML path by swapping the extension. So
            ' output_P.xml brings output_P.leg, .ext, .grd and .png with it, and the copies take
            ' the target's base name.
            FileHelper.CopyFile(FileHelper.ReplaceFileExtention(sourcefile, "leg"), FileHelper.ReplaceFileExtention(targetfile, "leg"))
            FileHelper.CopyFile(FileHelper.ReplaceFileExtention(sourcefile, "ext"), FileHelper.ReplaceFileExtention(targetfile, "ext"))
            FileHelper.CopyFile(FileHelper.ReplaceFileExtention(sourcefile, "grd"), FileHelper.ReplaceFileExtention(targetfile, "grd"))
            FileHelper.CopyFile(FileHelper.ReplaceFileExtention(sourcefile, "png"), FileHelper.ReplaceFileExtention(targetfile, "png"))

        End If

        ' Compress the file as a last minute option
        Dim zp As New C1ZipUtil
        ' The upload list below includes the target with a .zip extension, so it relies on this
        ' call leaving that file beside the target.
        zp.CompressThisFile(targetfile)

        ' The customer, farm and field GUIDs tie the uploaded map to the records chosen at load.
        ' The last two text arguments are "Contour" and the nutrient, so each of the four maps is
        ' labelled separately.
        BBCoreWSHelper.AddJobToWT3DB(selectedCustomer.Guid, selectedFarm.Guid, selectedField.Guid, serverTargetFilename, 0, 9, "Contour", Nutrient)
        Dim filelist As New List(Of String)
        filelist.Add(targetfile)
        filelist.Add(FileHelper.ReplaceFileExtention(targetfile, "leg"))
        filelist.Add(FileHelper.ReplaceFileExtention(targetfile, "ext"))
        filelist.Add(FileHelper.ReplaceFileExtention(targetfile, "grd"))
        filelist.Add(FileHelper.ReplaceFileExtention(targetfile, "png"))
        filelist.Add(FileHelper.ReplaceFileExtention(targetfile, "zip"))
        ' The copies in LocalStorage are sent, not the originals in DataFolder. The originals keep
        ' their fixed output_ names for the report forms and VRT builders that read them
        ' afterwards.
        WebSync.UploadListOfFiles(filelist.ToArray, ServerFolder.Processed, False)

        Return serverTargetFilename

    End Function

    ''' <summary>
    ''' Publishes one variable-rate map in the same way as UploadMap. It uses .ext, .gdv, .leg and
    ''' .png siblings instead of .grd and inserts postfix before the extension. Example: if
    ''' CreateXMLFileNameOnly gives name.xml and postfix is "yr2", the copy is name-yr2.xml, so each
    ''' year's map gets its own server name. The job is labelled "VRT-" &amp; productname and
    ''' productname &amp; "-" &amp; postfix.
    ''' </summary>
    Private Function UploadVRTMap(VRTmapfilename As String, productname As String, postfix As String) As String

        ' VRTmapfilename is a bare file name under DataFolder. The callers pass mapFilenameP,
        ' mapFilenameK, mapFilenameMg or limeType here, right after the matching build call.
        Dim sourcefile As String = FileHelper.DataFolder & VRTmapfilename
        Dim p As New Patchwork.Libraries.PWXML.Win32.PWXML
        Dim targetfile As String = ""
        Dim serverTargetFilename As String = ""

        If p.LoadXMLFile(sourcefile) Then        ' copy all the associated files across
            p.ReadWholeJob()
            serverTargetFilename = p.CreateXMLFileNameOnly.Replace(".xml", "-" & postfix & ".xml")
            targetfile = FileHelper.LocalStorage & serverTargetFilename
            FileHelper.CopyFile(sourcefile, targetfile)
            FileHelper.CopyFile(FileHelper.ReplaceFileExtention(sourcefile, "ext"), FileHelper.ReplaceFileExtention(targetfile, "ext"))
            FileHelper.CopyFile(FileHelper.ReplaceFileExtention(sourcefile, "gdv"), FileHelper.ReplaceFileExtention(targetfile, "gdv"))
            FileHelper.CopyFile(FileHelper.ReplaceFileExtention(sourcefile, "leg"), FileHelper.ReplaceFileExtention(targetfile, "leg"))
            FileHelper.CopyFile(FileHelper.ReplaceFileExtention(sourcefile, "png"), FileHelper.ReplaceFileExtention(targetfile, "png"))

        End If

        ' Compress the file as a last minute option
        Dim zp As New C1ZipUtil
        ' As in UploadMap, the .zip added to the list below is expected beside the target after
        ' compression.
        zp.CompressThisFile(targetfile)

        ' Unlike UploadMap, the numeric arguments differ and the labels carry the product and
        ' year. Example: product "Prod" with postfix "yr1" gives "VRT-Prod" and "Prod-yr1". The
        ' lime calls pass "Lime" as the product.
        BBCoreWSHelper.AddJobToWT3DB(selectedCustomer.Guid, selectedFarm.Guid, selectedField.Guid, serverTargetFilename, 0, 7, "VRT-" & productname, productname & "-" & postfix)
        Dim filelist As New List(Of String)
        filelist.Add(targetfile)
        filelist.Add(FileHelper.ReplaceFileExtention(targetfile, "ext"))
        filelist.Add(FileHelper.ReplaceFileExtention(targetfile, "gdv"))
        filelist.Add(FileHelper.ReplaceFileExtention(targetfile, "png"))
        filelist.Add(FileHelper.ReplaceFileExtention(targetfile, "leg"))
        filelist.Add(FileHelper.ReplaceFileExtention(targetfile, "zip"))

        WebSync.UploadListOfFiles(filelist.ToArray, ServerFolder.Processed, False)

        Return serverTargetFilename

    End Function

    ''' <summary>
    ''' Maps-only path for a grid plan (Type 0). It builds the boundary file, builds all four P, K,
    ''' Mg and pH maps, then uploads them. It then writes four summary records with no VRT data and
    ''' shows the short report. No status window is used on this path.
    ''' </summary>
    Private Sub ProcessGridSamples()

        ' Runs once per build, before any nutrient is processed, using the field GUID and the
        ' three indexes resolved at load.
        BoundaryHelper.CheckForLocalBoundary(selectedField.Guid)
        CustomerData.BuildXmlFileForBoundary(SelectedCustomerIndex, SelectedFarmIndex, SelectedFieldIndex)
        ' Each nutrient's sample XML is written just before its grid map is built, so the sample
        ' file and the map builder are paired nutrient by nutrient, in P, K, Mg, pH order.
        CustomerData.BuildXmlFileForSamples(SelectedCustomerIndex, SelectedFarmIndex, SelectedFieldIndex, "P")
        PKMapBuilder.BuildNutrientMapGrid("P")
        CustomerData.BuildXmlFileForSamples(SelectedCustomerIndex, SelectedFarmIndex, SelectedFieldIndex, "K")
        PKMapBuilder.BuildNutrientMapGrid("K")
        CustomerData.BuildXmlFileForSamples(SelectedCustomerIndex, SelectedFarmIndex, SelectedFieldIndex, "Mg")
        PKMapBuilder.BuildNutrientMapGrid("Mg")
        CustomerData.BuildXmlFileForSamples(SelectedCustomerIndex, SelectedFarmIndex, SelectedFieldIndex, "pH")
        PKMapBuilder.BuildNutrientMapGrid("pH")

        ' Uploads start only after all four maps exist. Each reads its own output_ file: for
        ' example, UploadMap("K") reads output_K.xml. The returned server names go into the
        ' summary records.
        Dim mapPFileName As String = UploadMap("P")
        Dim mapKFileName As String = UploadMap("K")
        Dim mapMgFileName As String = UploadMap("Mg")
        Dim mappHFileName As String = UploadMap("pH")

        Dim theJobId As Long = CustomerData.SamplePlans.Item(SelectedSampleJobIndex).JobId
        ' The P, K and Mg records carry only the contour map, field area, plan date and the min,
        ' max and average sample values. The four VRT file slots are empty strings and the four
        ' per-hectare amounts are 0, because no recommendations are built on this path.
        BBCoreWSHelper.AddPKMgSummaryRecord(theJobId, mapPFileName, "", "", "", "", CustomerData.CalcAreaOfCurrentBoundary, CustomerData.SamplePlans.Item(SelectedSampleJobIndex).JobDate, "", CustomerData.CalcMinPSampleValue, CustomerData.CalcMaxPSampleValue, CustomerData.CalcAveragePSampleValue, 0, 0, 0, 0, "", "P")
        BBCoreWSHelper.AddPKMgSummaryRecord(theJobId, mapKFileName, "", "", "", "", CustomerData.CalcAreaOfCurrentBoundary, CustomerData.SamplePlans.Item(SelectedSampleJobIndex).JobDate, "", CustomerData.CalcMinKSampleValue, CustomerData.CalcMaxKSampleValue, CustomerData.CalcAverageKSampleValue, 0, 0, 0, 0, "", "K")
        BBCoreWSHelper.AddPKMgSummaryRecord(theJobId, mapMgFileName, "", "", "", "", CustomerData.CalcAreaOfCurrentBoundary, CustomerData.SamplePlans.Item(SelectedSampleJobIndex).JobDate, "", CustomerData.CalcMinMgSampleValue, CustomerData.CalcMaxMgSampleValue, CustomerData.CalcAverageMgSampleValue, 0, 0, 0, 0, "", "Mg")
        ' The pH record uses its own call with the pH contour map, and its lime slots are left
        ' empty or 0 for the same reason.
        BBCoreWSHelper.AddPHSummaryRecord(theJobId, mappHFileName, "", CustomerData.CalcAreaOfCurrentBoundary, CustomerData.SamplePlans.Item(SelectedSampleJobIndex).JobDate, "", 6.5, CustomerData.CalcMinpHSampleValue, CustomerData.CalcMaxpHSampleValue, CustomerData.CalcAveragepHSampleValue, 0, "", 0)

        ' frmPKReportOnly is the default form instance. Its properties are set, it is shown
        ' modally, and it is closed and disposed after the user dismisses it, so the next use
        ' starts from a new instance. The images are the output_ PNGs in DataFolder, not the
        ' uploaded copies.
        With frmPKReportOnly
            .PFilename = DataFolder & "output_P.png"
            .KFilename = DataFolder & "output_K.png"
            .MgFilename = DataFolder & "output_Mg.png"
            .pHFilename = DataFolder & "output_pH.png"
            .CustomerName = CustomerData.Customers.Item(SelectedCustomerIndex).CompanyName
            .FarmName = CustomerData.Customers.Item(SelectedCustomerIndex).Farms.Item(SelectedFarmIndex).Name
            .FieldName = CustomerData.Customers.Item(SelectedCustomerIndex).Farms.Item(SelectedFarmIndex).Fields.Item(SelectedFieldIndex).Name
            ' The area is rounded to three decimals before display, so 4.56789 becomes "4.568".
            ' ToString uses the current culture's decimal separator.
            .FieldSize = Math.Round(CustomerData.CalcAreaOfCurrentBoundary, 3).ToString
            ' The plan date uses the current culture's short date format.
            .SamplePlanDate = CustomerData.SamplePlans.Item(SelectedSampleJobIndex).JobDate.ToShortDateString
            .ShowDialog()
            .Close()
            .Dispose()
        End With

    End Sub

    ''' <summary>
    ''' Maps-only path for zone plans (any Type other than 0). The steps are the same as in
    ''' ProcessGridSamples, except that the zone map file linked to the plan is fetched first and
    ''' each nutrient map is built against it with BuildNutrientMapZone.
    ''' </summary>
    Private Sub ProcessZoneSamples()
        ' BBCoreWSHelper turns the plan's ZoneMapJobGuid into a file name, and the file is fetched
        ' locally before any zone map is built.
        Dim theZoneFileName As String = BBCoreWSHelper.GetFilenameForJobByGUID(CustomerData.SamplePlans.Item(SelectedSampleJobIndex).ZoneMapJobGuid)
        WebSync.CheckLocalFileAndDownload(theZoneFileName, False)

        BoundaryHelper.CheckForLocalBoundary(selectedField.Guid)
        CustomerData.BuildXmlFileForBoundary(SelectedCustomerIndex, SelectedFarmIndex, SelectedFieldIndex)

        CustomerData.BuildXmlFileForSamples(SelectedCustomerIndex, SelectedFarmIndex, SelectedFieldIndex, "P")
        ' Every zone build receives the same zone file name, so one download serves all four
        ' nutrients.
        PKMapBuilder.BuildNutrientMapZone("P", theZoneFileName)
        CustomerData.BuildXmlFileForSamples(SelectedCustomerIndex, SelectedFarmIndex, SelectedFieldIndex, "K")
        PKMapBuilder.BuildNutrientMapZone("K", theZoneFileName)
        CustomerData.BuildXmlFileForSamples(SelectedCustomerIndex, SelectedFarmIndex, SelectedFieldIndex, "Mg")
        PKMapBuilder.BuildNutrientMapZone("Mg", theZoneFileName)
        CustomerData.BuildXmlFileForSamples(SelectedCustomerIndex, SelectedFarmIndex, SelectedFieldIndex, "pH")
        PKMapBuilder.BuildNutrientMapZone("pH", theZoneFileName)

        ' Uploads, summary records and the report below match the grid path; only the way the maps
        ' were built differs.
        Dim mapPFileName As String = UploadMap("P")
        Dim mapKFileName As String = UploadMap("K")
        Dim mapMgFileName As String = UploadMap("Mg")
        Dim mappHFileName As String = UploadMap("pH")

        Dim theJobId As Long = CustomerData.SamplePlans.Item(SelectedSampleJobIndex).JobId
        BBCoreWSHelper.AddPKMgSummaryRecord(theJobId, mapPFileName, "", "", "", "", CustomerData.CalcAreaOfCurrentBoundary, CustomerData.SamplePlans.Item(SelectedSampleJobIndex).JobDate, "", CustomerData.CalcMinPSampleValue, CustomerData.CalcMaxPSampleValue, CustomerData.CalcAveragePSampleValue, 0, 0, 0, 0, "", "P")
        BBCoreWSHelper.AddPKMgSummaryRecord(theJobId, mapKFileName, "", "", "", "", CustomerData.CalcAreaOfCurrentBoundary, CustomerData.SamplePlans.Item(SelectedSampleJobIndex).JobDate, "", CustomerData.CalcMinKSampleValue, CustomerData.CalcMaxKSampleValue, CustomerData.CalcAverageKSampleValue, 0, 0, 0, 0, "", "K")
        BBCoreWSHelper.AddPKMgSummaryRecord(theJobId, mapMgFileName, "", "", "", "", CustomerData.CalcAreaOfCurrentBoundary, CustomerData.SamplePlans.Item(SelectedSampleJobIndex).JobDate, "", CustomerData.CalcMinMgSampleValue, CustomerData.CalcMaxMgSampleValue, CustomerData.CalcAverageMgSampleValue, 0, 0, 0, 0, "", "Mg")
        BBCoreWSHelper.AddPHSummaryRecord(theJobId, mappHFileName, "", CustomerData.CalcAreaOfCurrentBoundary, CustomerData.SamplePlans.Item(SelectedSampleJobIndex).JobDate, "", 6.5, CustomerData.CalcMinpHSampleValue, CustomerData.CalcMaxpHSampleValue, CustomerData.CalcAveragepHSampleValue, 0, "", 0)

        With frmPKReportOnly
            .PFilename = DataFolder & "output_P.png"
            .KFilename = DataFolder & "output_K.png"
            .MgFilename = DataFolder & "output_Mg.png"
            .pHFilename = DataFolder & "output_pH.png"
            .CustomerName = CustomerData.Customers.Item(SelectedCustomerIndex).CompanyName
            .FarmName = CustomerData.Customers.Item(SelectedCustomerIndex).Farms.Item(SelectedFarmIndex).Name
            .FieldName = CustomerData.Customers.Item(SelectedCustomerIndex).Farms.Item(SelectedFarmIndex).Fields.Item(SelectedFieldIndex).Name
            .FieldSize = Math.Round(CustomerData.CalcAreaOfCurrentBoundary, 3).ToString
            .SamplePlanDate = CustomerData.SamplePlans.Item(SelectedSampleJobIndex).JobDate.ToShortDateString
            .ShowDialog()
            .Close()
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Full path for zone plans. It builds and uploads the four nutrient maps, then builds and
    ''' uploads P, K and Mg variable-rate maps for each year ticked in frmBuildRecommendation. It
    ''' always builds two lime maps from the pH map, writes summary records with every file name and
    ''' per-hectare amount, and shows the full report. frmStatus shows progress throughout.
    ''' </summary>
    Private Sub ProcessZoneSamplesAndRecs()

        BoundaryHelper.CheckForLocalBoundary(selectedField.Guid)
        CustomerData.BuildXmlFileForBoundary(SelectedCustomerIndex, SelectedFarmIndex, SelectedFieldIndex)

        ' Progress steps: 8 for building and uploading the four maps plus 4 for the two lime maps
        ' make the fixed 12, and each ticked year adds 6 (build and upload for P, K and Mg).
        ' Example: with years 1 and 3 ticked, 12 + 6 + 6 = 24, which matches the number of
        ' SetProgressValue calls after the initial one.
        Dim progressCount As Int16 = 12
        Dim progressValue As Int16 = 0

        If frmBuildRecommendation.ProcessYear1 Then progressCount += 6 '  Y1 = p + k + mg
        If frmBuildRecommendation.ProcessYear2 Then progressCount += 6 '  Y2 = p + k + mg
        If frmBuildRecommendation.ProcessYear3 Then progressCount += 6 '  Y3 = p + k + mg
        If frmBuildRecommendation.ProcessYear4 Then progressCount += 6 '  Y4 = p + k + mg

        frmStatus.SetProgressBarCount(progressCount)
        ' The bar count and starting value are set before Show, so the window opens at zero. Each
        ' later SetProgressValue result is stored back in progressValue and passed in on the next
        ' call.
        frmStatus.SetProgressValue(progressValue)
        frmStatus.Show()

        ' The zone file is fetched after the status window opens, so the download happens while
        ' progress is showing.
        Dim theZoneFileName As String = BBCoreWSHelper.GetFilenameForJobByGUID(CustomerData.SamplePlans.Item(SelectedSampleJobIndex).ZoneMapJobGuid)
        WebSync.CheckLocalFileAndDownload(theZoneFileName, False)

        ' Build the maps and factor values
        frmStatus.UpdateProgressText("Building P Map")
        ' All four nutrient maps must exist before any VRT year runs. Every VRT build below reads
        ' output_P.xml, output_K.xml or output_Mg.xml, and the lime builds read output_pH.xml, all
        ' from DataFolder.
        CustomerData.BuildXmlFileForSamples(SelectedCustomerIndex, SelectedFarmIndex, SelectedFieldIndex, "P")
        PKMapBuilder.BuildNutrientMapZone("P", theZoneFileName)
        progressValue = frmStatus.SetProgressValue(progressValue)

        frmStatus.UpdateProgressText("Uploading P Map")
        ' Unlike the maps-only path, each map is uploaded straight after it is built, giving two
        ' progress steps per nutrient.
        Dim mapPFileName As String = UploadMap("P")
        progressValue = frmStatus.SetProgressValue(progressValue)

        frmStatus.UpdateProgressText("Building K Map")
        CustomerData.BuildXmlFileForSamples(SelectedCustomerIndex, SelectedFarmIndex, SelectedFieldIndex, "K")
        PKMapBuilder.BuildNutrientMapZone("K", theZoneFileName)
        progressValue = frmStatus.SetProgressValue(progressValue)
        frmStatus.UpdateProgressText("Uploading K Map")
        Dim mapKFileName As String = UploadMap("K")
        progressValue = frmStatus.SetProgressValue(progressValue)

        frmStatus.UpdateProgressText("Building Mg Map")
        CustomerData.BuildXmlFileForSamples(SelectedCustomerIndex, SelectedFarmIndex, SelectedFieldIndex, "Mg")
        PKMapBuilder.BuildNutrientMapZone("Mg", theZoneFileName)
        progressValue = frmStatus.SetProgressValue(progressValue)

        frmStatus.UpdateProgressText("Uploading Mg Map")
        Dim mapMgFileName As String = UploadMap("Mg")
        progressValue = frmStatus.SetProgressValue(progressValue)

        frmStatus.UpdateProgressText("Building pH Map")
        CustomerData.BuildXmlFileForSamples(SelectedCustomerIndex, SelectedFarmIndex, SelectedFieldIndex, "pH")
        PKMapBuilder.BuildNutrientMapZone("pH", theZoneFileName)
        progressValue = frmStatus.SetProgressValue(progressValue)


        frmStatus.UpdateProgressText("Uploading pH Map")
        Dim mappHFileName As String = UploadMap("pH")
        progressValue = frmStatus.SetProgressValue(progressValue)

        ' Names and amounts for all four years start empty or 0. Years that are not ticked keep
        ' these values, and they reach the summary records and the report unchanged.
        Dim mapY1PVRTFilename As String = ""
        Dim mapY2PVRTFilename As String = ""
        Dim mapY3PVRTFilename As String = ""
        Dim mapY4PVRTFilename As String = ""
        Dim mapY1KVRTFilename As String = ""
        Dim mapY2KVRTFilename As String = ""
        Dim mapY3KVRTFilename As String = ""
        Dim mapY4KVRTFilename As String = ""
        Dim mapY1MgVRTFilename As String = ""
        Dim mapY2MgVRTFilename As String = ""
        Dim mapY3MgVRTFilename As String = ""
        Dim mapY4MgVRTFilename As String = ""
        Dim mapFilenameP As String = ""
        Dim mapFilenameK As String = ""
        Dim mapFilenameMg As String = ""
        Dim Y1PUsedPerHa As Single = 0, Y2PUsedPerHa As Single = 0, Y3PUsedPerHa As Single = 0, Y4PUsedPerHa As Single = 0
        Dim Y1KUsedPerHa As Single = 0, Y2KUsedPerHa As Single = 0, Y3KUsedPerHa As Single = 0, Y4KUsedPerHa As Single = 0
        Dim Y1MgUsedPerHa As Single = 0, Y2MgUsedPerHa As Single = 0, Y3MgUsedPerHa As Single = 0, Y4MgUsedPerHa As Single = 0

        ' Year 1 block. Each nutrient follows the same pattern: build the zone VRT map from
        ' boundary.xml and that nutrient's output XML using the year 1 crop, yield, organic and
        ' rate choices, upload it with postfix "yr1", and keep the returned per-hectare figure for
        ' the summary and report.
        If frmBuildRecommendation.ProcessYear1 Then
            ' Build the VRT Maps 
            ' do Year 1 products
            ' P first
            frmStatus.UpdateProgressText("Building P1 VRT Map")
            ' mapFilenameP starts empty and is passed to the builder, and the next upload uses
            ' whatever name it then holds. So this build and its upload must stay together, in
            ' this order. The final argument is the year number.
            Y1PUsedPerHa = PKMapBuilder.BuildVRTMapZone(DataFolder & "boundary.xml", DataFolder & "output_P.xml", DataFolder, frmBuildRecommendation.SelectedCropId1, frmBuildRecommendation.SelectedCropYield1, frmBuildRecommendation.SelectedOrganicId1, frmBuildRecommendation.SelectedRate1, frmBuildRecommendation.SelectedPProductId, mapFilenameP, "P", 1)
            progressValue = frmStatus.SetProgressValue(progressValue)
            frmStatus.UpdateProgressText("Uploading P1 VRT Map")
            ' The product name is looked up by index from SelectedPProductId and becomes part of
            ' the job labels: "VRT-" & name and name & "-yr1".
            mapY1PVRTFilename = UploadVRTMap(mapFilenameP, FertProducts.FertProductList(FertProducts.FindProductIndexbyId(frmBuildRecommendation.SelectedPProductId)).Name, "yr1")
            progressValue = frmStatus.SetProgressValue(progressValue)

            frmStatus.UpdateProgressText("Building K1 VRT Map")
            ' K uses its own output file, product and mapFilenameK, but the same year 1 crop,
            ' yield, organic and rate settings as P.
            Y1KUsedPerHa = PKMapBuilder.BuildVRTMapZone(DataFolder & "boundary.xml", DataFolder & "output_K.xml", DataFolder, frmBuildRecommendation.SelectedCropId1, frmBuildRecommendation.SelectedCropYield1, frmBuildRecommendation.SelectedOrganicId1, frmBuildRecommendation.SelectedRate1, frmBuildRecommendation.SelectedKProductId, mapFilenameK, "K", 1)
            progressValue = frmStatus.SetProgressValue(progressValue)
            frmStatus.UpdateProgressText("Uploading K1 VRT Map")
            mapY1KVRTFilename = UploadVRTMap(mapFilenameK, FertProducts.FertProductList(FertProducts.FindProductIndexbyId(frmBuildRecommendation.SelectedKProductId)).Name, "yr1")
            progressValue = frmStatus.SetProgressValue(progressValue)

            ' Mg 
            frmStatus.UpdateProgressText("Building Mg1 VRT Map")
            ' Mg completes year 1. After it, the three Y1 amounts hold the values returned by the
            ' three builds.
            Y1MgUsedPerHa = PKMapBuilder.BuildVRTMapZone(DataFolder & "boundary.xml", DataFolder & "output_Mg.xml", DataFolder, frmBuildRecommendation.SelectedCropId1, frmBuildRecommendation.SelectedCropYield1, frmBuildRecommendation.SelectedOrganicId1, frmBuildRecommendation.SelectedRate1, frmBuildRecommendation.SelectedMgProductId, mapFilenameMg, "Mg", 1)
            progressValue = frmStatus.SetProgressValue(progressValue)
            frmStatus.UpdateProgressText("Uploading Mg1 VRT Map")
            mapY1MgVRTFilename = UploadVRTMap(mapFilenameMg, FertProducts.FertProductList(FertProducts.FindProductIndexbyId(frmBuildRecommendation.SelectedMgProductId)).Name, "yr1")
            progressValue = frmStatus.SetProgressValue(progressValue)

        End If

        ' Year 2 repeats the year 1 pattern with the year 2 settings and postfix "yr2".
        ' mapFilenameP, mapFilenameK and mapFilenameMg are reused, which is why each year's map is
        ' uploaded before the next year's build.
        If frmBuildRecommendation.ProcessYear2 Then
            ' do Year 2 products
            ' P first
            frmStatus.UpdateProgressText("Building P2 VRT Map")
            ' Reads the same output_P.xml as year 1; only the crop, yield, organic, rate and year
            ' arguments change.
            Y2PUsedPerHa = PKMapBuilder.BuildVRTMapZone(DataFolder & "boundary.xml", DataFolder & "output_P.xml", DataFolder, frmBuildRecommendation.SelectedCropId2, frmBuildRecommendation.SelectedCropYield2, frmBuildRecommendation.SelectedOrganicId2, frmBuildRecommendation.SelectedRate2, frmBuildRecommendation.SelectedPProductId, mapFilenameP, "P", 2)
            progressValue = frmStatus.SetProgressValue(progressValue)
            frmStatus.UpdateProgressText("Uploading P2 VRT Map")
            mapY2PVRTFilename = UploadVRTMap(mapFilenameP, FertProducts.FertProductList(FertProducts.FindProductIndexbyId(frmBuildRecommendation.SelectedPProductId)).Name, "yr2")
            progressValue = frmStatus.SetProgressValue(progressValue)

            frmStatus.UpdateProgressText("Building K2 VRT Map")
            Y2KUsedPerHa = PKMapBuilder.BuildVRTMapZone(DataFolder & "boundary.xml", DataFolder & "output_K.xml", DataFolder, frmBuildRecommendation.SelectedCropId2, frmBuildRecommendation.SelectedCropYield2, frmBuildRecommendation.SelectedOrganicId2, frmBuildRecommendation.SelectedRate2, frmBuildRecommendation.SelectedKProductId, mapFilenameK, "K", 2)
            progressValue = frmStatus.SetProgressValue(progressValue)
            frmStatus.UpdateProgressText("Uploading K2 VRT Map")
            mapY2KVRTFilename = UploadVRTMap(mapFilenameK, FertProducts.FertProductList(FertProducts.FindProductIndexbyId(frmBuildRecommendation.SelectedKProductId)).Name, "yr2")
            progressValue = frmStatus.SetProgressValue(progressValue)

            ' Mg
            frmStatus.UpdateProgressText("Building Mg2 VRT Map")
            Y2MgUsedPerHa = PKMapBuilder.BuildVRTMapZone(DataFolder & "boundary.xml", DataFolder & "output_Mg.xml", DataFolder, frmBuildRecommendation.SelectedCropId2, frmBuildRecommendation.SelectedCropYield2, frmBuildRecommendation.SelectedOrganicId2, frmBuildRecommendation.SelectedRate2, frmBuildRecommendation.SelectedMgProductId, mapFilenameMg, "Mg", 2)
            progressValue = frmStatus.SetProgressValue(progressValue)
            frmStatus.UpdateProgressText("Uploading Mg2 VRT Map")
            mapY2MgVRTFilename = UploadVRTMap(mapFilenameMg, FertProducts.FertProductList(FertProducts.FindProductIndexbyId(frmBuildRecommendation.SelectedMgProductId)).Name, "yr2")
            progressValue = frmStatus.SetProgressValue(progressValue)

        End If

        ' Year 3 block: the same pattern with the year 3 settings and postfix "yr3".
        If frmBuildRecommendation.ProcessYear3 Then
            ' do Year 3 products
            ' P first
            frmStatus.UpdateProgressText("Building P3 VRT Map")
            Y3PUsedPerHa = PKMapBuilder.BuildVRTMapZone(DataFolder & "boundary.xml", DataFolder & "output_P.xml", DataFolder, frmBuildRecommendation.SelectedCropId3, frmBuildRecommendation.SelectedCropYield3, frmBuildRecommendation.SelectedOrganicId3, frmBuildRecommendation.SelectedRate3, frmBuildRecommendation.SelectedPProductId, mapFilenameP, "P", 3)
            progressValue = frmStatus.SetProgressValue(progressValue)
            frmStatus.UpdateProgressText("Uploading P3 VRT Map")
            mapY3PVRTFilename = UploadVRTMap(mapFilenameP, FertProducts.FertProductList(FertProducts.FindProductIndexbyId(frmBuildRecommendation.SelectedPProductId)).Name, "yr3")
            progressValue = frmStatus.SetProgressValue(progressValue)

            frmStatus.UpdateProgressText("Building K3 VRT Map")
            Y3KUsedPerHa = PKMapBuilder.BuildVRTMapZone(DataFolder & "boundary.xml", DataFolder & "output_K.xml", DataFolder, frmBuildRecommendation.SelectedCropId3, frmBuildRecommendation.SelectedCropYield3, frmBuildRecommendation.SelectedOrganicId3, frmBuildRecommendation.SelectedRate3, frmBuildRecommendation.SelectedKProductId, mapFilenameK, "K", 3)
            progressValue = frmStatus.SetProgressValue(progressValue)
            frmStatus.UpdateProgressText("Uploading K3 VRT Map")
            mapY3KVRTFilename = UploadVRTMap(mapFilenameK, FertProducts.FertProductList(FertProducts.FindProductIndexbyId(frmBuildRecommendation.SelectedKProductId)).Name, "yr3")
            progressValue = frmStatus.SetProgressValue(progressValue)

            ' Mg
            frmStatus.UpdateProgressText("Building Mg3 VRT Map")
            Y3MgUsedPerHa = PKMapBuilder.BuildVRTMapZone(DataFolder & "boundary.xml", DataFolder & "output_Mg.xml", DataFolder, frmBuildRecommendation.SelectedCropId3, frmBuildRecommendation.SelectedCropYield3, frmBuildRecommendation.SelectedOrganicId3, frmBuildRecommendation.SelectedRate3, frmBuildRecommendation.SelectedMgProductId, mapFilenameMg, "Mg", 3)
            progressValue = frmStatus.SetProgressValue(progressValue)
            frmStatus.UpdateProgressText("Uploading Mg3 VRT Map")
            mapY3MgVRTFilename = UploadVRTMap(mapFilenameMg, FertProducts.FertProductList(FertProducts.FindProductIndexbyId(frmBuildRecommendation.SelectedMgProductId)).Name, "yr3")
            progressValue = frmStatus.SetProgressValue(progressValue)

        End If

        ' Year 4 block: the same pattern with the year 4 settings and postfix "yr4".
        If frmBuildRecommendation.ProcessYear4 Then
            ' do Year 4 products
            ' P first
            frmStatus.UpdateProgressText("Building P4 VRT Map")
            Y4PUsedPerHa = PKMapBuilder.BuildVRTMapZone(DataFolder & "boundary.xml", DataFolder & "output_P.xml", DataFolder, frmBuildRecommendation.SelectedCropId4, frmBuildRecommendation.SelectedCropYield4, frmBuildRecommendation.SelectedOrganicId4, frmBuildRecommendation.SelectedRate4, frmBuildRecommendation.SelectedPProductId, mapFilenameP, "P", 4)
            progressValue = frmStatus.SetProgressValue(progressValue)
            frmStatus.UpdateProgressText("Uploading P4 VRT Map")
            mapY4PVRTFilename = UploadVRTMap(mapFilenameP, FertProducts.FertProductList(FertProducts.FindProductIndexbyId(frmBuildRecommendation.SelectedPProductId)).Name, "yr4")
            progressValue = frmStatus.SetProgressValue(progressValue)

            frmStatus.UpdateProgressText("Building K4 VRT Map")
            Y4KUsedPerHa = PKMapBuilder.BuildVRTMapZone(DataFolder & "boundary.xml", DataFolder & "output_K.xml", DataFolder, frmBuildRecommendation.SelectedCropId4, frmBuildRecommendation.SelectedCropYield4, frmBuildRecommendation.SelectedOrganicId4, frmBuildRecommendation.SelectedRate4, frmBuildRecommendation.SelectedKProductId, mapFilenameK, "K", 4)
            progressValue = frmStatus.SetProgressValue(progressValue)
            frmStatus.UpdateProgressText("Uploading K4 VRT Map")
            mapY4KVRTFilename = UploadVRTMap(mapFilenameK, FertProducts.FertProductList(FertProducts.FindProductIndexbyId(frmBuildRecommendation.SelectedKProductId)).Name, "yr4")
            progressValue = frmStatus.SetProgressValue(progressValue)

            ' Mg
            frmStatus.UpdateProgressText("Building Mg4 VRT Map")
            Y4MgUsedPerHa = PKMapBuilder.BuildVRTMapZone(DataFolder & "boundary.xml", DataFolder & "output_Mg.xml", DataFolder, frmBuildRecommendation.SelectedCropId4, frmBuildRecommendation.SelectedCropYield4, frmBuildRecommendation.SelectedOrganicId4, frmBuildRecommendation.SelectedRate4, frmBuildRecommendation.SelectedMgProductId, mapFilenameMg, "Mg", 4)
            progressValue = frmStatus.SetProgressValue(progressValue)
            frmStatus.UpdateProgressText("Uploading Mg4 VRT Map")
            mapY4MgVRTFilename = UploadVRTMap(mapFilenameMg, FertProducts.FertProductList(FertProducts.FindProductIndexbyId(frmBuildRecommendation.SelectedMgProductId)).Name, "yr4")
            progressValue = frmStatus.SetProgressValue(progressValue)

        End If

        ' now the lime

        Dim warningMsg As Boolean = False
        ' Lime is built for two years whatever years are ticked, which is why its four progress
        ' steps are part of the fixed 12.
        Dim pHyr1PerHa As Single = 0, pHyr2PerHa As Single = 0
        Dim pHyr1VRTMapFilename As String = ""
        Dim pHyr2VRTMapFilename As String = ""
        Dim limeType As String = ""

        ' The lime product ID from frmBuildRecommendation becomes a list position. Both lime
        ' builds use it, and so does the pH summary record for the product name and TargetPh.
        SelectedLimeProductIndex = LimeProducts.FindIndexFromId(frmBuildRecommendation.SelectedLimeProductId)
        frmStatus.UpdateProgressText("Building pH1 VRT Map")
        ' The sixth argument is False here and True for the second lime map, and that is the only
        ' difference between the two calls. limeType is passed in empty and then used as the file
        ' name to upload, so it must name the built map after this call. warningMsg is shared by
        ' both calls.
        pHyr1PerHa = pHMapBuilder.BuildLimeFrompHMapZone(DataFolder & "boundary.xml", DataFolder & "output_pH.xml", DataFolder, SelectedLimeProductIndex, warningMsg, False, limeType)

        progressValue = frmStatus.SetProgressValue(progressValue)
        frmStatus.UpdateProgressText("Uploading pH1 VRT Map")
        ' Uploaded with product "Lime" and postfix "yr1". This gives the labels "VRT-Lime" and
        ' "Lime-yr1" and a server name ending in -yr1.xml.
        pHyr1VRTMapFilename = UploadVRTMap(limeType, "Lime", "yr1")

        progressValue = frmStatus.SetProgressValue(progressValue)
        frmStatus.UpdateProgressText("Building pH2 VRT Map")
        pHyr2PerHa = pHMapBuilder.BuildLimeFrompHMapZone(DataFolder & "boundary.xml", DataFolder & "output_pH.xml", DataFolder, SelectedLimeProductIndex, warningMsg, True, limeType)

        progressValue = frmStatus.SetProgressValue(progressValue)
        frmStatus.UpdateProgressText("Uploading pH2 VRT Map")
        ' The second upload reuses limeType, as left by the second build, with postfix "yr2".
        pHyr2VRTMapFilename = UploadVRTMap(limeType, "Lime", "yr2")
        progressValue = frmStatus.SetProgressValue(progressValue)

        ' Four summary records are written for the plan's JobId. Each of the P, K and Mg records
        ' carries the contour map, four VRT map names, the fertiliser product name and four
        ' per-year amounts, and any unticked year contributes an empty name and 0. Example: with
        ' only year 1 ticked, mapY1PVRTFilename is set and the other three P names are empty.
        Dim JobId As Long = CustomerData.SamplePlans.Item(SelectedSampleJobIndex).JobId
        BBCoreWSHelper.AddPKMgSummaryRecord(JobId, mapPFileName, mapY1PVRTFilename, mapY2PVRTFilename, mapY3PVRTFilename, mapY4PVRTFilename, CustomerData.CalcAreaOfCurrentBoundary, CustomerData.SamplePlans.Item(SelectedSampleJobIndex).JobDate, FertProducts.FertProductList(FertProducts.FindProductIndexbyId(frmBuildRecommendation.SelectedPProductId)).Name, CustomerData.CalcMinPSampleValue, CustomerData.CalcMaxPSampleValue, CustomerData.CalcAveragePSampleValue, Y1PUsedPerHa, Y2PUsedPerHa, Y3PUsedPerHa, Y4PUsedPerHa, "", "P")
        BBCoreWSHelper.AddPKMgSummaryRecord(JobId, mapKFileName, mapY1KVRTFilename, mapY2KVRTFilename, mapY3KVRTFilename, mapY4KVRTFilename, CustomerData.CalcAreaOfCurrentBoundary, CustomerData.SamplePlans.Item(SelectedSampleJobIndex).JobDate, FertProducts.FertProductList(FertProducts.FindProductIndexbyId(frmBuildRecommendation.SelectedKProductId)).Name, CustomerData.CalcMinKSampleValue, CustomerData.CalcMaxKSampleValue, CustomerData.CalcAverageKSampleValue, Y1KUsedPerHa, Y2KUsedPerHa, Y3KUsedPerHa, Y4KUsedPerHa, "", "K")
        BBCoreWSHelper.AddPKMgSummaryRecord(JobId, mapMgFileName, mapY1MgVRTFilename, mapY2MgVRTFilename, mapY3MgVRTFilename, mapY4MgVRTFilename, CustomerData.CalcAreaOfCurrentBoundary, CustomerData.SamplePlans.Item(SelectedSampleJobIndex).JobDate, FertProducts.FertProductList(FertProducts.FindProductIndexbyId(frmBuildRecommendation.SelectedMgProductId)).Name, CustomerData.CalcMinMgSampleValue, CustomerData.CalcMaxMgSampleValue, CustomerData.CalcAverageMgSampleValue, Y1MgUsedPerHa, Y2MgUsedPerHa, Y3MgUsedPerHa, Y4MgUsedPerHa, "", "Mg")
        ' The pH record carries both lime map names and amounts, plus the lime product's Name and
        ' TargetPh, taken from SelectedLimeProductIndex.
        BBCoreWSHelper.AddPHSummaryRecord(JobId, mappHFileName, pHyr1VRTMapFilename, CustomerData.CalcAreaOfCurrentBoundary, CustomerData.SamplePlans.Item(SelectedSampleJobIndex).JobDate, LimeProducts.LimeProductList(SelectedLimeProductIndex).Name, LimeProducts.LimeProductList(SelectedLimeProductIndex).TargetPh, CustomerData.CalcMinpHSampleValue, CustomerData.CalcMaxpHSampleValue, CustomerData.CalcAveragepHSampleValue, pHyr1PerHa, pHyr2VRTMapFilename, pHyr2PerHa)

        ' The names are looked up once here and used both for the report's product fields and to
        ' compose the VRT image paths below. One product per nutrient serves all four years,
        ' despite the Yr1 prefix.
        Dim Yr1PProductname As String = FertProducts.FindProductNameById(frmBuildRecommendation.SelectedPProductId)
        Dim Yr1KProductname As String = FertProducts.FindProductNameById(frmBuildRecommendation.SelectedKProductId)
        Dim Yr1MgProductname As String = FertProducts.FindProductNameById(frmBuildRecommendation.SelectedMgProductId)

        ' Crop, yield, manure and rate are passed for all four years whether or not each year is
        ' ticked, and the four ProcessYear flags are passed alongside them.
        With frmPKReportFull
            .Crop1 = Crops.GetCropNameFromIdIndexById(frmBuildRecommendation.SelectedCropId1)
            .Crop2 = Crops.GetCropNameFromIdIndexById(frmBuildRecommendation.SelectedCropId2)
            .Crop3 = Crops.GetCropNameFromIdIndexById(frmBuildRecommendation.SelectedCropId3)
            .Crop4 = Crops.GetCropNameFromIdIndexById(frmBuildRecommendation.SelectedCropId4)
            .Yield1 = frmBuildRecommendation.SelectedCropYield1
            .Yield2 = frmBuildRecommendation.SelectedCropYield2
            .Yield3 = frmBuildRecommendation.SelectedCropYield3
            .Yield4 = frmBuildRecommendation.SelectedCropYield4
            .Manure1 = OrganicProducts.GetOrganicProductNameById(frmBuildRecommendation.SelectedOrganicId1)
            .Manure2 = OrganicProducts.GetOrganicProductNameById(frmBuildRecommendation.SelectedOrganicId2)
            .Manure3 = OrganicProducts.GetOrganicProductNameById(frmBuildRecommendation.SelectedOrganicId3)
            .Manure4 = OrganicProducts.GetOrganicProductNameById(frmBuildRecommendation.SelectedOrganicId4)
            .Rate1 = frmBuildRecommendation.SelectedRate1
            .Rate2 = frmBuildRecommendation.SelectedRate2
            .Rate3 = frmBuildRecommendation.SelectedRate3
            .Rate4 = frmBuildRecommendation.SelectedRate4
            .PProduct = Yr1PProductname
            .KProduct = Yr1KProductname
            .MgProduct = Yr1MgProductname
            .TotalProductPVRT1 = Y1PUsedPerHa
            .TotalProductPVRT2 = Y2PUsedPerHa
            .TotalProductPVRT3 = Y3PUsedPerHa
            .TotalProductPVRT4 = Y4PUsedPerHa
            .TotalProductKVRT1 = Y1KUsedPerHa
            .TotalProductKVRT2 = Y2KUsedPerHa
            .TotalProductKVRT3 = Y3KUsedPerHa
            .TotalProductKVRT4 = Y4KUsedPerHa
            .TotalProductMgVRT1 = Y1MgUsedPerHa
            .TotalProductMgVRT2 = Y2MgUsedPerHa
            .TotalProductMgVRT3 = Y3MgUsedPerHa
            .TotalProductMgVRT4 = Y4MgUsedPerHa
            .TotalProductpHVRT1 = pHyr1PerHa
            .TotalProductpHVRT2 = pHyr2PerHa
            .ProcessYear1 = frmBuildRecommendation.ProcessYear1
            .ProcessYear2 = frmBuildRecommendation.ProcessYear2
            .ProcessYear3 = frmBuildRecommendation.ProcessYear3
            .ProcessYear4 = frmBuildRecommendation.ProcessYear4

            ' These names are composed here, not taken from mapFilenameP, so they must match the
            ' names the VRT builders write. With product "Prod", year 1 P is DataFolder &
            ' "output_P-Prodyr1.png", with no dash before "yr". Paths are set for all four years,
            ' but only ticked years are built.
            .PVRT1Filename = DataFolder & "output_P-" & Yr1PProductname & "yr1.png"
            .PVRT2Filename = DataFolder & "output_P-" & Yr1PProductname & "yr2.png"
            .PVRT3Filename = DataFolder & "output_P-" & Yr1PProductname & "yr3.png"
            .PVRT4Filename = DataFolder & "output_P-" & Yr1PProductname & "yr4.png"

            .KVRT1Filename = DataFolder & "output_K-" & Yr1KProductname & "yr1.png"
            .KVRT2Filename = DataFolder & "output_K-" & Yr1KProductname & "yr2.png"
            .KVRT3Filename = DataFolder & "output_K-" & Yr1KProductname & "yr3.png"
            .KVRT4Filename = DataFolder & "output_K-" & Yr1KProductname & "yr4.png"

            .MgVRT1Filename = DataFolder & "output_Mg-" & Yr1MgProductname & "yr1.png"
            .MgVRT2Filename = DataFolder & "output_Mg-" & Yr1MgProductname & "yr2.png"
            .MgVRT3Filename = DataFolder & "output_Mg-" & Yr1MgProductname & "yr3.png"
            .MgVRT4Filename = DataFolder & "output_Mg-" & Yr1MgProductname & "yr4.png"

            ' The lime image names are fixed, unlike the fertiliser ones, which include the
            ' product name.
            .pHVRT1Filename = DataFolder & "output_pH-limeyr1.png"
            .pHVRT2Filename = DataFolder & "output_pH-limeyr2.png"

            ' The contour images come from the fixed output_ names in DataFolder, the same files
            ' that UploadMap copied.
            .PFilename = DataFolder & "output_P.png"
            .KFilename = DataFolder & "output_K.png"
            .MgFilename = DataFolder & "output_Mg.png"
            .pHFilename = DataFolder & "output_pH.png"
            .CustomerName = CustomerData.Customers.Item(SelectedCustomerIndex).CompanyName
            .FarmName = CustomerData.Customers.Item(SelectedCustomerIndex).Farms.Item(SelectedFarmIndex).Name
            .FieldName = CustomerData.Customers.Item(SelectedCustomerIndex).Farms.Item(SelectedFarmIndex).Fields.Item(SelectedFieldIndex).Name
            .FieldSize = Math.Round(CustomerData.CalcAreaOfCurrentBoundary, 3).ToString
            .SamplePlanDate = CustomerData.SamplePlans.Item(SelectedSampleJobIndex).JobDate.ToShortDateString
            ' The report is shown modally, then closed and disposed, so the default instance is
            ' created afresh next time.
            .ShowDialog()
            .Close()
            .Dispose()
        End With

        ' The status window is closed only after the report has been dismissed, so it stays open
        ' behind the report while it shows.
        frmStatus.Close()
        frmStatus.Dispose()

    End Sub

    ''' <summary>
    ''' Full path for grid plans (Type 0). It follows ProcessZoneSamplesAndRecs in order and
    ''' progress counting, but builds nutrient maps with BuildNutrientMapGrid, VRT maps with
    ''' BuildVRTMapGrid and lime maps with BuildLimeFrompHMapGrid, and needs no zone file.
    ''' </summary>
    Private Sub ProcessGridSamplesAndRecs()
        ' Same progress count as the zone path: 12 fixed steps plus 6 for each ticked year, so all
        ' four years ticked gives 36.
        Dim progressCount As Int16 = 12
        Dim progressValue As Int16 = 0

        If frmBuildRecommendation.ProcessYear1 Then progressCount += 6 '  Y1 = p + k + mg
        If frmBuildRecommendation.ProcessYear2 Then progressCount += 6 '  Y2 = p + k + mg
        If frmBuildRecommendation.ProcessYear3 Then progressCount += 6 '  Y3 = p + k + mg
        If frmBuildRecommendation.ProcessYear4 Then progressCount += 6 '  Y4 = p + k + mg

        frmStatus.SetProgressBarCount(progressCount)
        frmStatus.SetProgressValue(progressValue)
        frmStatus.Show()

        ' On this path the boundary step runs after the status window opens, whereas the zone path
        ' runs it before.
        BoundaryHelper.CheckForLocalBoundary(selectedField.Guid)
        CustomerData.BuildXmlFileForBoundary(SelectedCustomerIndex, SelectedFarmIndex, SelectedFieldIndex)

        ' Build the maps and factor values       
        frmStatus.UpdateProgressText("Building P Map")
        ' Nutrient maps are built and uploaded one at a time, in P, K, Mg, pH order, before the
        ' VRT blocks that read each output_ XML.
        CustomerData.BuildXmlFileForSamples(SelectedCustomerIndex, SelectedFarmIndex, SelectedFieldIndex, "P")
        PKMapBuilder.BuildNutrientMapGrid("P")
        progressValue = frmStatus.SetProgressValue(progressValue)
        frmStatus.UpdateProgressText("Uploading P Map")
        Dim mapPFileName As String = UploadMap("P")
        progressValue = frmStatus.SetProgressValue(progressValue)

        frmStatus.UpdateProgressText("Building K Map")
        CustomerData.BuildXmlFileForSamples(SelectedCustomerIndex, SelectedFarmIndex, SelectedFieldIndex, "K")
        PKMapBuilder.BuildNutrientMapGrid("K")
        progressValue = frmStatus.SetProgressValue(progressValue)
        frmStatus.UpdateProgressText("Uploading K Map")
        Dim mapKFileName As String = UploadMap("K")
        progressValue = frmStatus.SetProgressValue(progressValue)

        frmStatus.UpdateProgressText("Building Mg Map")
        CustomerData.BuildXmlFileForSamples(SelectedCustomerIndex, SelectedFarmIndex, SelectedFieldIndex, "Mg")
        PKMapBuilder.BuildNutrientMapGrid("Mg")
        progressValue = frmStatus.SetProgressValue(progressValue)
        frmStatus.UpdateProgressText("Uploading Mg Map")
        Dim mapMgFileName As String = UploadMap("Mg")
        progressValue = frmStatus.SetProgressValue(progressValue)

        frmStatus.UpdateProgressText("Building pH Map")
        CustomerData.BuildXmlFileForSamples(SelectedCustomerIndex, SelectedFarmIndex, SelectedFieldIndex, "pH")
        PKMapBuilder.BuildNutrientMapGrid("pH")
        progressValue = frmStatus.SetProgressValue(progressValue)
        frmStatus.UpdateProgressText("Uploading pH Map")
        Dim mappHFileName As String = UploadMap("pH")
        progressValue = frmStatus.SetProgressValue(progressValue)

        ' Unticked years keep these empty names and zero amounts in the summary records and
        ' report.
        Dim mapY1PVRTFilename As String = ""
        Dim mapY2PVRTFilename As String = ""
        Dim mapY3PVRTFilename As String = ""
        Dim mapY4PVRTFilename As String = ""
        Dim mapY1KVRTFilename As String = ""
        Dim mapY2KVRTFilename As String = ""
        Dim mapY3KVRTFilename As String = ""
        Dim mapY4KVRTFilename As String = ""
        Dim mapY1MgVRTFilename As String = ""
        Dim mapY2MgVRTFilename As String = ""
        Dim mapY3MgVRTFilename As String = ""
        Dim mapY4MgVRTFilename As String = ""
        Dim mapFilenameP As String = ""
        Dim mapFilenameK As String = ""
        Dim mapFilenameMg As String = ""
        Dim Y1PUsedPerHa As Single = 0, Y2PUsedPerHa As Single = 0, Y3PUsedPerHa As Single = 0, Y4PUsedPerHa As Single = 0
        Dim Y1KUsedPerHa As Single = 0, Y2KUsedPerHa As Single = 0, Y3KUsedPerHa As Single = 0, Y4KUsedPerHa As Single = 0
        Dim Y1MgUsedPerHa As Single = 0, Y2MgUsedPerHa As Single = 0, Y3MgUsedPerHa As Single = 0, Y4MgUsedPerHa As Single = 0

        ' Year 1 grid block. For P, then K, then Mg, it builds the map, uploads it with postfix
        ' "yr1" and keeps the amount, each using the year 1 crop, yield, organic and rate choices.
        If frmBuildRecommendation.ProcessYear1 Then
            ' Build the VRT Maps 
            ' do Year 1 products
            ' P first
            frmStatus.UpdateProgressText("Building P1 VRT Map")
            ' mapFilenameP is set through this build call and read by the next upload, so keep the
            ' pair together.
            Y1PUsedPerHa = PKMapBuilder.BuildVRTMapGrid(DataFolder & "boundary.xml", DataFolder & "output_P.xml", DataFolder, frmBuildRecommendation.SelectedCropId1, frmBuildRecommendation.SelectedCropYield1, frmBuildRecommendation.SelectedOrganicId1, frmBuildRecommendation.SelectedRate1, frmBuildRecommendation.SelectedPProductId, mapFilenameP, "P", 1)
            progressValue = frmStatus.SetProgressValue(progressValue)
            frmStatus.UpdateProgressText("Uploading P1 VRT Map")
            mapY1PVRTFilename = UploadVRTMap(mapFilenameP, FertProducts.FertProductList(FertProducts.FindProductIndexbyId(frmBuildRecommendation.SelectedPProductId)).Name, "yr1")
            progressValue = frmStatus.SetProgressValue(progressValue)


            frmStatus.UpdateProgressText("Building K1 VRT Map")
            Y1KUsedPerHa = PKMapBuilder.BuildVRTMapGrid(DataFolder & "boundary.xml", DataFolder & "output_K.xml", DataFolder, frmBuildRecommendation.SelectedCropId1, frmBuildRecommendation.SelectedCropYield1, frmBuildRecommendation.SelectedOrganicId1, frmBuildRecommendation.SelectedRate1, frmBuildRecommendation.SelectedKProductId, mapFilenameK, "K", 1)
            progressValue = frmStatus.SetProgressValue(progressValue)
            frmStatus.UpdateProgressText("Uploading K1 VRT Map")
            mapY1KVRTFilename = UploadVRTMap(mapFilenameK, FertProducts.FertProductList(FertProducts.FindProductIndexbyId(frmBuildRecommendation.SelectedKProductId)).Name, "yr1")
            progressValue = frmStatus.SetProgressValue(progressValue)

            ' Mg 
            frmStatus.UpdateProgressText("Building Mg1 VRT Map")
            Y1MgUsedPerHa = PKMapBuilder.BuildVRTMapGrid(DataFolder & "boundary.xml", DataFolder & "output_Mg.xml", DataFolder, frmBuildRecommendation.SelectedCropId1, frmBuildRecommendation.SelectedCropYield1, frmBuildRecommendation.SelectedOrganicId1, frmBuildRecommendation.SelectedRate1, frmBuildRecommendation.SelectedMgProductId, mapFilenameMg, "Mg", 1)
            progressValue = frmStatus.SetProgressValue(progressValue)
            frmStatus.UpdateProgressText("Uploading Mg1 VRT Map")
            mapY1MgVRTFilename = UploadVRTMap(mapFilenameMg, FertProducts.FertProductList(FertProducts.FindProductIndexbyId(frmBuildRecommendation.SelectedMgProductId)).Name, "yr1")
            progressValue = frmStatus.SetProgressValue(progressValue)
        End If


        ' Year 2 grid block, with the year 2 choices and postfix "yr2". The shared mapFilename
        ' variables are overwritten here.
        If frmBuildRecommendation.ProcessYear2 Then
            ' do Year 2 products
            ' P first
            frmStatus.UpdateProgressText("Building P2 VRT Map")
            Y2PUsedPerHa = PKMapBuilder.BuildVRTMapGrid(DataFolder & "boundary.xml", DataFolder & "output_P.xml", DataFolder, frmBuildRecommendation.SelectedCropId2, frmBuildRecommendation.SelectedCropYield2, frmBuildRecommendation.SelectedOrganicId2, frmBuildRecommendation.SelectedRate2, frmBuildRecommendation.SelectedPProductId, mapFilenameP, "P", 2)
            progressValue = frmStatus.SetProgressValue(progressValue)
            frmStatus.UpdateProgressText("Uploading P2 VRT Map")
            mapY2PVRTFilename = UploadVRTMap(mapFilenameP, FertProducts.FertProductList(FertProducts.FindProductIndexbyId(frmBuildRecommendation.SelectedPProductId)).Name, "yr2")
            progressValue = frmStatus.SetProgressValue(progressValue)

            frmStatus.UpdateProgressText("Building K2 VRT Map")
            Y2KUsedPerHa = PKMapBuilder.BuildVRTMapGrid(DataFolder & "boundary.xml", DataFolder & "output_K.xml", DataFolder, frmBuildRecommendation.SelectedCropId2, frmBuildRecommendation.SelectedCropYield2, frmBuildRecommendation.SelectedOrganicId2, frmBuildRecommendation.SelectedRate2, frmBuildRecommendation.SelectedKProductId, mapFilenameK, "K", 2)
            progressValue = frmStatus.SetProgressValue(progressValue)
            frmStatus.UpdateProgressText("Uploading K2 VRT Map")
            mapY2KVRTFilename = UploadVRTMap(mapFilenameK, FertProducts.FertProductList(FertProducts.FindProductIndexbyId(frmBuildRecommendation.SelectedKProductId)).Name, "yr2")
            progressValue = frmStatus.SetProgressValue(progressValue)

            ' Mg
            frmStatus.UpdateProgressText("Building Mg2 VRT Map")
            Y2MgUsedPerHa = PKMapBuilder.BuildVRTMapGrid(DataFolder & "boundary.xml", DataFolder & "output_Mg.xml", DataFolder, frmBuildRecommendation.SelectedCropId2, frmBuildRecommendation.SelectedCropYield2, frmBuildRecommendation.SelectedOrganicId2, frmBuildRecommendation.SelectedRate2, frmBuildRecommendation.SelectedMgProductId, mapFilenameMg, "Mg", 2)
            progressValue = frmStatus.SetProgressValue(progressValue)
            frmStatus.UpdateProgressText("Uploading Mg2 VRT Map")
            mapY2MgVRTFilename = UploadVRTMap(mapFilenameMg, FertProducts.FertProductList(FertProducts.FindProductIndexbyId(frmBuildRecommendation.SelectedMgProductId)).Name, "yr2")
            progressValue = frmStatus.SetProgressValue(progressValue)
        End If

        ' Year 3 grid block, with postfix "yr3".
        If frmBuildRecommendation.ProcessYear3 Then
            ' do Year 3 products
            ' P first
            frmStatus.UpdateProgressText("Building P3 VRT Map")
            Y3PUsedPerHa = PKMapBuilder.BuildVRTMapGrid(DataFolder & "boundary.xml", DataFolder & "output_P.xml", DataFolder, frmBuildRecommendation.SelectedCropId3, frmBuildRecommendation.SelectedCropYield3, frmBuildRecommendation.SelectedOrganicId3, frmBuildRecommendation.SelectedRate3, frmBuildRecommendation.SelectedPProductId, mapFilenameP, "P", 3)
            progressValue = frmStatus.SetProgressValue(progressValue)
            frmStatus.UpdateProgressText("Uploading P3 VRT Map")
            mapY3PVRTFilename = UploadVRTMap(mapFilenameP, FertProducts.FertProductList(FertProducts.FindProductIndexbyId(frmBuildRecommendation.SelectedPProductId)).Name, "yr3")
            progressValue = frmStatus.SetProgressValue(progressValue)

            frmStatus.UpdateProgressText("Building K3 VRT Map")
            Y3KUsedPerHa = PKMapBuilder.BuildVRTMapGrid(DataFolder & "boundary.xml", DataFolder & "output_K.xml", DataFolder, frmBuildRecommendation.SelectedCropId3, frmBuildRecommendation.SelectedCropYield3, frmBuildRecommendation.SelectedOrganicId3, frmBuildRecommendation.SelectedRate3, frmBuildRecommendation.SelectedKProductId, mapFilenameK, "K", 3)
            progressValue = frmStatus.SetProgressValue(progressValue)
            frmStatus.UpdateProgressText("Uploading K3 VRT Map")
            mapY3KVRTFilename = UploadVRTMap(mapFilenameK, FertProducts.FertProductList(FertProducts.FindProductIndexbyId(frmBuildRecommendation.SelectedKProductId)).Name, "yr3")
            progressValue = frmStatus.SetProgressValue(progressValue)

            ' Mg
            frmStatus.UpdateProgressText("Building Mg3 VRT Map")
            Y3MgUsedPerHa = PKMapBuilder.BuildVRTMapGrid(DataFolder & "boundary.xml", DataFolder & "output_Mg.xml", DataFolder, frmBuildRecommendation.SelectedCropId3, frmBuildRecommendation.SelectedCropYield3, frmBuildRecommendation.SelectedOrganicId3, frmBuildRecommendation.SelectedRate3, frmBuildRecommendation.SelectedMgProductId, mapFilenameMg, "Mg", 3)
            progressValue = frmStatus.SetProgressValue(progressValue)
            frmStatus.UpdateProgressText("Uploading Mg3 VRT Map")
            mapY3MgVRTFilename = UploadVRTMap(mapFilenameMg, FertProducts.FertProductList(FertProducts.FindProductIndexbyId(frmBuildRecommendation.SelectedMgProductId)).Name, "yr3")
            progressValue = frmStatus.SetProgressValue(progressValue)
        End If

        ' Year 4 grid block, with postfix "yr4".
        If frmBuildRecommendation.ProcessYear4 Then
            ' do Year 4 products
            ' P first
            frmStatus.UpdateProgressText("Building P4 VRT Map")
            Y4PUsedPerHa = PKMapBuilder.BuildVRTMapGrid(DataFolder & "boundary.xml", DataFolder & "output_P.xml", DataFolder, frmBuildRecommendation.SelectedCropId4, frmBuildRecommendation.SelectedCropYield4, frmBuildRecommendation.SelectedOrganicId4, frmBuildRecommendation.SelectedRate4, frmBuildRecommendation.SelectedPProductId, mapFilenameP, "P", 4)
            progressValue = frmStatus.SetProgressValue(progressValue)
            frmStatus.UpdateProgressText("Uploading P4 VRT Map")
            mapY4PVRTFilename = UploadVRTMap(mapFilenameP, FertProducts.FertProductList(FertProducts.FindProductIndexbyId(frmBuildRecommendation.SelectedPProductId)).Name, "yr4")
            progressValue = frmStatus.SetProgressValue(progressValue)

            frmStatus.UpdateProgressText("Building K4 VRT Map")
            Y4KUsedPerHa = PKMapBuilder.BuildVRTMapGrid(DataFolder & "boundary.xml", DataFolder & "output_K.xml", DataFolder, frmBuildRecommendation.SelectedCropId4, frmBuildRecommendation.SelectedCropYield4, frmBuildRecommendation.SelectedOrganicId4, frmBuildRecommendation.SelectedRate4, frmBuildRecommendation.SelectedKProductId, mapFilenameK, "K", 4)
            progressValue = frmStatus.SetProgressValue(progressValue)
            frmStatus.UpdateProgressText("Uploading K4 VRT Map")
            mapY4KVRTFilename = UploadVRTMap(mapFilenameK, FertProducts.FertProductList(FertProducts.FindProductIndexbyId(frmBuildRecommendation.SelectedKProductId)).Name, "yr4")
            progressValue = frmStatus.SetProgressValue(progressValue)

            ' Mg
            frmStatus.UpdateProgressText("Building Mg4 VRT Map")
            Y4MgUsedPerHa = PKMapBuilder.BuildVRTMapGrid(DataFolder & "boundary.xml", DataFolder & "output_Mg.xml", DataFolder, frmBuildRecommendation.SelectedCropId4, frmBuildRecommendation.SelectedCropYield4, frmBuildRecommendation.SelectedOrganicId4, frmBuildRecommendation.SelectedRate4, frmBuildRecommendation.SelectedMgProductId, mapFilenameMg, "Mg", 4)
            progressValue = frmStatus.SetProgressValue(progressValue)
            frmStatus.UpdateProgressText("Uploading Mg4 VRT Map")
            mapY4MgVRTFilename = UploadVRTMap(mapFilenameMg, FertProducts.FertProductList(FertProducts.FindProductIndexbyId(frmBuildRecommendation.SelectedMgProductId)).Name, "yr4")
            progressValue = frmStatus.SetProgressValue(progressValue)
        End If

        ' now the lime

        Dim warningMsg As Boolean = False
        Dim pHyr1PerHa As Single = 0, pHyr2PerHa As Single = 0
        Dim pHyr1VRTMapFilename As String = ""
        Dim pHyr2VRTMapFilename As String = ""
        Dim limeType As String = ""

        ' Lime is always built for both years on this path too. The two builds differ only in the
        ' sixth argument, False then True.
        SelectedLimeProductIndex = LimeProducts.FindIndexFromId(frmBuildRecommendation.SelectedLimeProductId)
        frmStatus.UpdateProgressText("Building pH1 VRT Map")
        pHyr1PerHa = pHMapBuilder.BuildLimeFrompHMapGrid(DataFolder & "boundary.xml", DataFolder & "output_pH.xml", DataFolder, SelectedLimeProductIndex, warningMsg, False, limeType)
        progressValue = frmStatus.SetProgressValue(progressValue)
        frmStatus.UpdateProgressText("Uploading pH1 VRT Map")
        ' After the build, limeType names the file to upload. The product label "Lime" gives the
        ' job labels "VRT-Lime" and "Lime-yr1".
        pHyr1VRTMapFilename = UploadVRTMap(limeType, "Lime", "yr1")
        progressValue = frmStatus.SetProgressValue(progressValue)

        frmStatus.UpdateProgressText("Building pH2 VRT Map")
        pHyr2PerHa = pHMapBuilder.BuildLimeFrompHMapGrid(DataFolder & "boundary.xml", DataFolder & "output_pH.xml", DataFolder, SelectedLimeProductIndex, warningMsg, True, limeType)
        progressValue = frmStatus.SetProgressValue(progressValue)
        frmStatus.UpdateProgressText("Uploading pH2 VRT Map")
        pHyr2VRTMapFilename = UploadVRTMap(limeType, "Lime", "yr2")
        progressValue = frmStatus.SetProgressValue(progressValue)

        ' The summary records match the zone path: empty names and 0 amounts for unticked years,
        ' and lime details taken from SelectedLimeProductIndex.
        Dim JobId As Long = CustomerData.SamplePlans.Item(SelectedSampleJobIndex).JobId

        BBCoreWSHelper.AddPKMgSummaryRecord(JobId, mapPFileName, mapY1PVRTFilename, mapY2PVRTFilename, mapY3PVRTFilename, mapY4PVRTFilename, CustomerData.CalcAreaOfCurrentBoundary, CustomerData.SamplePlans.Item(SelectedSampleJobIndex).JobDate, FertProducts.FertProductList(FertProducts.FindProductIndexbyId(frmBuildRecommendation.SelectedPProductId)).Name, CustomerData.CalcMinPSampleValue, CustomerData.CalcMaxPSampleValue, CustomerData.CalcAveragePSampleValue, Y1PUsedPerHa, Y2PUsedPerHa, Y3PUsedPerHa, Y4PUsedPerHa, "", "P")
        BBCoreWSHelper.AddPKMgSummaryRecord(JobId, mapKFileName, mapY1KVRTFilename, mapY2KVRTFilename, mapY3KVRTFilename, mapY4KVRTFilename, CustomerData.CalcAreaOfCurrentBoundary, CustomerData.SamplePlans.Item(SelectedSampleJobIndex).JobDate, FertProducts.FertProductList(FertProducts.FindProductIndexbyId(frmBuildRecommendation.SelectedKProductId)).Name, CustomerData.CalcMinKSampleValue, CustomerData.CalcMaxKSampleValue, CustomerData.CalcAverageKSampleValue, Y1KUsedPerHa, Y2KUsedPerHa, Y3KUsedPerHa, Y4KUsedPerHa, "", "K")
        BBCoreWSHelper.AddPKMgSummaryRecord(JobId, mapMgFileName, mapY1MgVRTFilename, mapY2MgVRTFilename, mapY3MgVRTFilename, mapY4MgVRTFilename, CustomerData.CalcAreaOfCurrentBoundary, CustomerData.SamplePlans.Item(SelectedSampleJobIndex).JobDate, FertProducts.FertProductList(FertProducts.FindProductIndexbyId(frmBuildRecommendation.SelectedMgProductId)).Name, CustomerData.CalcMinMgSampleValue, CustomerData.CalcMaxMgSampleValue, CustomerData.CalcAverageMgSampleValue, Y1MgUsedPerHa, Y2MgUsedPerHa, Y3MgUsedPerHa, Y4MgUsedPerHa, "", "Mg")

        BBCoreWSHelper.AddPHSummaryRecord(JobId, mappHFileName, pHyr1VRTMapFilename, CustomerData.CalcAreaOfCurrentBoundary, CustomerData.SamplePlans.Item(SelectedSampleJobIndex).JobDate, LimeProducts.LimeProductList(SelectedLimeProductIndex).Name, LimeProducts.LimeProductList(SelectedLimeProductIndex).TargetPh, CustomerData.CalcMinpHSampleValue, CustomerData.CalcMaxpHSampleValue, CustomerData.CalcAveragepHSampleValue, pHyr1PerHa, pHyr2VRTMapFilename, pHyr2PerHa)

        Dim Yr1PProductname As String = FertProducts.FindProductNameById(frmBuildRecommendation.SelectedPProductId)
        Dim Yr1KProductname As String = FertProducts.FindProductNameById(frmBuildRecommendation.SelectedKProductId)
        Dim Yr1MgProductname As String = FertProducts.FindProductNameById(frmBuildRecommendation.SelectedMgProductId)

        ' The report setup matches the zone path field for field, including the VRT image paths
        ' composed from the product names.
        With frmPKReportFull
            .Crop1 = Crops.GetCropNameFromIdIndexById(frmBuildRecommendation.SelectedCropId1)
            .Crop2 = Crops.GetCropNameFromIdIndexById(frmBuildRecommendation.SelectedCropId2)
            .Crop3 = Crops.GetCropNameFromIdIndexById(frmBuildRecommendation.SelectedCropId3)
            .Crop4 = Crops.GetCropNameFromIdIndexById(frmBuildRecommendation.SelectedCropId4)
            .Yield1 = frmBuildRecommendation.SelectedCropYield1
            .Yield2 = frmBuildRecommendation.SelectedCropYield2
            .Yield3 = frmBuildRecommendation.SelectedCropYield3
            .Yield4 = frmBuildRecommendation.SelectedCropYield4
            .Manure1 = OrganicProducts.GetOrganicProductNameById(frmBuildRecommendation.SelectedOrganicId1)
            .Manure2 = OrganicProducts.GetOrganicProductNameById(frmBuildRecommendation.SelectedOrganicId2)
            .Manure3 = OrganicProducts.GetOrganicProductNameById(frmBuildRecommendation.SelectedOrganicId3)
            .Manure4 = OrganicProducts.GetOrganicProductNameById(frmBuildRecommendation.SelectedOrganicId4)
            .Rate1 = frmBuildRecommendation.SelectedRate1
            .Rate2 = frmBuildRecommendation.SelectedRate2
            .Rate3 = frmBuildRecommendation.SelectedRate3
            .Rate4 = frmBuildRecommendation.SelectedRate4
            .PProduct = Yr1PProductname
            .KProduct = Yr1KProductname
            .MgProduct = Yr1MgProductname
            .TotalProductPVRT1 = Y1PUsedPerHa
            .TotalProductPVRT2 = Y2PUsedPerHa
            .TotalProductPVRT3 = Y3PUsedPerHa
            .TotalProductPVRT4 = Y4PUsedPerHa
            .TotalProductKVRT1 = Y1KUsedPerHa
            .TotalProductKVRT2 = Y2KUsedPerHa
            .TotalProductKVRT3 = Y3KUsedPerHa
            .TotalProductKVRT4 = Y4KUsedPerHa
            .TotalProductMgVRT1 = Y1MgUsedPerHa
            .TotalProductMgVRT2 = Y2MgUsedPerHa
            .TotalProductMgVRT3 = Y3MgUsedPerHa
            .TotalProductMgVRT4 = Y4MgUsedPerHa
            .TotalProductpHVRT1 = pHyr1PerHa
            .TotalProductpHVRT2 = pHyr2PerHa


            .ProcessYear1 = frmBuildRecommendation.ProcessYear1
            .ProcessYear2 = frmBuildRecommendation.ProcessYear2
            .ProcessYear3 = frmBuildRecommendation.ProcessYear3
            .ProcessYear4 = frmBuildRecommendation.ProcessYear4

            .PVRT1Filename = DataFolder & "output_P-" & Yr1PProductname & "yr1.png"
            .PVRT2Filename = DataFolder & "output_P-" & Yr1PProductname & "yr2.png"
            .PVRT3Filename = DataFolder & "output_P-" & Yr1PProductname & "yr3.png"
            .PVRT4Filename = DataFolder & "output_P-" & Yr1PProductname & "yr4.png"

            .KVRT1Filename = DataFolder & "output_K-" & Yr1KProductname & "yr1.png"
            .KVRT2Filename = DataFolder & "output_K-" & Yr1KProductname & "yr2.png"
            .KVRT3Filename = DataFolder & "output_K-" & Yr1KProductname & "yr3.png"
            .KVRT4Filename = DataFolder & "output_K-" & Yr1KProductname & "yr4.png"

            .MgVRT1Filename = DataFolder & "output_Mg-" & Yr1MgProductname & "yr1.png"
            .MgVRT2Filename = DataFolder & "output_Mg-" & Yr1MgProductname & "yr2.png"
            .MgVRT3Filename = DataFolder & "output_Mg-" & Yr1MgProductname & "yr3.png"
            .MgVRT4Filename = DataFolder & "output_Mg-" & Yr1MgProductname & "yr4.png"

            .pHVRT1Filename = DataFolder & "output_pH-limeyr1.png"
            .pHVRT2Filename = DataFolder & "output_pH-limeyr2.png"

            .PFilename = DataFolder & "output_P.png"
            .KFilename = DataFolder & "output_K.png"
            .MgFilename = DataFolder & "output_Mg.png"
            .pHFilename = DataFolder & "output_pH.png"
            .CustomerName = CustomerData.Customers.Item(SelectedCustomerIndex).CompanyName
            .FarmName = CustomerData.Customers.Item(SelectedCustomerIndex).Farms.Item(SelectedFarmIndex).Name
            .FieldName = CustomerData.Customers.Item(SelectedCustomerIndex).Farms.Item(SelectedFarmIndex).Fields.Item(SelectedFieldIndex).Name
            .FieldSize = Math.Round(CustomerData.CalcAreaOfCurrentBoundary, 3).ToString
            .SamplePlanDate = CustomerData.SamplePlans.Item(SelectedSampleJobIndex).JobDate.ToShortDateString
            .ShowDialog()
            .Close()
            .Dispose()
        End With
        ' The status window is closed and disposed only after the report dialog returns.
        frmStatus.Close()
        frmStatus.Dispose()

    End Sub

    ''' <summary>
    ''' Opens the plan builder, then refetches and relists this field's plans so a newly created
    ''' plan appears. The selection is reset to -1 because the list was rebuilt, and the build
    ''' buttons ask for a plan until one is chosen again.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        frmBuildPlanFromField.ShowDialog()
        BBCoreWSHelper.GetListOfSamplePlans(selectedField.Guid)
        FillSamplePlanList()
        SelectedSampleJobIndex = -1
    End Sub

    ''' <summary>
    ''' Maps-only build. It validates every grid row, checks that the customer, farm, field and plan
    ''' were resolved, and saves each row through BBCoreWSHelper and into
    ''' CustomerData.SampleResults. It then runs the grid or zone routine according to the plan's
    ''' Type and closes the form with OK.
    ''' </summary>
    Private Sub btnBuildMapsOnly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuildMapsOnly.Click

        Me.Cursor = Cursors.WaitCursor

        ' Check the grid for data errors

        Dim t, b As Integer
        ' Every row must have numeric text in columns 1 to 4. CStr turns an empty or never-edited
        ' cell into an empty string, which fails IsNumeric, so a blanked cell stops the build with
        ' the missing-value message.
        For t = 0 To gridResults.Rows.Count - 1
            For b = 1 To 4
                If Not IsNumeric(CStr(gridResults.Rows.Item(t).Cells(b).Value)) Then
                    MsgBox("One of the values are missing", MsgBoxStyle.OkOnly, "Problem")
                    Exit Sub
                End If
            Next b
            ' pH must also be non-zero. Example: an imported pH of 0 passes the numeric check but
            ' is caught here.
            If Convert.ToSingle(gridResults.Rows.Item(t).Cells(4).Value) = 0 Then
                MsgBox("One of the pH values is zero, please check", MsgBoxStyle.OkOnly, "Problem")
                Exit Sub
            End If
        Next t

        ' These four checks come after the grid checks, so grid problems are reported first.
        If SelectedCustomerIndex = -1 Then
            MsgBox("Please select a customer", MsgBoxStyle.OkOnly, "Problem")
            Exit Sub
        End If

        If SelectedFarmIndex = -1 Then
            MsgBox("Please select a farm", MsgBoxStyle.OkOnly, "Problem")
            Exit Sub
        End If

        If SelectedFieldIndex = -1 Then
            MsgBox("Please select a field", MsgBoxStyle.OkOnly, "Problem")
            Exit Sub
        End If

        If SelectedSampleJobIndex = -1 Then
            MsgBox("Please select a sample job", MsgBoxStyle.OkOnly, "Problem")
            Exit Sub
        End If


        ' Sample references are sent as t + 1, the row's position, so they run 1, 2, 3 in grid
        ' order. Row t's values also replace those of SampleResults item t, matching rows to
        ' results by position, so CustomerData holds the entered values before processing starts.
        For t = 0 To gridResults.Rows.Count - 1
            BBCoreWSHelper.AddPKMgpHResult(CustomerData.SamplePlans.Item(SelectedSampleJobIndex).JobId, CustomerData.SamplePlans.Item(SelectedSampleJobIndex).FieldGuid, Convert.ToString(t + 1), Convert.ToSingle(gridResults.Rows.Item(t).Cells(1).Value), Convert.ToSingle(gridResults.Rows.Item(t).Cells(2).Value), Convert.ToSingle(gridResults.Rows.Item(t).Cells(3).Value), Convert.ToSingle(gridResults.Rows.Item(t).Cells(4).Value))
            CustomerData.SampleResults.Item(t).SamplePValue = Convert.ToSingle(gridResults.Rows.Item(t).Cells(1).Value)
            CustomerData.SampleResults.Item(t).SampleKValue = Convert.ToSingle(gridResults.Rows.Item(t).Cells(2).Value)
            CustomerData.SampleResults.Item(t).SampleMgValue = Convert.ToSingle(gridResults.Rows.Item(t).Cells(3).Value)
            CustomerData.SampleResults.Item(t).SamplePhValue = Convert.ToSingle(gridResults.Rows.Item(t).Cells(4).Value)
        Next t

        ' Type 0 selects the grid routine; every other Type value goes to the zone routine.
        If CustomerData.SamplePlans.Item(SelectedSampleJobIndex).Type = 0 Then
            ProcessGridSamples()
        Else
            ProcessZoneSamples()
        End If

        Me.Cursor = Cursors.Arrow
        ' OK is set only after processing returns, so the caller can tell a finished build from a
        ' cancel.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Builds maps and recommendations. frmBuildRecommendation is shown first, and the processing
    ''' routines later read its settings from that same default instance. Cancelling it closes this
    ''' form with Cancel. After that, the validation and saving steps match btnBuildMapsOnly_Click.
    ''' </summary>
    Private Sub btnBuildMapsAndRecs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuildMapsAndRecs.Click

        If frmBuildRecommendation.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Me.Close()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        ' Check the grid for data errors

        Dim t, b As Integer
        ' Same grid checks as the maps-only button: columns 1 to 4 must be numeric and pH must not
        ' be zero.
        For t = 0 To gridResults.Rows.Count - 1
            For b = 1 To 4
                If Not IsNumeric(CStr(gridResults.Rows.Item(t).Cells(b).Value)) Then
                    MsgBox("One of the values are missing", MsgBoxStyle.OkOnly, "Problem")
                    Exit Sub
                End If
            Next b
            If Convert.ToSingle(gridResults.Rows.Item(t).Cells(4).Value) = 0 Then
                MsgBox("One of the pH values is zero, please check", MsgBoxStyle.OkOnly, "Problem")
                Exit Sub
            End If
        Next t

        If SelectedCustomerIndex = -1 Then
            MsgBox("Please select a customer", MsgBoxStyle.OkOnly, "Problem")
            Exit Sub
        End If

        If SelectedFarmIndex = -1 Then
            MsgBox("Please select a farm", MsgBoxStyle.OkOnly, "Problem")
            Exit Sub
        End If

        If SelectedFieldIndex = -1 Then
            MsgBox("Please select a field", MsgBoxStyle.OkOnly, "Problem")
            Exit Sub
        End If

        If SelectedSampleJobIndex = -1 Then
            MsgBox("Please select a sample job", MsgBoxStyle.OkOnly, "Problem")
            Exit Sub
        End If

        ' Rows are saved and copied into SampleResults exactly as in the maps-only button, before
        ' the recommendation routines run.
        For t = 0 To gridResults.Rows.Count - 1
            BBCoreWSHelper.AddPKMgpHResult(CustomerData.SamplePlans.Item(SelectedSampleJobIndex).JobId, CustomerData.SamplePlans.Item(SelectedSampleJobIndex).FieldGuid, Convert.ToString(t + 1), Convert.ToSingle(gridResults.Rows.Item(t).Cells(1).Value), Convert.ToSingle(gridResults.Rows.Item(t).Cells(2).Value), Convert.ToSingle(gridResults.Rows.Item(t).Cells(3).Value), Convert.ToSingle(gridResults.Rows.Item(t).Cells(4).Value))
            CustomerData.SampleResults.Item(t).SamplePValue = Convert.ToSingle(gridResults.Rows.Item(t).Cells(1).Value)
            CustomerData.SampleResults.Item(t).SampleKValue = Convert.ToSingle(gridResults.Rows.Item(t).Cells(2).Value)
            CustomerData.SampleResults.Item(t).SampleMgValue = Convert.ToSingle(gridResults.Rows.Item(t).Cells(3).Value)
            CustomerData.SampleResults.Item(t).SamplePhValue = Convert.ToSingle(gridResults.Rows.Item(t).Cells(4).Value)
        Next t

        ' Type 0 runs the grid recommendation routine; any other value runs the zone one.
        If CustomerData.SamplePlans.Item(SelectedSampleJobIndex).Type = 0 Then
            ProcessGridSamplesAndRecs()
        Else
            ProcessZoneSamplesAndRecs()
        End If

        Me.Cursor = Cursors.Arrow
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Closes without saving anything, with Cancel as the result.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Works like UploadMap but reads DataFolder &amp; "output.xml" instead of a per-nutrient file
    ''' and always labels the job "pH". It copies and uploads the same six files as UploadMap and
    ''' returns the server file name.
    ''' </summary>
    Private Function UploadNutrientMap() As String

        Dim fname As String = "output.xml"
        Dim sourcefile As String = FileHelper.DataFolder & fname
        Dim p As New Patchwork.Libraries.PWXML.Win32.PWXML

        Dim targetfile As String = ""
        Dim serverTargetFilename As String = ""
        If p.LoadXMLFile(sourcefile) Then
            p.ReadWholeJob()
            ' As in UploadMap, the name from the loaded job is used both for the local copy and as
            ' the returned value.
            serverTargetFilename = p.CreateXMLFileNameOnly
            targetfile = FileHelper.LocalStorage & serverTargetFilename
            FileHelper.CopyFile(sourcefile, targetfile)
            FileHelper.CopyFile(FileHelper.ReplaceFileExtention(sourcefile, "leg"), FileHelper.ReplaceFileExtention(targetfile, "leg"))
            FileHelper.CopyFile(FileHelper.ReplaceFileExtention(sourcefile, "ext"), FileHelper.ReplaceFileExtention(targetfile, "ext"))
            FileHelper.CopyFile(FileHelper.ReplaceFileExtention(sourcefile, "grd"), FileHelper.ReplaceFileExtention(targetfile, "grd"))
            FileHelper.CopyFile(FileHelper.ReplaceFileExtention(sourcefile, "png"), FileHelper.ReplaceFileExtention(targetfile, "png"))

        End If

        ' Compress the file as a last minute option
        Dim zp As New C1ZipUtil
        ' The .zip listed below is expected beside the target after this call.
        zp.CompressThisFile(targetfile)

        BBCoreWSHelper.AddJobToWT3DB(selectedCustomer.Guid, selectedFarm.Guid, selectedField.Guid, serverTargetFilename, 0, 9, "Contour", "pH")
        Dim filelist As New List(Of String)
        filelist.Add(targetfile)
        filelist.Add(FileHelper.ReplaceFileExtention(targetfile, "leg"))
        filelist.Add(FileHelper.ReplaceFileExtention(targetfile, "ext"))
        filelist.Add(FileHelper.ReplaceFileExtention(targetfile, "grd"))
        filelist.Add(FileHelper.ReplaceFileExtention(targetfile, "png"))
        filelist.Add(FileHelper.ReplaceFileExtention(targetfile, "zip"))
        WebSync.UploadListOfFiles(filelist.ToArray, ServerFolder.Processed, False)

        Return serverTargetFilename

    End Function

    ''' <summary>
    ''' Two-argument overload for lime maps. It copies, compresses and uploads exactly as the
    ''' three-argument UploadVRTMap does, with the labels fixed to "VRT-Lime" and "Lime-" &amp;
    ''' postfix. The three-argument form called with productname "Lime" produces the same labels.
    ''' </summary>
    Private Function UploadVRTMap(ByVal vrtmapfilename As String, postfix As String) As String

        Dim sourcefile As String = FileHelper.DataFolder & vrtmapfilename
        Dim p As New Patchwork.Libraries.PWXML.Win32.PWXML
        Dim targetfile As String = ""
        Dim serverTargetFilename As String = ""

        If p.LoadXMLFile(sourcefile) Then        ' copy all the associated files across
            p.ReadWholeJob()
            ' postfix goes before the extension, so name.xml with "yr1" becomes name-yr1.xml.
            serverTargetFilename = p.CreateXMLFileNameOnly.Replace(".xml", "-" & postfix & ".xml")
            targetfile = FileHelper.LocalStorage & serverTargetFilename
            FileHelper.CopyFile(sourcefile, targetfile)
            FileHelper.CopyFile(FileHelper.ReplaceFileExtention(sourcefile, "ext"), FileHelper.ReplaceFileExtention(targetfile, "ext"))
            FileHelper.CopyFile(FileHelper.ReplaceFileExtention(sourcefile, "gdv"), FileHelper.ReplaceFileExtention(targetfile, "gdv"))
            FileHelper.CopyFile(FileHelper.ReplaceFileExtention(sourcefile, "leg"), FileHelper.ReplaceFileExtention(targetfile, "leg"))
            FileHelper.CopyFile(FileHelper.ReplaceFileExtention(sourcefile, "png"), FileHelper.ReplaceFileExtention(targetfile, "png"))

        End If

        ' Compress the file as a last minute option
        Dim zp As New C1ZipUtil
        zp.CompressThisFile(targetfile)

        BBCoreWSHelper.AddJobToWT3DB(selectedCustomer.Guid, selectedFarm.Guid, selectedField.Guid, serverTargetFilename, 0, 7, "VRT-Lime", "Lime-" & postfix)
        Dim filelist As New List(Of String)
        filelist.Add(targetfile)
        filelist.Add(FileHelper.ReplaceFileExtention(targetfile, "ext"))
        filelist.Add(FileHelper.ReplaceFileExtention(targetfile, "gdv"))
        filelist.Add(FileHelper.ReplaceFileExtention(targetfile, "png"))
        filelist.Add(FileHelper.ReplaceFileExtention(targetfile, "leg"))
        filelist.Add(FileHelper.ReplaceFileExtention(targetfile, "zip"))

        WebSync.UploadListOfFiles(filelist.ToArray, ServerFolder.Processed, False)

        Return serverTargetFilename

    End Function

    ''' <summary>
    ''' Fills the P, K, Mg and pH columns from a CSV file. Values are written straight into the
    ''' cells, so the CellEndEdit range checks do not run on them; the build buttons' numeric and
    ''' zero-pH checks are what catch bad imported values.
    ''' </summary>
    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click

        Dim i As Integer

        openFile.FileName = "*.*"
        openFile.DefaultExt = "txt|*.csv"

        If openFile.ShowDialog <> Windows.Forms.DialogResult.Cancel Then


            ' A False result from ImportCSVLabData leads to the "unable to open" message further
            ' down.
            Dim validOpen As Boolean = CSVData.ImportCSVLabData(openFile.FileName)

            If validOpen Then
                ' check the results against the plan
                If CSVData.hf.Count <> CustomerData.SampleResults.Count Then
                    ' A count that differs from CustomerData.SampleResults.Count only produces a
                    ' warning, and the import still goes ahead.
                    MsgBox("The number of results is different to your selected sample plan. The file contains " & CSVData.hf.Count.ToString & " results.")
                End If

                ' FindLabColumns must succeed before the LabResult column positions are used to
                ' pick values from each record.
                If CSVData.FindLabColumns Then
                    ' Copies only as many rows as both sides have. Example: 30 records and 25 grid
                    ' rows fill rows 0 to 24 and ignore the rest, while 20 records and 25 rows
                    ' leave the last 5 rows unchanged.
                    For i = 0 To Math.Min(CSVData.hf.Count, gridResults.Rows.Count) - 1
                        ' Record i goes into row i, so the file's order must match the grid's
                        ' sample order.
                        gridResults.Rows.Item(i).Cells(1).Value = CSVData.hf.Item(i).Values(CSVData.LabResultPColumn)
                        gridResults.Rows.Item(i).Cells(2).Value = CSVData.hf.Item(i).Values(CSVData.LabResultKColumn)
                        gridResults.Rows.Item(i).Cells(3).Value = CSVData.hf.Item(i).Values(CSVData.LabResultMgColumn)
                        gridResults.Rows.Item(i).Cells(4).Value = CSVData.hf.Item(i).Values(CSVData.LabResultpHColumn)
                    Next

                Else
                    MsgBox("Unable to locate the lab result columns. The layout of the file may have changed.", MsgBoxStyle.OkOnly, Nothing)
                End If

            Else
                MsgBox("Unable to open the file. Maybe you already have the file open in another program.", MsgBoxStyle.OkOnly, Nothing)
            End If

        End If

    End Sub

End Class
