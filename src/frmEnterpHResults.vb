' Lets the user enter soil pH results for a sample plan on the customer, farm and field chosen
' elsewhere, then turns them into a pH map and, when a lime product is picked, lime application
' maps for one or two years, with a report at the end. Load reads the current selection, refreshes
' the plans for the field and fills the plan and lime product lists. Choosing a plan fills the
' grid with blank numbered rows or with stored results, and cell edits are range-checked. Process
' validates everything, sends each value to the web service and then branches by plan type into
' grid or zone processing. These share the upload helpers, which copy the generated map files into
' local storage, zip them, log a job and upload the set.
Imports C1.C1Zip
Imports Patchwork.Libraries.PWXML.Win32
Public Class frmEnterpHResults
    ''' <summary>
    ''' Both indexes use -1 for nothing chosen, and Process refuses to run while either is -1. The
    ''' job index is the position of the plan in CustomerData.SamplePlans. The lime index is the
    ''' position in LimeProducts.LimeProductList, and 0 is treated as the no-lime case when
    ''' processing.
    ''' </summary>
    Private SelectedSampleJobIndex As Long = -1, SelectedLimeProductIndex As Long = -1
    Private selectedCustomer As Customer
    Private selectedFarm As Farm
    Private selectedField As Field

    ''' <summary>
    ''' These are resolved once at load from the selected GUIDs and passed to the CustomerData XML
    ''' builders when processing.
    ''' </summary>
    Private customerIndex As Int16
    Private farmIndex As Int16
    Private fieldIndex As Int16

    Private startup As Boolean = True
    ''' <summary>
    ''' The helper is anchored to the main form, and Load ends by calling UpdateSizeAndPosition once
    ''' the controls are filled.
    ''' </summary>
    Public dialog As New ModalHelper(Me) With {.anchorScope = frmMain}

    Private Sub frmEnterResults_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The customer, farm and field come from the shared store state. The store must already
        ' hold all three, because their GUIDs are read immediately below.
        selectedCustomer = CustomerStore.GetState.selectedCustomer
        selectedFarm = CustomerStore.GetState.selectedFarm
        selectedField = CustomerStore.GetState.selectedField

        customerIndex = CustomerData.GetCustomerIndexFromGuid(selectedCustomer.Guid)
        farmIndex = CustomerData.GetFarmIndexFromGuid(selectedCustomer.Guid, selectedFarm.Guid)
        fieldIndex = CustomerData.GetFieldIndexFromGuid(selectedField.Guid)

        SelectedSampleJobIndex = -1
        startup = True
        chkSavepHMap.Checked = True

        ' The plans for this field are fetched from the service before FillSamplePlanList, which
        ' only filters what CustomerData.SamplePlans already holds.
        BBCoreWSHelper.GetListOfSamplePlans(selectedField.Guid)

        txtCustomer.Text = selectedCustomer.CompanyName
        txtFarm.Text = selectedFarm.Name
        txtField.Text = selectedField.Name

        txtCustomer.Enabled = False
        txtFarm.Enabled = False
        txtField.Enabled = False

        FillSamplePlanList()
        FillLimeProductsList()

        gridResults.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        gridResults.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        ' The grid starts empty until a plan is chosen, so Process has no rows to validate or
        ' send.
        gridResults.Rows.Clear()
        startup = False

        dialog.UpdateSizeAndPosition()
    End Sub

    Private Sub FillLimeProductsList()
        ' The binding is cleared before Items is touched, because a combo box's Items cannot be
        ' modified while a DataSource is set.
        drpLimeProduct.DataSource = Nothing
        drpLimeProduct.DisplayMember = "DeviceDisplayName"
        drpLimeProduct.ValueMember = "Value"
        drpLimeProduct.Items.Clear()
        For i = 0 To LimeProducts.LimeProductList.Count - 1
            drpLimeProduct.Items.Add(LimeProducts.LimeProductList(i))
        Next

        ' This restores the earlier lime choice when the list is refilled. At first load the field
        ' is still -1, so nothing is preselected.
        If (SelectedLimeProductIndex <> -1) Then
            drpLimeProduct.SelectedIndex = SelectedLimeProductIndex
        End If
    End Sub

    ''' <summary>
    ''' Only plans whose FieldGuid matches the selected field are listed. The grid is cleared so
    ''' that rows from a plan that is no longer listed do not survive.
    ''' </summary>
    Private Sub FillSamplePlanList()
        drpSamplePlan.DataSource = Nothing
        drpSamplePlan.DisplayMember = "DeviceDisplayName"
        drpSamplePlan.ValueMember = "Value"
        drpSamplePlan.Items.Clear()
        If (selectedField IsNot Nothing) Then
            For i = 0 To CustomerData.SamplePlans.Count - 1
                If (CustomerData.SamplePlans(i).FieldGuid = selectedField.Guid) Then
                    drpSamplePlan.Items.Add(CustomerData.SamplePlans(i))
                End If
            Next
            gridResults.Rows.Clear()
        End If
    End Sub

    Private Sub drpSamplePlan_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles drpSamplePlan.SelectedIndexChanged
        ' Clearing or refilling the list can raise this event with no selected item, and the early
        ' exit covers that case.
        Dim selectedPlan As SamplePlan = drpSamplePlan.SelectedItem
        If selectedPlan Is Nothing Then Exit Sub
        ' PlanIndex must equal the plan's position in CustomerData.SamplePlans, because every
        ' later lookup indexes that list with it.
        SelectedSampleJobIndex = selectedPlan.PlanIndex
        If (selectedCustomer IsNot Nothing) Then
            gridResults.Rows.Clear()
            Dim listOfpHValues = BBCoreWSHelper.GetListOfpHValues(CustomerData.SamplePlans(SelectedSampleJobIndex).JobId)
            ' A result of 0 from the service gives one blank row per planned sample, numbered from
            ' 1 (for example 1 to 25 for 25 samples). Any other result fills the rows from
            ' CustomerData.SampleResults with their stored references and pH values.
            If (listOfpHValues = 0) Then
                For i = 0 To CustomerData.SamplePlans(SelectedSampleJobIndex).NumSamples - 1
                    gridResults.Rows.Add()
                    gridResults.Rows(i).Cells(0).Value = i + 1
                Next
            Else
                For i = 0 To CustomerData.SampleResults.Count - 1
                    gridResults.Rows.Add()
                    ' Rows loaded here skip the 3 to 9 edit check, which runs only when a cell is
                    ' edited. This is why Process checks again for zero values.
                    gridResults.Rows(i).Cells(0).Value = CustomerData.SampleResults(i).SampleRef.ToString
                    gridResults.Rows(i).Cells(1).Value = CustomerData.SampleResults(i).SamplePhValue.ToString
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any edited cell that is not numeric, or that falls outside 3 to 9 inclusive, is rejected and
    ''' blanked. For example, 2.9 and 9.1 are rejected, while 3 and 9 are accepted. A blanked cell
    ''' then stops Process at its missing-value check.
    ''' </summary>
    Private Sub gridResults_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles gridResults.CellEndEdit
        Dim badentry = False
        If (Not IsNumeric(gridResults.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)) Then
            badentry = True
        Else
            Dim entrynum As Single = Convert.ToSingle(gridResults.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
            If entrynum < 3 Or entrynum > 9 Then
                badentry = True
            End If
        End If
        If (badentry = True) Then
            MsgBox("There is a problem with this value. The range is 3 to 9")
            gridResults.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = ""
        End If
    End Sub

    Private Sub gridResults_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles gridResults.CellBeginEdit
        ' Column 0 holds the sample number, so editing it is cancelled. Only the pH column can be
        ' changed.
        If (e.ColumnIndex = 0) Then
            e.Cancel = True
        End If
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnProcess_Click(sender As System.Object, e As System.EventArgs) Handles btnProcess.Click
        Dim i As Integer
        ' CStr of an empty cell gives an empty string, which is not numeric. A single unfilled row
        ' therefore stops processing before anything is sent.
        For i = 0 To gridResults.Rows.Count - 1
            If Not IsNumeric(CStr(gridResults.Rows(i).Cells(1).Value)) Then
                MsgBox("One of the pH values are missing", , "Problem")
                Exit Sub
            End If
        Next

        If (selectedCustomer Is Nothing) Then
            MsgBox("Please select a customer", , "Problem")
            Exit Sub
        End If

        If (selectedFarm Is Nothing) Then
            MsgBox("Please select a farm", , "Problem")
            Exit Sub
        End If

        If (selectedField Is Nothing) Then
            MsgBox("Please select a field", , "Problem")
            Exit Sub
        End If

        If (SelectedSampleJobIndex = -1) Then
            MsgBox("Please select a sample job", , "Problem")
            Exit Sub
        End If

        If (SelectedLimeProductIndex = -1) Then
            MsgBox("Please select a lime product", , "Problem")
            Exit Sub
        End If

        ' Zero passes the numeric check above, so it needs its own pass. This matters for rows
        ' loaded from stored results, which never went through the edit range check.
        For i = 0 To gridResults.Rows.Count - 1
            If (Convert.ToSingle(gridResults.Rows(i).Cells(1).Value) = 0) Then
                MsgBox("One of the pH values is zero, please check", , "Problem")
                Exit Sub
            End If
        Next

        Me.Cursor = Cursors.WaitCursor
        ' The sample reference sent is the row position plus one, as a string ("1", "2", ...), not
        ' the text in column 0. The same value is written back into CustomerData.SampleResults by
        ' row index, so that list must hold at least as many entries as the grid has rows.
        For i = 0 To gridResults.Rows.Count - 1
            BBCoreWSHelper.AddpHResult(CustomerData.SamplePlans(SelectedSampleJobIndex).JobId, CustomerData.SamplePlans(SelectedSampleJobIndex).FieldGuid, Convert.ToString(i + 1), Convert.ToSingle(gridResults.Rows(i).Cells(1).Value))
            CustomerData.SampleResults(i).SamplePhValue = Convert.ToSingle(gridResults.Rows(i).Cells(1).Value)
        Next


        ' A plan type of 0 goes through the grid map builder. Any other type goes through the zone
        ' map builder, which needs the plan's zone map job.
        If (CustomerData.SamplePlans(SelectedSampleJobIndex).Type = 0) Then
            ProcessGridSamples()
        Else
            ProcessZoneSamples()
        End If

        Me.Cursor = Cursors.Arrow
        Me.Close()
    End Sub

    Private Sub drpLimeProduct_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles drpLimeProduct.SelectedIndexChanged
        Dim selectedProduct As LimeProduct = drpLimeProduct.SelectedItem
        ' The product's own Index is stored rather than the combo position. It is later used to
        ' index LimeProductList and is passed to the lime builders.
        SelectedLimeProductIndex = selectedProduct.Index
    End Sub

    ''' <summary>
    ''' Publishes the pH grid map produced in DataFolder as output.xml. The file is loaded to derive
    ''' its storage name, then the XML and its leg, ext, grd and png companions are copied into
    ''' LocalStorage. The copy is zipped, logged as a "Contour" job labelled "pH" and uploaded to
    ''' the processed folder with the zip. The function returns only the file name without a folder,
    ''' so callers prepend LocalStorage themselves.
    ''' </summary>
    Private Function UploadpHMap() As String
        Dim fullphoutputfilename As String = "output.xml"
        Dim fullphPwxoutputfilename As String = DataFolder & fullphoutputfilename
        Dim xmlphPWDoc As New PWXML

        Dim xmlphfiletoupload As String = ""
        Dim xmlphfiletouploadnoext As String = ""
        ' If the load fails, both names stay empty, and the zip, job log and upload below still
        ' run with those empty names.
        If (xmlphPWDoc.LoadXMLFile(fullphPwxoutputfilename)) Then
            'Make local copies
            xmlphPWDoc.ReadWholeJob()
            xmlphfiletouploadnoext = xmlphPWDoc.CreateXMLFileNameOnly

            xmlphfiletoupload = LocalStorage & xmlphfiletouploadnoext
            'make local copy
            CopyFile(fullphPwxoutputfilename, xmlphfiletoupload)
            CopyFile(ReplaceFileExtention(fullphPwxoutputfilename, "leg"), ReplaceFileExtention(xmlphfiletoupload, "leg"))
            CopyFile(ReplaceFileExtention(fullphPwxoutputfilename, "ext"), ReplaceFileExtention(xmlphfiletoupload, "ext"))
            CopyFile(ReplaceFileExtention(fullphPwxoutputfilename, "grd"), ReplaceFileExtention(xmlphfiletoupload, "grd"))
            CopyFile(ReplaceFileExtention(fullphPwxoutputfilename, "png"), ReplaceFileExtention(xmlphfiletoupload, "png"))
        End If
        Dim zip As New C1ZipUtil
        zip.CompressThisFile(xmlphfiletoupload)
        'Log job here, update current version at same time
        BBCoreWSHelper.AddJobToWT3DB(selectedCustomer.Guid, selectedFarm.Guid, selectedField.Guid, xmlphfiletouploadnoext, 0.0, 9, "Contour", "pH")
        'Upload proc contour file to server
        WebSync.UploadListOfFiles((New List(Of String) From {xmlphfiletoupload, ReplaceFileExtention(xmlphfiletoupload, "leg"), ReplaceFileExtention(xmlphfiletoupload, "ext"), ReplaceFileExtention(xmlphfiletoupload, "grd"), ReplaceFileExtention(xmlphfiletoupload, "png"), ReplaceFileExtention(xmlphfiletoupload, "zip")}).ToArray, ServerFolder.Processed, False)

        Return xmlphfiletouploadnoext
    End Function

    ''' <summary>
    ''' Works like UploadpHMap for a lime map produced by the builder. The postfix is inserted
    ''' before the extension, so "name.xml" with "yr1" becomes "name-yr1.xml". This keeps each
    ''' year's files apart in LocalStorage. The companions are ext, gdv, leg and png, and the job is
    ''' logged as "VRT-Lime" with the label "Lime-" plus the postfix.
    ''' </summary>
    Private Function UploadLimeMap(limemapfilename As String, postfix As String) As String
        Dim fulllimeoutputfilename As String = DataFolder & limemapfilename
        Dim xmllimePWDoc As New PWXML
        Dim xmlLimefiletoupload As String = ""
        Dim xmlLimefiletouploadnoext As String = ""
        If (xmllimePWDoc.LoadXMLFile(fulllimeoutputfilename)) Then
            'Make local copies
            xmllimePWDoc.ReadWholeJob()
            xmlLimefiletouploadnoext = xmllimePWDoc.CreateXMLFileNameOnly.Replace(".xml", "-" & postfix & ".xml")

            xmlLimefiletoupload = LocalStorage & xmlLimefiletouploadnoext
            'make local copy
            CopyFile(fulllimeoutputfilename, xmlLimefiletoupload)
            CopyFile(ReplaceFileExtention(fulllimeoutputfilename, "ext"), ReplaceFileExtention(xmlLimefiletoupload, "ext"))
            CopyFile(ReplaceFileExtention(fulllimeoutputfilename, "gdv"), ReplaceFileExtention(xmlLimefiletoupload, "gdv"))
            CopyFile(ReplaceFileExtention(fulllimeoutputfilename, "leg"), ReplaceFileExtention(xmlLimefiletoupload, "leg"))
            CopyFile(ReplaceFileExtention(fulllimeoutputfilename, "png"), ReplaceFileExtention(xmlLimefiletoupload, "png"))
        End If
        Dim zip2 As New C1ZipUtil
        zip2.CompressThisFile(xmlLimefiletoupload)
        'Log job here, update current version at same time
        BBCoreWSHelper.AddJobToWT3DB(selectedCustomer.Guid, selectedFarm.Guid, selectedField.Guid, xmlLimefiletouploadnoext, 0.0, 7, "VRT-Lime", "Lime-" & postfix)
        'Upload proc contour file to server
        WebSync.UploadListOfFiles((New List(Of String) From {xmlLimefiletoupload, ReplaceFileExtention(xmlLimefiletoupload, "ext"), ReplaceFileExtention(xmlLimefiletoupload, "gdv"), ReplaceFileExtention(xmlLimefiletoupload, "png"), ReplaceFileExtention(xmlLimefiletoupload, "leg"), ReplaceFileExtention(xmlLimefiletoupload, "zip")}).ToArray, ServerFolder.Processed, False)

        Return xmlLimefiletouploadnoext
    End Function


    Private Sub btnNew_Click(sender As System.Object, e As System.EventArgs) Handles btnNew.Click
        ' The plan builder runs modally, so the plans are refetched only after it closes.
        ' Resetting the job index afterwards makes the user choose a plan again.
        frmBuildPlanFromField.ShowDialog()
        BBCoreWSHelper.GetListOfSamplePlans(selectedField.Guid)
        FillSamplePlanList()
        SelectedSampleJobIndex = -1
    End Sub


    ''' <summary>
    ''' Order matters here. The local boundary is checked, then the boundary and pH sample XML files
    ''' are written, and only then is the grid pH map built from them. The lime builders below read
    ''' DataFolder boundary.xml and output.xml, which these steps produce.
    ''' </summary>
    Private Sub ProcessGridSamples()

        'check boundary
        BoundaryHelper.CheckForLocalBoundary(selectedField.Guid)

        CustomerData.BuildXmlFileForBoundary(customerIndex, farmIndex, fieldIndex)
        CustomerData.BuildXmlFileForSamples(customerIndex, farmIndex, fieldIndex, "pH")

        pHMapBuilder.BuildpHMapGrid()
        ' Lime index 0 produces only the pH map and a summary record with zero lime totals and
        ' empty lime names. The report then uses the pH image straight from DataFolder.
        If (SelectedLimeProductIndex = 0) Then
            Dim fullphoutputfilename As String = ""
            If (chkSavepHMap.Checked) Then
                fullphoutputfilename = UploadpHMap()
            Else
                ' Without saving, the summary records the full DataFolder path. When the map is
                ' uploaded, it records the bare name returned by UploadpHMap.
                fullphoutputfilename = DataFolder & "output.xml"
            End If
            BBCoreWSHelper.AddPHSummaryRecord(CustomerData.SamplePlans(SelectedSampleJobIndex).JobId, fullphoutputfilename, "", CustomerData.CalcAreaOfCurrentBoundary(), CustomerData.SamplePlans(SelectedSampleJobIndex).JobDate, LimeProducts.LimeProductList(SelectedLimeProductIndex).Name, LimeProducts.LimeProductList(SelectedLimeProductIndex).TargetpH, CustomerData.CalcMinpHSampleValue, CustomerData.CalcMaxpHSampleValue, CustomerData.CalcAveragepHSampleValue, 0, "", 0)
            'Generate report and show
            frmSingleReportNoLime.phFilename = DataFolder & "output.png"
            frmSingleReportNoLime.CustomerName = selectedCustomer.CompanyName
            frmSingleReportNoLime.FarmName = selectedFarm.Name
            frmSingleReportNoLime.FieldName = selectedField.Name
            frmSingleReportNoLime.FieldSize = Math.Round(CustomerData.CalcAreaOfCurrentBoundary(), 3).ToString
            frmSingleReportNoLime.SamplePlanDate = CustomerData.SamplePlans(SelectedSampleJobIndex).JobDate.ToShortDateString
            frmSingleReportNoLime.ShowDialog()
            frmSingleReportNoLime.Close()
            frmSingleReportNoLime.Dispose()

        Else
            ' applyLEgends starts False. A second-year map is built only if it is True once the
            ' first lime build has run.
            Dim applyLEgends As Boolean = False
            Dim limeoutputfilename As String = ""
            Dim limetotal1 As Single
            Dim limetotal2 As Single
            Dim postfix1 As String = ""
            Dim postfix2 As String = ""
            Dim sampleplanjobid As Long
            Dim fullphoutputfilename As String

            If (chkSavepHMap.Checked) Then
                fullphoutputfilename = UploadpHMap()
            Else
                fullphoutputfilename = DataFolder & "output.xml"
            End If

            ' limeoutputfilename starts empty and is read after this call to find the map to
            ' upload. The sixth argument is False for the first year and True for the second.
            limetotal1 = pHMapBuilder.BuildLimeFrompHMapGrid(DataFolder & "boundary.xml", DataFolder & "output.xml", DataFolder, SelectedLimeProductIndex, applyLEgends, False, limeoutputfilename)

            postfix1 = UploadLimeMap(limeoutputfilename, "yr1")

            ' The job id is taken here so that the single-year summary below has it. The two-year
            ' branch reads the same value again.
            sampleplanjobid = CustomerData.SamplePlans(SelectedSampleJobIndex).JobId

            If (applyLEgends) Then
                limetotal2 = pHMapBuilder.BuildLimeFrompHMapGrid(DataFolder & "boundary.xml", DataFolder & "output.xml", DataFolder, SelectedLimeProductIndex, applyLEgends, True, limeoutputfilename)

                postfix2 = UploadLimeMap(limeoutputfilename, "yr2")

                'Log pH analysis job here
                sampleplanjobid = CustomerData.SamplePlans(SelectedSampleJobIndex).JobId

                BBCoreWSHelper.AddPHSummaryRecord(sampleplanjobid, fullphoutputfilename, postfix1, CustomerData.CalcAreaOfCurrentBoundary(), CustomerData.SamplePlans(SelectedSampleJobIndex).JobDate, LimeProducts.LimeProductList(SelectedLimeProductIndex).Name, LimeProducts.LimeProductList(SelectedLimeProductIndex).TargetpH, CustomerData.CalcMinpHSampleValue, CustomerData.CalcMaxpHSampleValue, CustomerData.CalcAveragepHSampleValue, limetotal1, postfix2, limetotal2)
            Else
                ' With one year only, the second-year name is empty and its total is 0.
                BBCoreWSHelper.AddPHSummaryRecord(sampleplanjobid, fullphoutputfilename, postfix1, CustomerData.CalcAreaOfCurrentBoundary(), CustomerData.SamplePlans(SelectedSampleJobIndex).JobDate, LimeProducts.LimeProductList(SelectedLimeProductIndex).Name, LimeProducts.LimeProductList(SelectedLimeProductIndex).TargetpH, CustomerData.CalcMinpHSampleValue, CustomerData.CalcMaxpHSampleValue, CustomerData.CalcAveragepHSampleValue, limetotal1, "", 0.0)
            End If
            'Generate report and show
            If (chkSavepHMap.Checked) Then
                ' Replace swaps every "xml" in the name for "png", so "map.xml" becomes "map.png".
                ' The saved copy in LocalStorage is shown rather than the DataFolder output.
                frmSingleReport.phFilename = LocalStorage & fullphoutputfilename.Replace("xml", "png")
            Else
                frmSingleReport.phFilename = DataFolder & "output.png"
            End If

            frmSingleReport.LimeFilename1 = LocalStorage & postfix1.Replace("xml", "png")
            ' When no second-year map was built, postfix2 is empty, so this is just the
            ' LocalStorage folder.
            frmSingleReport.LimeFilename2 = LocalStorage & postfix2.Replace("xml", "png")
            frmSingleReport.CustomerName = selectedCustomer.CompanyName
            frmSingleReport.FarmName = selectedFarm.Name
            frmSingleReport.FieldName = selectedField.Name
            frmSingleReport.FieldSize = Math.Round(CustomerData.CalcAreaOfCurrentBoundary(), 3).ToString
            frmSingleReport.SamplePlanDate = CustomerData.SamplePlans(SelectedSampleJobIndex).JobDate.ToShortDateString
            frmSingleReport.LimeProduct = LimeProducts.LimeProductList(SelectedLimeProductIndex).Name
            frmSingleReport.TargetpH = Math.Round(LimeProducts.LimeProductList(SelectedLimeProductIndex).TargetpH, 1).ToString
            frmSingleReport.MinpH = CustomerData.CalcMinpHSampleValue
            frmSingleReport.MaxpH = CustomerData.CalcMaxpHSampleValue
            frmSingleReport.AveragepH = CustomerData.CalcAveragepHSampleValue
            ' The two lime totals are added, divided by 1000 and rounded to 4 places. For example,
            ' 1234.5 and 765.5 give 2000 / 1000 = 2 T. With one year, limetotal2 is still 0.
            frmSingleReport.TotalLime = Math.Round((limetotal1 + limetotal2) / 1000, 4).ToString & " T"
            frmSingleReport.ShowDialog()
            frmSingleReport.Close()
            frmSingleReport.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Follows the same steps as ProcessGridSamples, except that the pH map is built by zone from
    ''' the plan's zone map. The outputs are named output_pH rather than output.
    ''' </summary>
    Private Sub ProcessZoneSamples()
        'get zone map and save locally
        Dim zoneMapFileName As String
        ' The plan's zone map job GUID is resolved to a file name, and the file is downloaded if
        ' no local copy exists. The zone builder below needs it.
        zoneMapFileName = BBCoreWSHelper.GetFilenameForJobByGUID(CustomerData.SamplePlans(SelectedSampleJobIndex).ZoneMapJobGuid)
        WebSync.CheckLocalFileAndDownload(zoneMapFileName, False)

        'check boundary
        BoundaryHelper.CheckForLocalBoundary(selectedField.Guid)

        CustomerData.BuildXmlFileForBoundary(customerIndex, farmIndex, fieldIndex)
        CustomerData.BuildXmlFileForSamples(customerIndex, farmIndex, fieldIndex, "pH")

        ' This writes output_pH.xml and output_pH.png in DataFolder, which the rest of this method
        ' reads or uploads.
        PKMapBuilder.BuildNutrientMapZone("pH", zoneMapFileName)
        If (SelectedLimeProductIndex = 0) Then
            Dim fullphoutputfilename = ""
            If (chkSavepHMap.Checked) Then
                fullphoutputfilename = UploadMap("pH")
            Else
                fullphoutputfilename = DataFolder & "output_pH.xml"
            End If
            BBCoreWSHelper.AddPHSummaryRecord(CustomerData.SamplePlans(SelectedSampleJobIndex).JobId, fullphoutputfilename, "", CustomerData.CalcAreaOfCurrentBoundary(), CustomerData.SamplePlans(SelectedSampleJobIndex).JobDate, LimeProducts.LimeProductList(SelectedLimeProductIndex).Name, LimeProducts.LimeProductList(SelectedLimeProductIndex).TargetpH, CustomerData.CalcMinpHSampleValue, CustomerData.CalcMaxpHSampleValue, CustomerData.CalcAveragepHSampleValue, 0, "", 0)
            'Generate report and show
            frmSingleReportNoLime.phFilename = DataFolder & "output_pH.png"
            frmSingleReportNoLime.CustomerName = selectedCustomer.CompanyName
            frmSingleReportNoLime.FarmName = selectedFarm.Name
            frmSingleReportNoLime.FieldName = selectedField.Name
            frmSingleReportNoLime.FieldSize = Math.Round(CustomerData.CalcAreaOfCurrentBoundary(), 3).ToString
            frmSingleReportNoLime.SamplePlanDate = CustomerData.SamplePlans(SelectedSampleJobIndex).JobDate.ToShortDateString
            frmSingleReportNoLime.ShowDialog()
            frmSingleReportNoLime.Close()
            frmSingleReportNoLime.Dispose()
        Else
            'start off by calculating pH variable rates
            Dim applyLEgends As Boolean = False
            Dim limetotal1 As Single
            Dim limetotal2 As Single
            Dim vrtfilename1 As String = ""
            Dim vrtfilename2 As String = ""
            Dim limeoutputfilename1 As String = ""
            Dim fullphoutputfilename = ""

            If (chkSavepHMap.Checked) Then
                fullphoutputfilename = UploadMap("pH")
            Else
                fullphoutputfilename = DataFolder & "output_pH.xml"
            End If

            'Calaculate VRT lime application map from pH map
            limetotal1 = pHMapBuilder.BuildLimeFrompHMapZone(DataFolder & "boundary.xml", DataFolder & "output_pH.xml", DataFolder, SelectedLimeProductIndex, applyLEgends, False, limeoutputfilename1)

            ' Year one is uploaded as a lime product, so its name gains "-yr1" and it is logged as
            ' "VRT-Lime".
            vrtfilename1 = UploadVRTMap(limeoutputfilename1, "Lime", "yr1")

            limetotal2 = pHMapBuilder.BuildLimeFrompHMapZone(DataFolder & "boundary.xml", DataFolder & "output_pH.xml", DataFolder, SelectedLimeProductIndex, applyLEgends, True, limeoutputfilename1)

            vrtfilename2 = UploadVRTMap(limeoutputfilename1, "Lime", "yr2")

            'Log job here, update current version at same time
            BBCoreWSHelper.AddPHSummaryRecord(CustomerData.SamplePlans(SelectedSampleJobIndex).JobId, fullphoutputfilename, vrtfilename1, CustomerData.CalcAreaOfCurrentBoundary(), CustomerData.SamplePlans(SelectedSampleJobIndex).JobDate, LimeProducts.LimeProductList(SelectedLimeProductIndex).Name, LimeProducts.LimeProductList(SelectedLimeProductIndex).TargetpH, CustomerData.CalcMinpHSampleValue, CustomerData.CalcMaxpHSampleValue, CustomerData.CalcAveragepHSampleValue, limetotal1, vrtfilename2, limetotal2)
            'Generate report and show
            If (chkSavepHMap.Checked) Then
                frmSingleReport.phFilename = LocalStorage & fullphoutputfilename.Replace("xml", "png")
            Else
                frmSingleReport.phFilename = DataFolder & "output_pH.png"
            End If

            frmSingleReport.LimeFilename1 = LocalStorage & vrtfilename1.Replace("xml", "png")
            frmSingleReport.LimeFilename2 = LocalStorage & vrtfilename2.Replace("xml", "png")
            frmSingleReport.CustomerName = selectedCustomer.CompanyName
            frmSingleReport.FarmName = selectedFarm.Name
            frmSingleReport.FieldName = selectedField.Name
            frmSingleReport.FieldSize = Math.Round(CustomerData.CalcAreaOfCurrentBoundary(), 3).ToString
            frmSingleReport.SamplePlanDate = CustomerData.SamplePlans(SelectedSampleJobIndex).JobDate.ToShortDateString
            frmSingleReport.LimeProduct = LimeProducts.LimeProductList(SelectedLimeProductIndex).Name
            frmSingleReport.TargetpH = Math.Round(LimeProducts.LimeProductList(SelectedLimeProductIndex).TargetpH, 1).ToString
            frmSingleReport.MinpH = CustomerData.CalcMinpHSampleValue
            frmSingleReport.MaxpH = CustomerData.CalcMaxpHSampleValue
            frmSingleReport.AveragepH = CustomerData.CalcAveragepHSampleValue
            ' The total is the two years' sum divided by 1000 and rounded to 4 places, the same as
            ' in the grid report.
            frmSingleReport.TotalLime = Math.Round((limetotal1 + limetotal2) / 1000, 4).ToString & " T"
            frmSingleReport.ShowDialog()
            frmSingleReport.Close()
            frmSingleReport.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Generic form of UploadpHMap for a map named output_&lt;Nutrient&gt;.xml in DataFolder. For
    ''' example, "pH" reads output_pH.xml and logs a "Contour" job labelled "pH". It copies the XML
    ''' with its leg, ext, grd and png companions to LocalStorage, zips and uploads them, and
    ''' returns the bare stored name.
    ''' </summary>
    Private Function UploadMap(Nutrient As String) As String
        Dim fulloutputfilename As String = "output_" & Nutrient & ".xml"
        Dim fullPwxoutputfilename As String = DataFolder & fulloutputfilename

        Dim xmlfiletoupload As String = ""
        Dim xmlfiletouploadnoext As String = ""
        Dim xmlPWDoc As New PWXML
        If (xmlPWDoc.LoadXMLFile(fullPwxoutputfilename)) Then
            'Make local copies
            xmlPWDoc.ReadWholeJob()

            xmlfiletouploadnoext = xmlPWDoc.CreateXMLFileNameOnly
            xmlfiletoupload = LocalStorage & xmlfiletouploadnoext
            'make local copy
            CopyFile(fullPwxoutputfilename, xmlfiletoupload)
            CopyFile(ReplaceFileExtention(fullPwxoutputfilename, "leg"), ReplaceFileExtention(xmlfiletoupload, "leg"))
            CopyFile(ReplaceFileExtention(fullPwxoutputfilename, "ext"), ReplaceFileExtention(xmlfiletoupload, "ext"))
            CopyFile(ReplaceFileExtention(fullPwxoutputfilename, "grd"), ReplaceFileExtention(xmlfiletoupload, "grd"))
            CopyFile(ReplaceFileExtention(fullPwxoutputfilename, "png"), ReplaceFileExtention(xmlfiletoupload, "png"))
        End If
        Dim zip As New C1ZipUtil
        zip.CompressThisFile(xmlfiletoupload)
        'Log job here, update current version at same time
        BBCoreWSHelper.AddJobToWT3DB(selectedCustomer.Guid, selectedFarm.Guid, selectedField.Guid, xmlfiletouploadnoext, 0.0, 9, "Contour", Nutrient)
        'Upload proc contour file to server
        WebSync.UploadListOfFiles((New List(Of String) From {xmlfiletoupload, ReplaceFileExtention(xmlfiletoupload, "leg"), ReplaceFileExtention(xmlfiletoupload, "ext"), ReplaceFileExtention(xmlfiletoupload, "grd"), ReplaceFileExtention(xmlfiletoupload, "png"), ReplaceFileExtention(xmlfiletoupload, "zip")}).ToArray, ServerFolder.Processed, False)

        Return xmlfiletouploadnoext
    End Function

    ''' <summary>
    ''' Generic form of UploadLimeMap. The postfix goes before the extension ("name.xml" with "yr2"
    ''' becomes "name-yr2.xml"), and the job is logged as "VRT-" plus the product name, labelled
    ''' with the product and the postfix. With "Lime" and "yr1" this gives "VRT-Lime" and
    ''' "Lime-yr1". The ext, gdv, leg and png companions are copied, zipped and uploaded, and the
    ''' bare stored name is returned.
    ''' </summary>
    Private Function UploadVRTMap(VRTmapfilename As String, productname As String, postfix As String) As String
        Dim fullvrtoutputfilename As String = DataFolder & VRTmapfilename
        Dim xmlvrtPWDoc As New PWXML
        Dim xmlvrtfiletoupload As String = ""
        Dim xmlvrtfiletouploadnoext As String = ""
        If (xmlvrtPWDoc.LoadXMLFile(fullvrtoutputfilename)) Then
            'Make local copies
            xmlvrtPWDoc.ReadWholeJob()
            xmlvrtfiletouploadnoext = xmlvrtPWDoc.CreateXMLFileNameOnly.Replace(".xml", "-" & postfix & ".xml")

            xmlvrtfiletoupload = LocalStorage & xmlvrtfiletouploadnoext
            'make local copy
            CopyFile(fullvrtoutputfilename, xmlvrtfiletoupload)
            CopyFile(ReplaceFileExtention(fullvrtoutputfilename, "ext"), ReplaceFileExtention(xmlvrtfiletoupload, "ext"))
            CopyFile(ReplaceFileExtention(fullvrtoutputfilename, "gdv"), ReplaceFileExtention(xmlvrtfiletoupload, "gdv"))
            CopyFile(ReplaceFileExtention(fullvrtoutputfilename, "leg"), ReplaceFileExtention(xmlvrtfiletoupload, "leg"))
            CopyFile(ReplaceFileExtention(fullvrtoutputfilename, "png"), ReplaceFileExtention(xmlvrtfiletoupload, "png"))
        End If
        Dim zip2 As New C1ZipUtil
        zip2.CompressThisFile(xmlvrtfiletoupload)
        'Log job here, update current version at same time
        BBCoreWSHelper.AddJobToWT3DB(selectedCustomer.Guid, selectedFarm.Guid, selectedField.Guid, xmlvrtfiletouploadnoext, 0.0, 7, "VRT-" & productname, productname & "-" & postfix)
        'Upload proc contour file to server
        WebSync.UploadListOfFiles((New List(Of String) From {xmlvrtfiletoupload, ReplaceFileExtention(xmlvrtfiletoupload, "ext"), ReplaceFileExtention(xmlvrtfiletoupload, "gdv"), ReplaceFileExtention(xmlvrtfiletoupload, "png"), ReplaceFileExtention(xmlvrtfiletoupload, "leg"), ReplaceFileExtention(xmlvrtfiletoupload, "zip")}).ToArray, ServerFolder.Processed, False)

        Return xmlvrtfiletouploadnoext
    End Function

End Class
