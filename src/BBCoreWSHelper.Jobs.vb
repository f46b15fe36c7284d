Imports System.IO
Imports BlackBoxCore.BBCoreWS

''' <summary>
''' The jobs part of the BlackBoxCore web service: a field's jobs and their files, the inbox of
''' uploaded job files, sample plans with their results and summary records, and the products and
''' crops that lime and fertiliser recommendations are made with.
''' </summary>
Partial Public Class BBCoreWSHelper

#Region "Jobs"

    ''' <summary>
    ''' Replaces CustomerData.Jobs with the field's jobs, newest first.
    ''' </summary>
    Public Shared Sub GetListOfJobs(ByVal fieldGuid As String)
        CustomerData.Jobs = ReadJobs(fieldGuid)
    End Sub

    ''' <summary>
    ''' As GetListOfJobs, keeping only the jobs that ended from fromDate to toDate (both included).
    ''' </summary>
    Public Shared Sub GetListOfJobsAfterDate(ByVal fieldGuid As String, ByVal fromDate As Date, ByVal toDate As Date)
        CustomerData.Jobs = ReadJobs(fieldGuid).FindAll(Function(job) job.EndOfJob >= fromDate And job.EndOfJob <= toDate)
    End Sub

    ''' <summary>
    ''' Each day on which one of the field's jobs ended, once, newest first.
    ''' </summary>
    Public Shared Function GetListOfDatesForField(ByVal fieldGuid As String) As List(Of DateTime)
        Return ReadJobs(fieldGuid).Select(Function(job) job.EndOfJob.Date).Distinct().ToList()
    End Function

    ''' <summary>
    ''' Replaces CustomerData.BoundaryLayers with the field's boundary jobs, newest first.
    ''' </summary>
    Public Shared Sub GetListOfBoundaryLayers(ByVal fieldGuid As String)
        CustomerData.BoundaryLayers = ReadJobs(fieldGuid).Where(Function(job) job.OperationTypeId = 0).Select(Function(job) New BoundaryLayer With {.Filename = job.XMLFilename}).ToList()
    End Sub

    Private Shared Function ReadJobs(ByVal fieldGuid As String) As List(Of Job)
        Return EndPoints.GetBlackBoxCoreService().GetListOfJobs(APIKey, UserGuidCheck().ToString(), fieldGuid).Select(Function(item) New Job With {
            .Guid = item.Guid, .XMLFilename = item.XMLFilename, .OperationTypeId = item.OperationTypeId, .OperationType = item.OperationType,
            .LayerName = item.LayerName, .OperatorName = item.OperatorName, .EndOfJob = item.EndOfJob, .JobSize = item.JobSize,
            .CanIBeDeleted = item.CanIBeDeleted}).ToList()
    End Function

    ''' <summary>
    ''' Registers a job file made here (uploaded separately by WebSync) as a job of the field.
    ''' </summary>
    Public Shared Sub AddJobToWT3DB(ByVal customerGuid As String, ByVal farmGuid As String, ByVal fieldGuid As String, ByVal filename As String,
                                    ByVal jobSize As Double, ByVal opTypeId As Integer, ByVal opTypeName As String, ByVal layerName As String)
        AddJobToWT3DBReturnJobGUID(customerGuid, farmGuid, fieldGuid, filename, jobSize, opTypeId, opTypeName, layerName)
    End Sub

    ''' <summary>
    ''' As AddJobToWT3DB; returns the new job's GUID, which the caller writes into the file's
    ''' header, or "" when the server does not know the field.
    ''' </summary>
    Public Shared Function AddJobToWT3DBReturnJobGUID(ByVal customerGuid As String, ByVal farmGuid As String, ByVal fieldGuid As String, ByVal filename As String,
                                                      ByVal jobSize As Double, ByVal opTypeId As Integer, ByVal opTypeName As String, ByVal layerName As String) As String
        Return EndPoints.GetBlackBoxCoreService().AddJobToWT3DB(APIKey, UserGuidCheck().ToString(), customerGuid, farmGuid, fieldGuid, filename, jobSize, opTypeId, opTypeName, layerName)
    End Function

    ''' <summary>
    ''' Registers a boundary drawn here; it becomes the field's boundary and its area (ha) the
    ''' field's size.
    ''' </summary>
    Public Shared Sub AddBoundaryJobToWT3DB(ByVal customerGuid As String, ByVal farmGuid As String, ByVal fieldGuid As String, ByVal filename As String, ByVal area As Double)
        AddJobToWT3DBReturnJobGUID(customerGuid, farmGuid, fieldGuid, filename, area, 0, "Boundary", "")
        ' The field's size comes from its new boundary, so the farm's field list is read back.
        UpdateListOfFieldsFaster(customerGuid, farmGuid)
    End Sub

    Public Shared Sub DeleteJobs(ByVal jobGuids As List(Of String))
        EndPoints.GetBlackBoxCoreService().DeleteJobs(APIKey, UserGuidCheck().ToString(), jobGuids.ToArray())
    End Sub

    ''' <summary>
    ''' Moves one job to another customer, farm and field.
    ''' </summary>
    Public Shared Sub MoveListOfJobs(ByVal jobGuid As String, ByVal customerGuid As String, ByVal farmGuid As String, ByVal fieldGuid As String)
        EndPoints.GetBlackBoxCoreService().MoveJob(APIKey, UserGuidCheck().ToString(), jobGuid, customerGuid, farmGuid, fieldGuid)
    End Sub

    ''' <summary>
    ''' The job's file name, or "" when there is no such job (id 0 included).
    ''' </summary>
    Public Shared Function GetFilenameForJob(ByVal jobId As Long) As String
        Return EndPoints.GetBlackBoxCoreService().GetFilenameForJob(APIKey, UserGuidCheck().ToString(), jobId)
    End Function

    Public Shared Function GetFilenameForJobByGUID(ByVal jobGuid As String) As String
        Return EndPoints.GetBlackBoxCoreService().GetFilenameForJobByGUID(APIKey, UserGuidCheck().ToString(), jobGuid)
    End Function

    ''' <summary>
    ''' Makes the field's newest boundary the local boundary (&lt;field guid&gt;.bnd in LocalStorage)
    ''' and CustomerData.CurrentBoundary. A field without a boundary leaves both as they were.
    ''' </summary>
    Public Shared Sub DownloadBoundaryForField(ByVal fieldGuid As String)
        Dim boundary As Job = ReadJobs(fieldGuid).Find(Function(job) job.OperationTypeId = 0)
        If boundary Is Nothing OrElse Not WebSync.CheckLocalFileAndDownload(boundary.XMLFilename, False) Then Exit Sub
        FileHelper.CopyFile(FileHelper.LocalStorage & boundary.XMLFilename, FileHelper.LocalStorage & fieldGuid & ".bnd")
        BoundaryHelper.CheckForLocalBoundary(fieldGuid)
    End Sub

    ''' <summary>
    ''' Sends an edited boundary, written in LocalStorage as newFilename, to replace the boundary
    ''' job's oldFilename. points are its corners as "lng,lat;lng,lat...".
    ''' </summary>
    Public Shared Sub UpdateBoundaryFile(ByVal oldFilename As String, ByVal newFilename As String, ByVal points As String)
        Dim files() As String = {FileHelper.LocalStorage & newFilename}
        WebSync.UploadListOfFiles(files, ServerFolder.Maps, False)
        WebSync.UploadListOfFiles(files, ServerFolder.Processed, False)
        EndPoints.GetBlackBoxCoreService().UpdateBoundaryFile(APIKey, UserGuidCheck().ToString(), oldFilename, newFilename, points)
    End Sub

#End Region

#Region "Inbox"

    ''' <summary>
    ''' Puts a job file made here into the server's inbox under fileName.
    ''' </summary>
    Public Shared Sub UploadFileToInbox(ByVal localFilename As String, ByVal fileName As String)
        EndPoints.GetBlackBoxCoreService().UploadFile(APIKey, UserGuidCheck().ToString(), "inbox", fileName, File.ReadAllBytes(localFilename))
    End Sub

    ''' <summary>
    ''' Turns each job file in the inbox into a job of the field its header names; files whose
    ''' field is unknown stay in the inbox. With updateFieldArea a boundary's area becomes its
    ''' field's size. Returns the number of jobs made.
    ''' </summary>
    Public Shared Function ProcessInbox(ByVal updateFieldArea As Boolean) As Integer
        Return EndPoints.GetBlackBoxCoreService().ProcessInbox(APIKey, UserGuidCheck().ToString(), updateFieldArea)
    End Function

    Public Shared Function GetNumFilesInInbox() As Long
        Return EndPoints.GetBlackBoxCoreService().GetNumFilesInInbox(APIKey, UserGuidCheck().ToString())
    End Function

#End Region

#Region "Sampling"

    ''' <summary>
    ''' Replaces CustomerData.SamplePlans with the field's sample plans.
    ''' </summary>
    Public Shared Sub GetListOfSamplePlans(ByVal fieldGuid As String)
        Dim plans As New List(Of SamplePlan)
        For Each item As SamplePlanDTO In EndPoints.GetBlackBoxCoreService().GetListOfSamplePlans(APIKey, UserGuidCheck().ToString(), fieldGuid)
            plans.Add(New SamplePlan With {.JobId = item.JobId, .JobDate = item.JobDate, .FieldGuid = item.FieldGuid, .Type = item.Type,
                                          .ZoneMapJobGuid = item.ZoneMapJobGuid, .NumSamples = item.NumSamples, .PlanIndex = plans.Count})
        Next
        CustomerData.SamplePlans = plans
    End Sub

    ''' <summary>
    ''' Fills CustomerData.SampleResults with every sample of the plan and returns how many have a
    ''' pH stored (0 when the plan's results have not been entered).
    ''' </summary>
    Public Shared Function GetListOfpHValues(ByVal sampleJobId As Long) As Long
        Return ReadSampleResults(sampleJobId).Where(Function(result) result.HaspH).Count()
    End Function

    ''' <summary>
    ''' As GetListOfpHValues, counting the samples with P, K and Mg stored.
    ''' </summary>
    Public Shared Function GetListOfPKMgpHValues(ByVal sampleJobId As Long) As Long
        Return ReadSampleResults(sampleJobId).Where(Function(result) result.HasPKMg).Count()
    End Function

    Private Shared Function ReadSampleResults(ByVal sampleJobId As Long) As List(Of SampleResultDTO)
        CustomerData.SampleResults = EndPoints.GetBlackBoxCoreService().GetListOfSampleResults(APIKey, UserGuidCheck().ToString(), sampleJobId).ToList()
        Return CustomerData.SampleResults
    End Function

    ''' <summary>
    ''' Stores the pH of one sample of the plan, replacing any stored before.
    ''' </summary>
    Public Shared Sub AddpHResult(ByVal sampleJobId As Long, ByVal fieldGuid As String, ByVal sampleRef As String, ByVal pH As Single)
        EndPoints.GetBlackBoxCoreService().AddpHResult(APIKey, UserGuidCheck().ToString(), sampleJobId, fieldGuid, sampleRef, pH)
    End Sub

    Public Shared Sub AddPKMgpHResult(ByVal sampleJobId As Long, ByVal fieldGuid As String, ByVal sampleRef As String, ByVal p As Single, ByVal k As Single, ByVal mg As Single, ByVal pH As Single)
        EndPoints.GetBlackBoxCoreService().AddPKMgpHResult(APIKey, UserGuidCheck().ToString(), sampleJobId, fieldGuid, sampleRef, p, k, mg, pH)
    End Sub

    ''' <summary>
    ''' The id of the job holding the plan's sample points, or -1 when there is none.
    ''' </summary>
    Public Shared Function GetSoilSampleJobIdFromSampleJobId(ByVal sampleJobId As Long) As Long
        Return EndPoints.GetBlackBoxCoreService().GetSoilSampleJobIdFromSampleJobId(APIKey, UserGuidCheck().ToString(), sampleJobId)
    End Function

#End Region

#Region "Summary records"

    ''' <summary>
    ''' Records a pH analysis of a sample plan: its pH map, the lime maps of years 1 and 2 with
    ''' their totals, and the pH figures.
    ''' </summary>
    Public Shared Sub AddPHSummaryRecord(ByVal sampleJobId As Long, ByVal pHFilename As String, ByVal limeFilename1 As String, ByVal fieldSize As Double, ByVal samplePlanDate As Date,
                                         ByVal limeProductName As String, ByVal targetpH As Double, ByVal minpH As Double, ByVal maxpH As Double, ByVal avpH As Double,
                                         ByVal totalLime1 As Double, ByVal limeFilename2 As String, ByVal totalLime2 As Double)
        EndPoints.GetBlackBoxCoreService().AddPHSummaryRecord(APIKey, UserGuidCheck().ToString(), sampleJobId, pHFilename, limeFilename1, fieldSize, samplePlanDate,
                                                              limeProductName, targetpH, minpH, maxpH, avpH, totalLime1, limeFilename2, totalLime2)
    End Sub

    ''' <summary>
    ''' Records one nutrient ("P", "K" or "Mg") of a sample plan: its map, the product's VRT maps of
    ''' years 1 to 4 with their totals ("" and 0 for years not built), and the nutrient figures.
    ''' </summary>
    Public Shared Sub AddPKMgSummaryRecord(ByVal sampleJobId As Long, ByVal nutrientFilename As String, ByVal vrtFilename1 As String, ByVal vrtFilename2 As String,
                                           ByVal vrtFilename3 As String, ByVal vrtFilename4 As String, ByVal fieldSize As Double, ByVal samplePlanDate As Date,
                                           ByVal productName As String, ByVal minNutrient As Double, ByVal maxNutrient As Double, ByVal avNutrient As Double,
                                           ByVal total1 As Double, ByVal total2 As Double, ByVal total3 As Double, ByVal total4 As Double,
                                           ByVal sampleFilename As String, ByVal nutrient As String)
        EndPoints.GetBlackBoxCoreService().AddPKMgSummaryRecord(APIKey, UserGuidCheck().ToString(), sampleJobId, nutrientFilename, vrtFilename1, vrtFilename2, vrtFilename3, vrtFilename4,
                                                                fieldSize, samplePlanDate, productName, minNutrient, maxNutrient, avNutrient, total1, total2, total3, total4,
                                                                sampleFilename, nutrient)
    End Sub

    ''' <summary>
    ''' Replaces ReportHistoryHelper.ReportpHList with the field's pH summary records; each
    ''' record's Index is its position in the list.
    ''' </summary>
    Public Shared Sub GetListOfPHSummaryRecordsForField(ByVal fieldGuid As String)
        ReportHistoryHelper.ReportpHList = ToReportpHHistory(EndPoints.GetBlackBoxCoreService().GetListOfPHSummaryRecordsForField(APIKey, UserGuidCheck().ToString(), fieldGuid))
    End Sub

    Public Shared Function GetListOfPHSummaryRecordsForFarm(ByVal farmGuid As String) As List(Of ReportpHHistoryRecord)
        Return ToReportpHHistory(EndPoints.GetBlackBoxCoreService().GetListOfPHSummaryRecordsForFarm(APIKey, UserGuidCheck().ToString(), farmGuid))
    End Function

    Private Shared Function ToReportpHHistory(ByVal records As PHSummaryRecordDTO()) As List(Of ReportpHHistoryRecord)
        Dim history As New List(Of ReportpHHistoryRecord)
        For Each item As PHSummaryRecordDTO In records
            history.Add(New ReportpHHistoryRecord(item.pHJobId, item.LimeJobId, item.CustomerName, item.FarmName, item.FieldName, item.FieldSize, item.SamplePlanDate,
                                                  item.LimeProductName, item.TargetpH, item.MinpH, item.MaxpH, item.AvpH, item.TotalLime, item.SampleJobId, history.Count,
                                                  item.TotalLime2, item.LimeJobId2, item.SummaryId))
        Next
        Return history
    End Function

    ''' <summary>
    ''' The P, K and Mg summary records of the farm's fields; each record's Index is its position.
    ''' </summary>
    Public Shared Function GetListOfPKMgSummaryRecordsForFarm(ByVal farmGuid As String) As List(Of ReportPKMgHistoryRecord)
        Dim history As New List(Of ReportPKMgHistoryRecord)
        For Each item As PKMgSummaryRecordDTO In EndPoints.GetBlackBoxCoreService().GetListOfPKMgSummaryRecordsForFarm(APIKey, UserGuidCheck().ToString(), farmGuid)
            history.Add(New ReportPKMgHistoryRecord With {
                .SampleJobId = item.SampleJobId, .NutrientJobId = item.NutrientJobId, .VRTJobId1 = item.VRTJobId1, .VRTJobId2 = item.VRTJobId2,
                .VRTJobId3 = item.VRTJobId3, .VRTJobId4 = item.VRTJobId4, .CustomerName = item.CustomerName, .FarmName = item.FarmName,
                .FieldName = item.FieldName, .FieldSize = item.FieldSize, .SamplePlanDate = item.SamplePlanDate, .ProductName = item.ProductName,
                .MinNutrient = item.MinNutrient, .MaxNutrient = item.MaxNutrient, .AvNutrient = item.AvNutrient, .Total1 = item.Total1,
                .Total2 = item.Total2, .Total3 = item.Total3, .Total4 = item.Total4, .Nutrient = item.Nutrient, .Index = history.Count, .IncludeInReport = True})
        Next
        Return history
    End Function

    ''' <summary>
    ''' True when the server found and deleted the record.
    ''' </summary>
    Public Shared Function DeletepHSummaryRecord(ByVal summaryId As Long) As Boolean
        Return EndPoints.GetBlackBoxCoreService().DeletepHSummaryRecord(APIKey, UserGuidCheck().ToString(), summaryId)
    End Function

#End Region

#Region "Products and crops"

    ''' <summary>
    ''' Replaces LimeProducts.LimeProductList with the account's lime products, after the no-lime
    ''' choice at index 0 (no id, no target pH).
    ''' </summary>
    Public Shared Sub GetListOfLimeProducts()
        Dim service As BBCoreWS.BlackBoxCore = EndPoints.GetBlackBoxCoreService()
        Dim products As New List(Of LimeProduct) From {New LimeProduct With {.Name = "No Lime"}}
        For Each item As LimeProductDTO In service.GetListOfLimeProducts(APIKey, UserGuidCheck().ToString())
            products.Add(New LimeProduct With {
                .Id = item.Id, .Name = item.Name, .AmountPerPointOne = item.AmountPerPointOne, .TargetPh = item.TargetPh, .RangeMethod = item.RangeMethod,
                .HighestRateBeforeSeperateMap = item.HighestRateBeforeSeperateMap, .CustomColours = item.CustomColours, .Index = products.Count,
                .RangeList = LimeProducts.RangesFromText(service.GetListOfLimeProductRange(APIKey, UserGuidCheck().ToString(), item.Id))})
        Next
        LimeProducts.LimeProductList = products
    End Sub

    Public Shared Sub AddLimeProduct(ByVal name As String, ByVal amountPerPointOne As Single, ByVal targetPh As Single, ByVal rangeMethod As Short,
                                     ByVal highestRateBeforeSeperateMap As Single, ByVal ranges As List(Of LimeProductsRange))
        EndPoints.GetBlackBoxCoreService().AddLimeProduct(APIKey, UserGuidCheck().ToString(), name, amountPerPointOne, targetPh, rangeMethod, highestRateBeforeSeperateMap, LimeProducts.RangesToText(ranges))
    End Sub

    Public Shared Sub EditLimeProduct(ByVal id As Long, ByVal name As String, ByVal amountPerPointOne As Single, ByVal targetPh As Single, ByVal rangeMethod As Short,
                                      ByVal highestRateBeforeSeperateMap As Single, ByVal ranges As List(Of LimeProductsRange), ByVal customColours As Boolean)
        EndPoints.GetBlackBoxCoreService().EditLimeProduct(APIKey, UserGuidCheck().ToString(), id, name, amountPerPointOne, targetPh, rangeMethod, highestRateBeforeSeperateMap, LimeProducts.RangesToText(ranges), customColours)
    End Sub

    Public Shared Sub DeleteLimeProduct(ByVal id As Long)
        EndPoints.GetBlackBoxCoreService().DeleteLimeProduct(APIKey, UserGuidCheck().ToString(), id)
    End Sub

    Public Shared Sub GetListOfFertProducts()
        FertProducts.FertProductList = EndPoints.GetBlackBoxCoreService().GetListOfFertProducts(APIKey, UserGuidCheck().ToString()).ToList()
    End Sub

    Public Shared Sub GetListOfOrganicProducts()
        OrganicProducts.OrganicProductList = EndPoints.GetBlackBoxCoreService().GetListOfOrganicProducts(APIKey, UserGuidCheck().ToString()).ToList()
    End Sub

    Public Shared Sub GetListOfCrops()
        Crops.CropList = EndPoints.GetBlackBoxCoreService().GetListOfCrops(APIKey, UserGuidCheck().ToString()).ToList()
    End Sub

#End Region

    ''' <summary>
    ''' Renames the job's layer, as the job grid shows it. True when the server has stored it.
    ''' </summary>
    Public Shared Function EditJobLayerName(ByVal jobGuid As String, ByVal layerName As String) As Boolean
        Return EndPoints.GetBlackBoxCoreService().EditJobLayerName(APIKey, UserGuidCheck().ToString(), jobGuid, layerName)
    End Function

End Class
