Imports System.IO
Imports System.Reflection
Imports Patchwork.Libraries.PWXML.Win32

''' <summary>
''' Jobs, job files, sample plans and their results, summary records, lime products and the farm
''' report, through the program's own code against the WebTrack stand-in. Each test adds its own
''' customer, farm and field, and works in a data folder of its own.
''' </summary>
<Collection("WebTrack")>
Public Class JobsAndSamplingTests

    Private ReadOnly customerGuid As String
    Private ReadOnly farmGuid As String
    Private ReadOnly fieldGuid As String

    Public Sub New(webTrack As WebTrackFixture)
        webTrack.SignIn()
        ' The folder is unique to each test, so built maps and copied files from other tests never
        ' mix. It ends with a separator because later paths are made by appending a name, such as
        ' DataFolder & "output_P.xml".
        FileHelper.DataFolder = Path.Combine(Path.GetTempPath(), "JobsTest" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        SetupProgramDirectories()
        ' A GUID in the customer name keeps each test's records apart from the other customers
        ' already on the shared server.
        customerGuid = CustomerInfoWS.AddCustomerWithExternalId("Jobs Test " & Guid.NewGuid().ToString("N"), "").data.CustomerGuid
        farmGuid = BBCoreWSHelper.AddFarm(customerGuid, "Top Farm")
        fieldGuid = BBCoreWSHelper.AddField(farmGuid, "North Field")
        ' These refresh the cached customer, farm and field lists. Without them, the index lookups
        ' in WriteBoundaryAndSamples and the GetFieldFromGuid calls would not find the records
        ' just added.
        BBCoreWSHelper.UpdateListOfCustomersFaster()
        BBCoreWSHelper.UpdateListOfFarmsFaster(customerGuid)
        BBCoreWSHelper.UpdateListOfFieldsFaster(customerGuid, farmGuid)
    End Sub

    ''' <summary>
    ''' A 200 m square drawn for the field and finished as frmNewBoundary does.
    ''' </summary>
    Friend Shared Sub DrawBoundary(customerGuid As String, farmGuid As String, fieldGuid As String)
        NewBoundary.ClearNewBoundaryPoints()
        ' The corners span 0.0018 degrees of latitude, about 200 m, and 0.0029 degrees of
        ' longitude, about 199 m at latitude 52 (0.0029 × 111,320 × cos 52°). That gives a square
        ' of close to 4 ha, which the boundary job's size is checked against.
        For Each corner In {(-1.0, 52.0), (-0.9971, 52.0), (-0.9971, 52.0018), (-1.0, 52.0018)}
            NewBoundary.AddNewBoundaryPoint(corner.Item1, corner.Item2)
        Next
        ' BuildXML returns False when the points do not make a boundary, and the test stops there.
        ' SaveBoundaryFromNewBoundary runs only after a successful build.
        Assert.True(NewBoundary.BuildXML(customerGuid, farmGuid, fieldGuid))
        BoundaryHelper.SaveBoundaryFromNewBoundary(fieldGuid)
    End Sub

    ''' <summary>
    ''' A 50 m grid sample plan made for the boundary as frmCreateSamplePlan does, as the results
    ''' forms list it.
    ''' </summary>
    Friend Shared Function MakeGridPlan(customerGuid As String, farmGuid As String, fieldGuid As String) As SamplePlan
        DrawBoundary(customerGuid, farmGuid, fieldGuid)
        ' The local boundary check runs between saving the boundary and building the grid, in that
        ' order, as the plan form does.
        BoundaryHelper.CheckForLocalBoundary(fieldGuid)
        NewPointJob.BuildNormalGrid(50)
        Assert.True(NewPointJob.BuildXML(customerGuid, farmGuid, fieldGuid, "Normal Grid"))
        BBCoreWSHelper.GetListOfSamplePlans(fieldGuid)
        ' Single holds because each test's field is new, so the plan just made is the only one
        ' listed.
        Return CustomerData.SamplePlans.Single()
    End Function

    ''' <summary>
    ''' The field's boundary and the samples' nutrient in the data folder, where the map builders
    ''' read them, as the results forms write them.
    ''' </summary>
    Private Sub WriteBoundaryAndSamples(nutrient As String)
        ' The map builders take indexes, not GUIDs, so the GUIDs are turned into positions in the
        ' cached lists first.
        Dim customerIndex = CustomerData.GetCustomerIndexFromGuid(customerGuid)
        Dim farmIndex = CustomerData.GetFarmIndexFromGuid(customerGuid, farmGuid)
        Dim fieldIndex = CustomerData.GetFieldIndexFromGuid(fieldGuid)
        BoundaryHelper.CheckForLocalBoundary(fieldGuid)
        CustomerData.BuildXmlFileForBoundary(customerIndex, farmIndex, fieldIndex)
        ' Each call writes the sample file for one nutrient only. Callers that build several maps
        ' call this again for each nutrient.
        CustomerData.BuildXmlFileForSamples(customerIndex, farmIndex, fieldIndex, nutrient)
    End Sub

    ''' <summary>
    ''' The colour ranges of the nutrient maps, as frmMain makes them at start.
    ''' </summary>
    Private Shared Sub MakeColourRanges()
        ' The list is cleared first so repeated calls in one run do not stack duplicate ranges
        ' before the file is saved.
        ColorRanges.ColorRangeList.Clear()
        ColorRanges.BuildPRange()
        ColorRanges.BuildKRange()
        ColorRanges.BuildMgRange()
        ColorRanges.BuildpHRange()
        ColorRanges.SaveColorRanges("colors.txt")
    End Sub

    ''' <summary>
    ''' Copies a map built in the data folder into LocalStorage under a new job file name,
    ''' registers and uploads it as the results forms do; returns the name.
    ''' </summary>
    Private Function UploadMap(builtFile As String, opTypeId As Integer, opTypeName As String, layerName As String) As String
        ' A fresh job file name is made, so each uploaded map is a separate job, even when the
        ' same built file is uploaded twice.
        Dim name As String = New PWXML().CreateXMLFileNameOnly()
        Dim files As New List(Of String)
        For Each extension In {"xml", "leg", "grd", "gdv", "png"}
            ' A map is five files that share one base name. Each sibling file is copied by
            ' swapping the extension on both the source and the target paths.
            FileHelper.CopyFile(FileHelper.ReplaceFileExtention(builtFile, extension), FileHelper.ReplaceFileExtention(FileHelper.LocalStorage & name, extension))
            files.Add(FileHelper.ReplaceFileExtention(FileHelper.LocalStorage & name, extension))
        Next
        ' The job is registered with a size of 0.0 before its files are uploaded to the processed
        ' folder.
        BBCoreWSHelper.AddJobToWT3DB(customerGuid, farmGuid, fieldGuid, name, 0.0, opTypeId, opTypeName, layerName)
        WebSync.UploadListOfFiles(files.ToArray(), ServerFolder.Processed, False)
        Return name
    End Function

    <Fact>
    Public Sub DrawnBoundaryIsTheFieldsBoundaryJobAndComesBackFromTheServer()
        DrawBoundary(customerGuid, farmGuid, fieldGuid)
        BBCoreWSHelper.GetListOfJobs(fieldGuid)
        ' The drawn boundary is the field's only job. Operation type 0 is the boundary type, and
        ' its size rounds to the 4 ha worked out for the square.
        Dim boundaryJob As Job = CustomerData.Jobs.Single()
        Assert.Equal(0, boundaryJob.OperationTypeId)
        Assert.Equal(4.0, boundaryJob.JobSize, 0)
        BBCoreWSHelper.UpdateListOfFieldsFaster(customerGuid, farmGuid)
        ' Saving the boundary also sets the field's customer size to the job's size. Compare this
        ' with the inbox import below, which leaves it at 0.
        Assert.Equal(boundaryJob.JobSize, CustomerData.GetFieldFromGuid(customerGuid, farmGuid, fieldGuid).sizeCustomer, 6)

        ' Another computer, with none of the field's files: the map asks as MapHelper does.
        FileHelper.EmptyFolder(FileHelper.LocalStorage)
        ' A False result means no local boundary file was found, so it is downloaded. After that,
        ' the cached boundary holds the four drawn corners.
        If Not BoundaryHelper.CheckForLocalBoundary(fieldGuid) Then BBCoreWSHelper.DownloadBoundaryForField(fieldGuid)
        Assert.Equal(4, CustomerData.CurrentBoundary.Count)
        ' The largest latitude is that of the two northern corners.
        Assert.Equal(52.0018, CustomerData.CurrentBoundary.Max(Function(point) point.Lat), 6)
        Assert.True(File.Exists(FileHelper.LocalStorage & boundaryJob.XMLFilename))
        ' The download brings back both the job's file and its snapshot file.
        Assert.True(File.Exists(Snapshot.SnapShotFileNameFromFilename(FileHelper.LocalStorage & boundaryJob.XMLFilename)))
    End Sub

    <Fact>
    Public Sub JobFileInTheInboxBecomesAJobOfTheFieldItsHeaderNames()
        ' Named as the shape file imports name it: by name alone, with no GUIDs.
        Dim imported As New PWXML
        ' A customer and field id of -1 makes the inbox match the job to its field by the
        ' customer, farm and field names alone.
        imported.PWXMLHeader.CustomerId = "-1"
        imported.PWXMLHeader.FieldId = "-1"
        imported.PWXMLHeader.CustomerName = CustomerData.GetCustomerNameFromGuid(customerGuid)
        imported.PWXMLHeader.FarmName = "Top Farm"
        imported.PWXMLHeader.FieldName = "North Field"
        imported.PWXMLHeader.OptypeId = 0
        imported.PWXMLHeader.OpTypeName = "Boundary"
        imported.PWXMLHeader.OperatorName = "From Shape File"
        imported.PWXMLHeader.EndOfJob = imported.ConvertDateToISODateandTime(New Date(2024, 3, 5, 10, 0, 0))
        imported.PWXMLHeader.JobSizeHa = 3.2
        Dim importedFile = FileHelper.TempFolder & imported.CreateXMLFileNameOnly()
        imported.WriteXMLDataToDisk(importedFile, "converter program", True, "WT3")
        ' The second file changes only the field name, to one that does not exist. It cannot be
        ' matched and stays in the inbox.
        imported.PWXMLHeader.FieldName = "No Such Field"
        ' A new file name is made for the second file; the count of two added files below depends
        ' on the names being different.
        Dim unknownFile = FileHelper.TempFolder & imported.CreateXMLFileNameOnly()
        imported.WriteXMLDataToDisk(unknownFile, "converter program", True, "WT3")

        ' The count is taken first because the shared inbox may already hold other files. Only the
        ' change is checked.
        Dim waiting = BBCoreWSHelper.GetNumFilesInInbox()
        BBCoreWSHelper.UploadFileToInbox(importedFile, Path.GetFileName(importedFile))
        BBCoreWSHelper.UploadFileToInbox(unknownFile, Path.GetFileName(unknownFile))
        Assert.Equal(waiting + 2, BBCoreWSHelper.GetNumFilesInInbox())

        ' As the multi-field import does, which sets the field sizes itself.
        Assert.Equal(1, BBCoreWSHelper.ProcessInbox(False))
        Assert.Equal(waiting + 1, BBCoreWSHelper.GetNumFilesInInbox())
        ' The window covers the whole day of the job's end time, so the one imported job is found.
        BBCoreWSHelper.GetListOfJobsAfterDate(fieldGuid, New Date(2024, 3, 5), New Date(2024, 3, 5, 23, 59, 59))
        Dim job As Job = CustomerData.Jobs.Single()
        Assert.Equal(Path.GetFileName(importedFile), job.XMLFilename)
        Assert.Equal("Boundary", job.OperationType)
        Assert.Equal("From Shape File", job.OperatorName)
        Assert.Equal(3.2, job.JobSize)
        Assert.Equal({New Date(2024, 3, 5)}, BBCoreWSHelper.GetListOfDatesForField(fieldGuid))
        BBCoreWSHelper.UpdateListOfFieldsFaster(customerGuid, farmGuid)
        ' On the False path, the field's customer size stays 0 even though the job is 3.2 ha.
        Assert.Equal(0.0, CustomerData.GetFieldFromGuid(customerGuid, farmGuid, fieldGuid).sizeCustomer)
        ' The imported file itself can be downloaded under the job's file name.
        Assert.True(WebSync.CheckLocalFileAndDownload(job.XMLFilename, False))
    End Sub

    <Fact>
    Public Sub ADatePickedInTheJobToolbarsListIsTheDayItShows()
        ' A job of 5 March 2025, a day that reads as another date month first.
        Dim imported As New PWXML
        imported.PWXMLHeader.CustomerName = CustomerData.GetCustomerNameFromGuid(customerGuid)
        imported.PWXMLHeader.FarmName = "Top Farm"
        imported.PWXMLHeader.FieldName = "North Field"
        imported.PWXMLHeader.EndOfJob = imported.ConvertDateToISODateandTime(New Date(2025, 3, 5, 10, 0, 0))
        Dim importedFile = FileHelper.TempFolder & imported.CreateXMLFileNameOnly()
        imported.WriteXMLDataToDisk(importedFile, "converter program", True, "WT3")
        BBCoreWSHelper.UploadFileToInbox(importedFile, Path.GetFileName(importedFile))
        ' Here the inbox is processed with True, unlike the multi-field path above.
        BBCoreWSHelper.ProcessInbox(True)
        Dim customer = CustomerData.GetCustomerFromGuid(customerGuid)
        Dim farm = CustomerData.GetFarmFromGuid(customerGuid, farmGuid)
        ' The field is put in the store as the selected field, since the date list is filled for
        ' the selected field.
        CustomerStore.SetState(New CustomerAction(CustomerActionType.UPDATE_SELECTED_FIELD, New CustomerPayload(customer, farm, CustomerData.GetFieldFromGuid(customerGuid, farmGuid, fieldGuid))))

        ' As selecting the field fills the list, then the user picks the date.
        Dim main As New frmMain
        main.UpdateDateListForField()
        Dim dates = CType(Find(Of Windows.Forms.ToolStrip)(main, "toolJob").Items("toolJobDateList"), Windows.Forms.ToolStripComboBox)
        ' The list shows day first. The assertion checks that the picked text is read back as that
        ' day, not with day and month swapped.
        dates.SelectedItem = "05-03-2025"
        ' The date the job grid lists the jobs of.
        Assert.Equal(New Date(2025, 3, 5), main.SelectedJobDate)
        ' The form is disposed, not shown or closed, as it was never displayed.
        main.Dispose()
    End Sub

    <Fact>
    Public Sub JobIsMovedToAnotherFieldThenDeletedWithItsFiles()
        DrawBoundary(customerGuid, farmGuid, fieldGuid)
        ' The second field is on the same farm, so moving the job keeps the farm's job count at 1.
        Dim otherFieldGuid = BBCoreWSHelper.AddField(farmGuid, "South Field")
        BBCoreWSHelper.GetListOfJobs(fieldGuid)
        Dim job As Job = CustomerData.Jobs.Single()

        BBCoreWSHelper.MoveListOfJobs(job.Guid, customerGuid, farmGuid, otherFieldGuid)
        ' After the move, the source field has no jobs, and the target field lists the same file.
        Assert.Equal(0, BBCoreWSHelper.GetNumJobsForThisField(fieldGuid))
        BBCoreWSHelper.GetListOfJobs(otherFieldGuid)
        Assert.Equal(job.XMLFilename, CustomerData.Jobs.Single().XMLFilename)
        Assert.Equal(1, BBCoreWSHelper.GetNumJobsForThisFarm(customerGuid, farmGuid))

        BBCoreWSHelper.DeleteJobs(New List(Of String) From {job.Guid})
        Assert.Equal(0, BBCoreWSHelper.GetNumJobsForThisCustomer(customerGuid))
        FileHelper.EmptyFolder(FileHelper.LocalStorage)
        ' With local storage emptied, the download fails, which shows the deleted job's file is
        ' gone from the server as well.
        Assert.False(WebSync.CheckLocalFileAndDownload(job.XMLFilename, False))
    End Sub

    <Fact>
    Public Sub PlanMadeFromAZoneMapIsSampledByThatZoneMap()
        DrawBoundary(customerGuid, farmGuid, fieldGuid)
        BBCoreWSHelper.GetListOfJobs(fieldGuid)
        ZoneMapHelper.CreateZoneMapFromBoundaryMap(customerGuid, farmGuid, fieldGuid, 0)
        BBCoreWSHelper.GetListOfJobs(fieldGuid)
        ' The boundary job is listed too, so the zone map is picked by its operation type, 6.
        Dim zoneMap As Job = CustomerData.Jobs.Single(Function(job) job.OperationTypeId = 6)
        Assert.True(NewPointJob.CreateSamplePlanFromZoneXML(customerGuid, farmGuid, fieldGuid, FileHelper.LocalStorage & zoneMap.XMLFilename))
        BBCoreWSHelper.GetListOfSamplePlans(fieldGuid)
        Dim plan As SamplePlan = CustomerData.SamplePlans.Single()
        Assert.NotEqual(0, plan.Type)
        ' A plan made from a zone map records that zone map's job GUID, and the results path uses
        ' it to find the map.
        Assert.Equal(zoneMap.Guid, plan.ZoneMapJobGuid)

        ' The zone path of frmEnterPKResults, on a computer without the zone map.
        BBCoreWSHelper.AddPKMgpHResult(plan.JobId, fieldGuid, "1", 30, 150, 60, 6.2F)
        BBCoreWSHelper.GetListOfPKMgpHValues(plan.JobId)
        FileHelper.EmptyFolder(FileHelper.LocalStorage)
        ' Local storage is empty, so the zone map's file name comes from the server by the plan's
        ' GUID and is then downloaded.
        Dim zoneMapFilename = BBCoreWSHelper.GetFilenameForJobByGUID(plan.ZoneMapJobGuid)
        Assert.True(WebSync.CheckLocalFileAndDownload(zoneMapFilename, False))
        MakeColourRanges()
        WriteBoundaryAndSamples("P")
        PKMapBuilder.BuildNutrientMapZone("P", zoneMapFilename)
        Dim map As New PWXML
        Assert.True(map.LoadXMLFile(FileHelper.DataFolder & "output_P.xml"))
        map.ReadContourMapJob()
        ' The zone map gives its polygon the P value of the one sample in it, 30.
        Assert.Equal(30.0, map.PWXMLContourMap.Polygons(0).Values(0))
    End Sub

    <Fact>
    Public Sub pHResultsBecomeApHMapALimeVRTAndASummaryRecord()
        MakeColourRanges()
        Dim plan = MakeGridPlan(customerGuid, farmGuid, fieldGuid)
        ' Before any results are entered, the count returned is 0. Even so, SampleResults already
        ' holds one row for each sample in the plan.
        Assert.Equal(0L, BBCoreWSHelper.GetListOfpHValues(plan.JobId))
        Assert.True(plan.NumSamples > 4)
        Assert.Equal(plan.NumSamples, CustomerData.SampleResults.Count)

        ' As frmEnterpHResults's Process: row i is sample i + 1.
        For i = 0 To plan.NumSamples - 1
            ' The values cycle from 5.5 to 6.4 in steps of 0.1. For example, i = 1 gives 5.6, and
            ' the minimum, 5.5, comes from i = 0.
            Dim pH As Single = 5.5F + 0.1F * (i Mod 10)
            BBCoreWSHelper.AddpHResult(plan.JobId, plan.FieldGuid, (i + 1).ToString(), pH)
            ' Each in-memory row is updated alongside the server, as the form's Process does.
            CustomerData.SampleResults(i).SamplePhValue = pH
        Next
        WriteBoundaryAndSamples("pH")
        pHMapBuilder.BuildpHMapGrid()
        BBCoreWSHelper.AddLimeProduct("Ground Limestone", 0.5F, 6.5F, 0, 5.0F, New List(Of LimeProductsRange))
        BBCoreWSHelper.GetListOfLimeProducts()
        ' The product name is fixed, so earlier runs may have left products of the same name on
        ' the shared server. FindLastIndex takes the last listed.
        Dim limeIndex = LimeProducts.LimeProductList.FindLastIndex(Function(product) product.Name = "Ground Limestone")
        Dim overflow As Boolean
        Dim limeFilename As String = ""
        ' overflow and limeFilename are filled by the call. The lime map's file name is only known
        ' after it returns.
        Dim limeTotal = pHMapBuilder.BuildLimeFrompHMapGrid(FileHelper.DataFolder & "boundary.xml", FileHelper.DataFolder & "output.xml", FileHelper.DataFolder, limeIndex, overflow, False, limeFilename)
        Assert.True(limeTotal > 0)
        ' Type 9 is passed for the contour map and type 7 for the lime map. These ids are what the
        ' summary and job lists report back.
        Dim pHMap = UploadMap(FileHelper.DataFolder & "output.xml", 9, "Contour", "pH")
        Dim limeMap = UploadMap(FileHelper.DataFolder & limeFilename, 7, "VRT-Lime", "Lime-yr1")
        BBCoreWSHelper.AddPHSummaryRecord(plan.JobId, pHMap, limeMap, CustomerData.CalcAreaOfCurrentBoundary(), plan.JobDate, "Ground Limestone", 6.5,
                                          CustomerData.CalcMinpHSampleValue(), CustomerData.CalcMaxpHSampleValue(), CustomerData.CalcAveragepHSampleValue(), limeTotal, "", 0)

        Assert.Equal(CLng(plan.NumSamples), BBCoreWSHelper.GetListOfpHValues(plan.JobId))
        Assert.Equal(5.6, CustomerData.SampleResults(1).SamplePhValue, 3)
        BBCoreWSHelper.GetListOfPHSummaryRecordsForField(fieldGuid)
        Dim record = ReportHistoryHelper.ReportpHList.Single()
        Assert.Equal(pHMap, BBCoreWSHelper.GetFilenameForJob(record.phJobId))
        Assert.Equal(limeMap, BBCoreWSHelper.GetFilenameForJob(record.LimeJobId))
        ' No second lime map was given to the summary record, so its job id gives an empty file
        ' name.
        Assert.Equal("", BBCoreWSHelper.GetFilenameForJob(record.LimeJobId2))
        Assert.Equal("North Field", record.FieldName)
        Assert.Equal(CDbl(limeTotal), record.TotalLime, 3)
        Assert.Equal(5.5, record.MinpH, 3)
        ' The record's sample job id leads back to the plan's job id.
        Assert.Equal(plan.JobId, BBCoreWSHelper.GetSoilSampleJobIdFromSampleJobId(record.SampleJobId))

        ' The plan and the maps have been used for sampling; the boundary can still go.
        BBCoreWSHelper.GetListOfJobs(fieldGuid)
        ' The four jobs are the boundary, the plan, the pH map and the lime map.
        Assert.Equal(4, CustomerData.Jobs.Count)
        ' Only the boundary job, type 0, can still be deleted. The plan and both maps are tied to
        ' the sampling.
        Assert.Equal({0}, CustomerData.Jobs.Where(Function(job) job.CanIBeDeleted).Select(Function(job) job.OperationTypeId))
        ' The pH reports read the same record.
        Dim mapReport = pHReportingWS.GetFarmpHMapReportRecordsByFieldGUIDs(New List(Of String) From {fieldGuid}).Single()
        ' The map report returns the same file names, and the second lime map is empty.
        Assert.Equal({pHMap, limeMap, ""}, {mapReport.pHMapFilename, mapReport.Lime1Filename, mapReport.Lime2Filename})
        Dim farmReport = pHReportingWS.GetFarmpHReportRecordsByFieldGUIDs(New List(Of String) From {fieldGuid}).Single()
        Assert.Equal("Ground Limestone", farmReport.pH.VRTProductName)
        ' The farm report's sample pH results match the entered values, in the same order.
        Assert.Equal(CustomerData.SampleResults.Select(Function(sample) sample.SamplePhValue), farmReport.Samples.Select(Function(sample) sample.pHResult))
        ' After deletion, listing the field's records returns none.
        Assert.True(BBCoreWSHelper.DeletepHSummaryRecord(record.pkSummaryId))
        BBCoreWSHelper.GetListOfPHSummaryRecordsForField(fieldGuid)
        Assert.Empty(ReportHistoryHelper.ReportpHList)
    End Sub

    ''' <summary>
    ''' P, K, Mg and pH results entered for a grid plan, each nutrient built into its map as
    ''' frmEnterPKResults does; returns the maps by nutrient.
    ''' </summary>
    Private Function BuildNutrientMaps(plan As SamplePlan) As Dictionary(Of String, String)
        MakeColourRanges()
        For i = 0 To plan.NumSamples - 1
            ' Each nutrient rises with the sample index, so each sample has distinct values. For
            ' example, sample 2 (i = 1) gets P 11, K 100, Mg 45 and pH 6.05.
            BBCoreWSHelper.AddPKMgpHResult(plan.JobId, plan.FieldGuid, (i + 1).ToString(), 8 + 3 * i, 90 + 10 * i, 40 + 5 * i, 6.0F + 0.05F * i)
        Next
        ' The count returned equals the number of plan samples, one result each.
        Assert.Equal(CLng(plan.NumSamples), BBCoreWSHelper.GetListOfPKMgpHValues(plan.JobId))
        Dim maps As New Dictionary(Of String, String)
        For Each nutrient In {"P", "K", "Mg", "pH"}
            ' The sample file holds one nutrient, so it is rewritten before each map is built. The
            ' map is then read from output_<nutrient>.xml.
            WriteBoundaryAndSamples(nutrient)
            PKMapBuilder.BuildNutrientMapGrid(nutrient)
            maps(nutrient) = FileHelper.DataFolder & "output_" & nutrient & ".xml"
        Next
        Return maps
    End Function

    <Fact>
    Public Sub PKMgResultsBecomeTheirNutrientMaps()
        Dim plan = MakeGridPlan(customerGuid, farmGuid, fieldGuid)
        Dim maps = BuildNutrientMaps(plan)

        ' The cached results hold the entered values, so sample index 1 has K 90 + 10 = 100.
        Assert.Equal(100.0F, CustomerData.SampleResults(1).SampleKValue)
        For Each nutrient In {"P", "K", "Mg"}
            Dim map As New PWXML
            Assert.True(map.LoadXMLFile(maps(nutrient)))
            map.ReadContourMapJob()
            Assert.Equal(nutrient, map.PWXMLContourMap.ValueNames(0))
            ' Only the first PolygonCount polygons are read, and the first value of each is taken.
            Dim values = map.PWXMLContourMap.Polygons.Take(map.PWXMLContourMap.PolygonCount).Select(Function(polygon) polygon.Values(0)).ToList()
            Dim sampled = CustomerData.SampleResults.Select(Function(sample) CDbl(If(nutrient = "P", sample.SamplePValue, If(nutrient = "K", sample.SampleKValue, sample.SampleMgValue)))).ToList()
            Assert.NotEmpty(values)
            ' The map's polygon values must stay within the sampled range, allowing 0.01 for
            ' rounding.
            Assert.InRange(values.Min(), sampled.Min() - 0.01, sampled.Max())
            Assert.InRange(values.Max(), sampled.Min(), sampled.Max() + 0.01)
        Next
    End Sub

    <Fact>
    Public Sub FarmReportPdfIsBuiltFromTheFieldsReportRecords()
        Dim plan = MakeGridPlan(customerGuid, farmGuid, fieldGuid)
        Dim maps = BuildNutrientMaps(plan)
        For Each nutrient In {"P", "K", "Mg"}
            ' Each P, K and Mg map is uploaded as its own contour job, and a summary record names
            ' it. The VRT file names are left empty.
            BBCoreWSHelper.AddPKMgSummaryRecord(plan.JobId, UploadMap(maps(nutrient), 9, "Contour", nutrient), "", "", "", "", CustomerData.CalcAreaOfCurrentBoundary(), plan.JobDate, "",
                                                1, 2, 3, 0, 0, 0, 0, "", nutrient)
        Next
        BBCoreWSHelper.AddPHSummaryRecord(plan.JobId, UploadMap(maps("pH"), 9, "Contour", "pH"), "", CustomerData.CalcAreaOfCurrentBoundary(), plan.JobDate, "", 6.5,
                                          CustomerData.CalcMinpHSampleValue(), CustomerData.CalcMaxpHSampleValue(), CustomerData.CalcAveragepHSampleValue(), 0, "", 0)

        ' As FarmReportSelectFields's Next: the records, then every file they name.
        Dim records = PKReportWS.GetFarmPKReportRecordsByFieldGUIDs(New List(Of String) From {fieldGuid})
        Dim record = records.Single()
        Assert.Equal("North Field", record.FieldName)
        ' The report record carries one sample row for each plan sample, and sample index 1 has P
        ' 8 + 3 = 11.
        Assert.Equal(plan.NumSamples, record.Samples.Length)
        Assert.Equal(11.0F, record.Samples(1).PResult)
        Assert.Equal("", record.P.VRTYear1.Filename)
        FileHelper.EmptyFolder(FileHelper.LocalStorage)
        ' Local storage is emptied first, so each file the record names must be downloaded from
        ' the server.
        For Each filename In {record.FieldBoundaryFilename, record.P.Nutrient.Filename, record.K.Nutrient.Filename, record.Mg.Nutrient.Filename, record.pH.Nutrient.Filename}
            Assert.True(WebSync.CheckLocalFileAndDownload(filename, False))
        Next
        ' No lime map was recorded for pH, so its VRT file name cannot be downloaded.
        Assert.False(WebSync.CheckLocalFileAndDownload(record.pH.VRTYear1.Filename, False))

        Dim template As New FarmReportTemplate With {.FrontPageFilename = "", .BackPageFilename = "", .SectionCoverPage = True, .SectionSampleResultsTable = True,
            .SectionDetailedNutrientMaps = True, .NutrientP = True, .NutrientK = True, .NutrientMg = True, .NutrientpH = True, .DisplayPPMOnMaps = True, .Year1 = True}
        Dim reportFile = FileHelper.TempFolder & "FarmReport.pdf"
        FarmReportBuilder.Build(records, template, reportFile, CustomerData.GetCustomerFromGuid(customerGuid), CustomerData.GetFarmFromGuid(customerGuid, farmGuid))

        ' The text is extracted with the pdftotext tool, writing to standard output ("-"). Output
        ' is redirected so it can be read here.
        Dim pdfToText = Process.Start(New ProcessStartInfo("pdftotext", """" & reportFile & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim text = pdfToText.StandardOutput.ReadToEnd()
        ' The output is read before the wait, so the process is not blocked on a full output pipe.
        pdfToText.WaitForExit()
        Assert.Contains("North Field", text)
        Assert.Contains("Top Farm", text)
    End Sub

    <Fact>
    Public Sub LimeProductIsAddedEditedAndDeleted()
        Dim name = "Lime " & Guid.NewGuid().ToString("N")
        ' There are two ranges: 6.5 to 14 at rate 0, and 6.0 to 6.5 at rate 2.5.
        Dim ranges As New List(Of LimeProductsRange) From {New LimeProductsRange(6.5, 14, 0, "#FFFFFF"), New LimeProductsRange(6.0, 6.5, 2.5, "#0000FF")}
        BBCoreWSHelper.AddLimeProduct(name, 0.4F, 6.5F, 1, 4.0F, ranges)
        BBCoreWSHelper.GetListOfLimeProducts()
        ' The list always starts with the "No Lime" entry, so a product's index is its position
        ' after that entry.
        Assert.Equal("No Lime", LimeProducts.LimeProductList(0).Name)
        Dim product = LimeProducts.LimeProductList.Single(Function(found) found.Name = name)
        Assert.Equal(product.Index, LimeProducts.FindIndexFromId(product.Id))
        Assert.Equal(2.5, product.RangeList(1).Rate)
        Assert.Equal("#0000FF", product.RangeList(1).Colour)
        Assert.False(product.CustomColours)

        ' The first range is removed, so the edited product keeps only the 6.0 to 6.5 range.
        ranges.RemoveAt(0)
        ' The final True becomes the product's CustomColours flag, checked after the edit.
        BBCoreWSHelper.EditLimeProduct(product.Id, name & " Fine", product.AmountPerPointOne, 6.8F, product.RangeMethod, 3.0F, ranges, True)
        BBCoreWSHelper.GetListOfLimeProducts()
        ' FindIndexFromId returns a Long, which is converted to index the list. It returns -1 once
        ' the product is gone.
        Dim edited = LimeProducts.LimeProductList(CInt(LimeProducts.FindIndexFromId(product.Id)))
        Assert.Equal(name & " Fine", edited.Name)
        Assert.Equal(6.8F, edited.TargetPh)
        Assert.Equal(6.0, edited.RangeList.Single().Lower)
        Assert.True(edited.CustomColours)

        BBCoreWSHelper.DeleteLimeProduct(product.Id)
        BBCoreWSHelper.GetListOfLimeProducts()
        Assert.Equal(-1L, LimeProducts.FindIndexFromId(product.Id))
    End Sub

    <Fact>
    Public Sub DefsFileAddsItsCustomerFarmAndFieldOnce()
        ' The unique id is built into the external ids of the customer, farm and field, so the
        ' lookups below find only this test's records.
        Dim ids = Guid.NewGuid().ToString("N")
        Dim defsFile = FileHelper.TempFolder & "import.defs"
        ' One row gives the customer, farm and field, each with its external id and name. The
        ' company name contains a comma, so it is quoted.
        File.WriteAllText(defsFile, "C" & ids & ",""Hill Farms, Ltd"",F" & ids & ",Home Farm,L" & ids & ",Long Field" & vbCrLf)
        ' As CommandLineStore.Parse keeps "/defsfile <file>".
        GetType(CommandLineStore).GetField("selectedDefsFilename", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, defsFile)

        Assert.True(WebSync.ImportDefsFile())
        ' Importing the same file twice must still succeed. The single customer and single field
        ' found below show the second run added nothing.
        Assert.True(WebSync.ImportDefsFile())
        Dim found = FieldInfoWS.GetFieldGuidsByExternalId("L" & ids)
        ' The field found by its external id belongs to the farm found by the farm's external id.
        Assert.Equal(found.data.FarmGuid, FarmInfoWS.GetFarmGuidsByExternalId("F" & ids).data.FarmGuid)
        BBCoreWSHelper.UpdateListOfCustomersFaster()
        Assert.Equal("Hill Farms, Ltd", CustomerData.Customers.Single(Function(customer) customer.ExternalGUID = "C" & ids).CompanyName)
        BBCoreWSHelper.UpdateListOfFarmsFaster(found.data.CustomerGuid)
        BBCoreWSHelper.UpdateListOfFieldsFaster(found.data.CustomerGuid, found.data.FarmGuid)
        Assert.Equal({"Long Field"}, CustomerData.GetFarmFromGuid(found.data.CustomerGuid, found.data.FarmGuid).Fields.Select(Function(field) field.Name))
    End Sub

End Class
