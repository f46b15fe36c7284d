' Stand-in for the program's BlackBoxCore web service (WebTrack/BlackBoxCore.asmx), its jobs part:
' job files uploaded into the account's folders, the jobs they belong to, the inbox that turns
' uploaded files into jobs, sample plans with their results and summary records, and the products
' and crops of lime and fertiliser recommendations.
Imports System.IO
Imports System.ServiceModel
Imports BlackBoxCore.BBCoreWS
Imports Patchwork.Libraries.PWXML.Win32
Imports Outcome = BlackBoxCore.RecordingWS.WebServiceHelperEnum

Namespace WebTrack

    Partial Public Class BlackBoxCoreService

#Region "Jobs"

        ''' <summary>
        ''' The field's jobs, newest first.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/GetListOfJobs"), XmlSerializerFormat>
        Public Function GetListOfJobs(apiKey As String, userGuid As String, fieldGuid As String) As JobDTO()
            Dim list As JobDTO() = {}
            store.Run(userGuid, Function(account)
                                    list = account.MapJobsOfField(fieldGuid).Select(Function(record)
                                                                                        record.Job.CanIBeDeleted = account.CanBeDeleted(record)
                                                                                        Return record.Job
                                                                                    End Function).ToArray()
                                    Return Outcome.SUCCESS
                                End Function)
            Return list
        End Function

        ''' <summary>
        ''' Registers a job file of the field, made by the user now. A boundary's size becomes its
        ''' field's size. Returns the job's GUID, or "" when the field is unknown.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/AddJobToWT3DB"), XmlSerializerFormat>
        Public Function AddJobToWT3DB(apiKey As String, userGuid As String, customerGuid As String, farmGuid As String, fieldGuid As String, filename As String,
                                      jobSize As Double, opTypeId As Integer, opTypeName As String, layerName As String) As String
            Dim jobGuid As String = ""
            store.Run(userGuid, Function(account)
                                    Dim field = account.FindField(fieldGuid)
                                    If field Is Nothing Then Return Outcome.NOT_FOUND
                                    Dim job As New JobDTO With {.Id = store.NewId(), .Guid = Guid.NewGuid().ToString(), .XMLFilename = filename, .OperationTypeId = opTypeId,
                                                                .OperationType = opTypeName, .LayerName = layerName, .OperatorName = store.UsernameOf(userGuid),
                                                                .EndOfJob = Now, .JobSize = jobSize}
                                    account.MapJobs.Add(New MapJobRecord With {.FieldGuid = field.Field.FieldGuid, .Job = job})
                                    If opTypeId = 0 Then field.SetBoundaryArea(jobSize)
                                    jobGuid = job.Guid
                                    Return Outcome.SUCCESS
                                End Function, saves:=True)
            Return jobGuid
        End Function

        ''' <summary>
        ''' Deletes the jobs with their files.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/DeleteJobs"), XmlSerializerFormat>
        Public Function DeleteJobs(apiKey As String, userGuid As String, jobGuids As String()) As Boolean
            Return store.Run(userGuid, Function(account)
                                           For Each jobGuid In If(jobGuids, {})
                                               Dim record = account.FindMapJob(jobGuid)
                                               If record Is Nothing Then Continue For
                                               account.MapJobs.Remove(record)
                                               For Each folder In {"maps", "processed"}
                                                   For Each file In Directory.GetFiles(store.FilesFolder(account, folder), Path.GetFileNameWithoutExtension(record.Job.XMLFilename) & ".*")
                                                       IO.File.Delete(file)
                                                   Next
                                               Next
                                           Next
                                           Return Outcome.SUCCESS
                                       End Function, saves:=True) = Outcome.SUCCESS
        End Function

        ''' <summary>
        ''' Makes the job one of another field; only the field's GUID counts, as it names its farm
        ''' and customer.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/MoveJob"), XmlSerializerFormat>
        Public Function MoveJob(apiKey As String, userGuid As String, jobGuid As String, customerGuid As String, farmGuid As String, fieldGuid As String) As Boolean
            Return store.Run(userGuid, Function(account)
                                           Dim record = account.FindMapJob(jobGuid)
                                           Dim field = account.FindField(fieldGuid)
                                           If record Is Nothing OrElse field Is Nothing Then Return Outcome.NOT_FOUND
                                           record.FieldGuid = field.Field.FieldGuid
                                           Return Outcome.SUCCESS
                                       End Function, saves:=True) = Outcome.SUCCESS
        End Function

        <OperationContract(Action:="http://tempuri.org/GetFilenameForJob"), XmlSerializerFormat>
        Public Function GetFilenameForJob(apiKey As String, userGuid As String, jobId As Long) As String
            Dim filename As String = ""
            store.Run(userGuid, Function(account)
                                    filename = If(account.FindMapJob(jobId)?.Job.XMLFilename, "")
                                    Return Outcome.SUCCESS
                                End Function)
            Return filename
        End Function

        <OperationContract(Action:="http://tempuri.org/GetFilenameForJobByGUID"), XmlSerializerFormat>
        Public Function GetFilenameForJobByGUID(apiKey As String, userGuid As String, jobGuid As String) As String
            Dim filename As String = ""
            store.Run(userGuid, Function(account)
                                    filename = If(account.FindMapJob(jobGuid)?.Job.XMLFilename, "")
                                    Return Outcome.SUCCESS
                                End Function)
            Return filename
        End Function

        ''' <summary>
        ''' Points the boundary job of oldFilename at its edited file; the area of the new corners
        ''' ("lng,lat;lng,lat...") becomes the job's and its field's size.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/UpdateBoundaryFile"), XmlSerializerFormat>
        Public Function UpdateBoundaryFile(apiKey As String, userGuid As String, oldFilename As String, newFilename As String, points As String) As Boolean
            Return store.Run(userGuid, Function(account)
                                           Dim record = account.FindMapJobByFilename(oldFilename)
                                           If record Is Nothing Then Return Outcome.NOT_FOUND
                                           Dim boundary As New PWXML
                                           For Each point In points.Split({";"c}, StringSplitOptions.RemoveEmptyEntries)
                                               Dim lngLat = point.Split(","c).Select(Function(value) Double.Parse(value, Globalization.CultureInfo.InvariantCulture)).ToArray()
                                               boundary.AddPointToJob(lngLat(0), lngLat(1), 0, 0, 0, 0, 0, 0, "")
                                           Next
                                           record.Job.XMLFilename = newFilename
                                           record.Job.JobSize = boundary.CalcAreaOfPolygon()
                                           account.FindField(record.FieldGuid).SetBoundaryArea(record.Job.JobSize)
                                           Return Outcome.SUCCESS
                                       End Function, saves:=True) = Outcome.SUCCESS
        End Function

        <OperationContract(Action:="http://tempuri.org/GetNumJobsForThisCustomer"), XmlSerializerFormat>
        Public Function GetNumJobsForThisCustomer(apiKey As String, userGuid As String, customerGuid As String) As Integer
            Return CountJobs(userGuid, Function(account) account.FieldsOfCustomer(customerGuid))
        End Function

        <OperationContract(Action:="http://tempuri.org/GetNumJobsForThisFarm"), XmlSerializerFormat>
        Public Function GetNumJobsForThisFarm(apiKey As String, userGuid As String, farmGuid As String) As Integer
            Return CountJobs(userGuid, Function(account) account.FieldsOfFarm(farmGuid))
        End Function

        <OperationContract(Action:="http://tempuri.org/GetNumJobsForThisField"), XmlSerializerFormat>
        Public Function GetNumJobsForThisField(apiKey As String, userGuid As String, fieldGuid As String) As Integer
            Return CountJobs(userGuid, Function(account) account.Fields.Where(Function(field) WebTrackStore.SameGuid(field.Field.FieldGuid, fieldGuid)).ToList())
        End Function

        ''' <summary>
        ''' The number of jobs of the fields.
        ''' </summary>
        Private Function CountJobs(userGuid As String, fieldsOf As Func(Of AccountData, List(Of FieldRecord))) As Integer
            Dim count As Integer = 0
            store.Run(userGuid, Function(account)
                                    count = fieldsOf(account).Sum(Function(field) account.MapJobsOfField(field.Field.FieldGuid).Count)
                                    Return Outcome.SUCCESS
                                End Function)
            Return count
        End Function

#End Region

#Region "Files and inbox"

        ''' <summary>
        ''' Keeps a file in the account's folder "inbox", "maps" or "processed", replacing one of
        ''' the same name.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/UploadFile"), XmlSerializerFormat>
        Public Function UploadFile(apiKey As String, userGuid As String, folder As String, filename As String, data As Byte()) As Boolean
            Return store.Run(userGuid, Function(account)
                                           If Not {"inbox", "maps", "processed"}.Contains(folder) Then Return Outcome.INVALID_REQUEST
                                           File.WriteAllBytes(Path.Combine(store.FilesFolder(account, folder), Path.GetFileName(filename)), data)
                                           Return Outcome.SUCCESS
                                       End Function) = Outcome.SUCCESS
        End Function

        ''' <summary>
        ''' The job file with the files kept beside it under the same name (legend, extents, grid,
        ''' snapshot ...); none when the file is not kept.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/DownloadFiles"), XmlSerializerFormat>
        Public Function DownloadFiles(apiKey As String, userGuid As String, filename As String) As FileDTO()
            Dim files As FileDTO() = {}
            store.Run(userGuid, Function(account)
                                    Dim file As String = store.FindJobFile(account, filename)
                                    If file Is Nothing Then Return Outcome.NOT_FOUND
                                    files = (From sibling In Directory.GetFiles(Path.GetDirectoryName(file), Path.GetFileNameWithoutExtension(file) & ".*")
                                             Select New FileDTO With {.Filename = Path.GetFileName(sibling), .Data = IO.File.ReadAllBytes(sibling)}).ToArray()
                                    Return Outcome.SUCCESS
                                End Function)
            Return files
        End Function

        ''' <summary>
        ''' Turns each job file in the inbox into a job of the field its header names, by GUID or
        ''' else by customer, farm and field name, and moves it to the processed folder. Files whose
        ''' field is unknown stay. With updateFieldArea a boundary's size becomes its field's size.
        ''' Returns the number of jobs made.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/ProcessInbox"), XmlSerializerFormat>
        Public Function ProcessInbox(apiKey As String, userGuid As String, updateFieldArea As Boolean) As Integer
            Dim count As Integer = 0
            store.Run(userGuid, Function(account)
                                    For Each file In Directory.GetFiles(store.FilesFolder(account, "inbox"))
                                        Dim job As New PWXML
                                        If Not job.LoadXMLFile(file) Then Continue For
                                        job.ReadXMLHeaderRecord()
                                        Dim header = job.PWXMLHeader
                                        Dim field = If(account.FindField(header.FieldId), FindFieldByNames(account, header))
                                        If field Is Nothing Then Continue For

                                        Dim filename As String = Path.GetFileName(file)
                                        Dim processed As String = Path.Combine(store.FilesFolder(account, "processed"), filename)
                                        IO.File.Copy(file, processed, True)
                                        IO.File.Delete(file)
                                        Dim endOfJob As Date = job.ConvertISODateTimeToDateTime(header.EndOfJob)
                                        account.MapJobs.Add(New MapJobRecord With {.FieldGuid = field.Field.FieldGuid, .Job = New JobDTO With {
                                            .Id = store.NewId(), .Guid = Guid.NewGuid().ToString(), .XMLFilename = filename, .OperationTypeId = header.OptypeId,
                                            .OperationType = header.OpTypeName, .LayerName = If(header.OpSubtypename, ""), .OperatorName = If(header.OperatorName, ""),
                                            .EndOfJob = If(endOfJob = Date.MinValue, Now, endOfJob), .JobSize = header.JobSizeHa}})
                                        If updateFieldArea AndAlso header.OptypeId = 0 Then field.SetBoundaryArea(header.JobSizeHa)
                                        count += 1
                                    Next
                                    Return Outcome.SUCCESS
                                End Function, saves:=True)
            Return count
        End Function

        ''' <summary>
        ''' The field named in the header under its farm and customer; Nothing when any is unknown.
        ''' </summary>
        Private Shared Function FindFieldByNames(account As AccountData, header As PWXMLHeaderType) As FieldRecord
            Return (From customer In account.Customers Where customer.CompanyName = header.CustomerName
                    From farm In account.Farms Where WebTrackStore.SameGuid(farm.CustomerGuid, customer.CustomerGuid) AndAlso farm.Farm.FarmName = header.FarmName
                    From field In account.FieldsOfFarm(farm.Farm.FarmGuid) Where field.Name = header.FieldName
                    Select field).FirstOrDefault()
        End Function

        <OperationContract(Action:="http://tempuri.org/GetNumFilesInInbox"), XmlSerializerFormat>
        Public Function GetNumFilesInInbox(apiKey As String, userGuid As String) As Integer
            Dim count As Integer = 0
            store.Run(userGuid, Function(account)
                                    count = Directory.GetFiles(store.FilesFolder(account, "inbox")).Length
                                    Return Outcome.SUCCESS
                                End Function)
            Return count
        End Function

#End Region

#Region "Sampling"

        ''' <summary>
        ''' The field's sample point jobs. A plan made from a zone map ("From Zone") is sampled by
        ''' the field's newest zone map before it; a plan whose next job is a zone map registered
        ''' without a layer name (a rotated grid's gridded zone map) by that one; any other is a
        ''' grid plan.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/GetListOfSamplePlans"), XmlSerializerFormat>
        Public Function GetListOfSamplePlans(apiKey As String, userGuid As String, fieldGuid As String) As SamplePlanDTO()
            Dim list As SamplePlanDTO() = {}
            store.Run(userGuid, Function(account)
                                    Dim jobs = account.MapJobsOfField(fieldGuid).Select(Function(record) record.Job).Reverse().ToList()
                                    list = (From i In Enumerable.Range(0, jobs.Count) Where jobs(i).OperationTypeId = 3
                                            Let zoneMap = If(jobs(i).LayerName = "From Zone",
                                                             jobs.Take(i).LastOrDefault(Function(job) job.OperationTypeId = 6),
                                                             jobs.Skip(i + 1).Take(1).FirstOrDefault(Function(job) job.OperationTypeId = 6 AndAlso job.LayerName = ""))
                                            Select New SamplePlanDTO With {.JobId = jobs(i).Id, .JobDate = jobs(i).EndOfJob, .FieldGuid = fieldGuid,
                                                .NumSamples = store.SampleResultsOf(account, jobs(i).Id).Count,
                                                .Type = If(zoneMap Is Nothing, 0, 1), .ZoneMapJobGuid = If(zoneMap?.Guid, "")}).ToArray()
                                    Return Outcome.SUCCESS
                                End Function)
            Return list
        End Function

        <OperationContract(Action:="http://tempuri.org/GetListOfSampleResults"), XmlSerializerFormat>
        Public Function GetListOfSampleResults(apiKey As String, userGuid As String, sampleJobId As Long) As SampleResultDTO()
            Dim list As SampleResultDTO() = {}
            store.Run(userGuid, Function(account)
                                    list = store.SampleResultsOf(account, sampleJobId).ToArray()
                                    Return Outcome.SUCCESS
                                End Function)
            Return list
        End Function

        <OperationContract(Action:="http://tempuri.org/AddpHResult"), XmlSerializerFormat>
        Public Function AddpHResult(apiKey As String, userGuid As String, sampleJobId As Long, fieldGuid As String, sampleRef As String, pH As Single) As Boolean
            Return StoreSampleResult(userGuid, sampleJobId, sampleRef, Sub(result)
                                                                             result.SamplePhValue = pH
                                                                             result.HaspH = True
                                                                         End Sub)
        End Function

        <OperationContract(Action:="http://tempuri.org/AddPKMgpHResult"), XmlSerializerFormat>
        Public Function AddPKMgpHResult(apiKey As String, userGuid As String, sampleJobId As Long, fieldGuid As String, sampleRef As String, p As Single, k As Single, mg As Single, pH As Single) As Boolean
            Return StoreSampleResult(userGuid, sampleJobId, sampleRef, Sub(result)
                                                                             result.SamplePValue = p
                                                                             result.SampleKValue = k
                                                                             result.SampleMgValue = mg
                                                                             result.SamplePhValue = pH
                                                                             result.HaspH = True
                                                                             result.HasPKMg = True
                                                                         End Sub)
        End Function

        ''' <summary>
        ''' Sets values of one sample of a plan of the account, keeping those set before.
        ''' </summary>
        Private Function StoreSampleResult(userGuid As String, sampleJobId As Long, sampleRef As String, setValues As Action(Of SampleResultDTO)) As Boolean
            Return store.Run(userGuid, Function(account)
                                           If account.FindMapJob(sampleJobId) Is Nothing Then Return Outcome.NOT_FOUND
                                           Dim record = account.FindSampleResult(sampleJobId, sampleRef)
                                           If record Is Nothing Then
                                               record = New SampleResultRecord With {.SampleJobId = sampleJobId, .Result = New SampleResultDTO With {.SampleRef = sampleRef}}
                                               account.SampleResults.Add(record)
                                           End If
                                           setValues(record.Result)
                                           Return Outcome.SUCCESS
                                       End Function, saves:=True) = Outcome.SUCCESS
        End Function

        ''' <summary>
        ''' The plan's own job, which holds its sample points; -1 when there is no such plan.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/GetSoilSampleJobIdFromSampleJobId"), XmlSerializerFormat>
        Public Function GetSoilSampleJobIdFromSampleJobId(apiKey As String, userGuid As String, sampleJobId As Long) As Long
            Dim jobId As Long = -1
            store.Run(userGuid, Function(account)
                                    If account.FindMapJob(sampleJobId)?.Job.OperationTypeId = 3 Then jobId = sampleJobId
                                    Return Outcome.SUCCESS
                                End Function)
            Return jobId
        End Function

#End Region

#Region "Summary records"

        ''' <summary>
        ''' Keeps a pH summary record of a plan of the account; returns its id, or 0 for an unknown
        ''' plan.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/AddPHSummaryRecord"), XmlSerializerFormat>
        Public Function AddPHSummaryRecord(apiKey As String, userGuid As String, sampleJobId As Long, pHFilename As String, limeFilename1 As String, fieldSize As Double,
                                           samplePlanDate As Date, limeProductName As String, targetpH As Double, minpH As Double, maxpH As Double, avpH As Double,
                                           totalLime1 As Double, limeFilename2 As String, totalLime2 As Double) As Long
            Dim id As Long = 0
            store.Run(userGuid, Function(account)
                                    Dim plan = account.FindMapJob(sampleJobId)
                                    If plan Is Nothing Then Return Outcome.NOT_FOUND
                                    id = store.NewId()
                                    account.PHSummaries.Add(New PHSummaryRecord With {.FieldGuid = plan.FieldGuid, .pHFilename = pHFilename, .LimeFilename1 = limeFilename1, .LimeFilename2 = limeFilename2,
                                        .Summary = New PHSummaryRecordDTO With {.SummaryId = id, .SampleJobId = sampleJobId, .FieldSize = fieldSize, .SamplePlanDate = samplePlanDate,
                                            .LimeProductName = limeProductName, .TargetpH = targetpH, .MinpH = minpH, .MaxpH = maxpH, .AvpH = avpH, .TotalLime = totalLime1, .TotalLime2 = totalLime2}})
                                    Return Outcome.SUCCESS
                                End Function, saves:=True)
            Return id
        End Function

        <OperationContract(Action:="http://tempuri.org/AddPKMgSummaryRecord"), XmlSerializerFormat>
        Public Function AddPKMgSummaryRecord(apiKey As String, userGuid As String, sampleJobId As Long, nutrientFilename As String, vrtFilename1 As String, vrtFilename2 As String,
                                             vrtFilename3 As String, vrtFilename4 As String, fieldSize As Double, samplePlanDate As Date, productName As String,
                                             minNutrient As Double, maxNutrient As Double, avNutrient As Double, total1 As Double, total2 As Double, total3 As Double, total4 As Double,
                                             sampleFilename As String, nutrient As String) As Long
            Dim id As Long = 0
            store.Run(userGuid, Function(account)
                                    Dim plan = account.FindMapJob(sampleJobId)
                                    If plan Is Nothing Then Return Outcome.NOT_FOUND
                                    id = store.NewId()
                                    account.PKMgSummaries.Add(New PKMgSummaryRecord With {.FieldGuid = plan.FieldGuid, .NutrientFilename = nutrientFilename,
                                        .VRTFilename1 = vrtFilename1, .VRTFilename2 = vrtFilename2, .VRTFilename3 = vrtFilename3, .VRTFilename4 = vrtFilename4, .SampleFilename = sampleFilename,
                                        .Summary = New PKMgSummaryRecordDTO With {.SummaryId = id, .SampleJobId = sampleJobId, .FieldSize = fieldSize, .SamplePlanDate = samplePlanDate,
                                            .ProductName = productName, .MinNutrient = minNutrient, .MaxNutrient = maxNutrient, .AvNutrient = avNutrient,
                                            .Total1 = total1, .Total2 = total2, .Total3 = total3, .Total4 = total4, .Nutrient = nutrient}})
                                    Return Outcome.SUCCESS
                                End Function, saves:=True)
            Return id
        End Function

        <OperationContract(Action:="http://tempuri.org/GetListOfPHSummaryRecordsForField"), XmlSerializerFormat>
        Public Function GetListOfPHSummaryRecordsForField(apiKey As String, userGuid As String, fieldGuid As String) As PHSummaryRecordDTO()
            Return PHSummariesWhere(userGuid, Function(account, summary) WebTrackStore.SameGuid(summary.FieldGuid, fieldGuid))
        End Function

        <OperationContract(Action:="http://tempuri.org/GetListOfPHSummaryRecordsForFarm"), XmlSerializerFormat>
        Public Function GetListOfPHSummaryRecordsForFarm(apiKey As String, userGuid As String, farmGuid As String) As PHSummaryRecordDTO()
            Return PHSummariesWhere(userGuid, Function(account, summary) WebTrackStore.SameGuid(account.FindField(summary.FieldGuid)?.FarmGuid, farmGuid))
        End Function

        ''' <summary>
        ''' The account's pH summary records that match, oldest first.
        ''' </summary>
        Private Function PHSummariesWhere(userGuid As String, matches As Func(Of AccountData, PHSummaryRecord, Boolean)) As PHSummaryRecordDTO()
            Dim list As PHSummaryRecordDTO() = {}
            store.Run(userGuid, Function(account)
                                    list = account.PHSummaries.Where(Function(summary) matches(account, summary)).Select(Function(summary) account.Reply(summary)).ToArray()
                                    Return Outcome.SUCCESS
                                End Function)
            Return list
        End Function

        <OperationContract(Action:="http://tempuri.org/GetListOfPKMgSummaryRecordsForFarm"), XmlSerializerFormat>
        Public Function GetListOfPKMgSummaryRecordsForFarm(apiKey As String, userGuid As String, farmGuid As String) As PKMgSummaryRecordDTO()
            Dim list As PKMgSummaryRecordDTO() = {}
            store.Run(userGuid, Function(account)
                                    list = account.PKMgSummaries.Where(Function(summary) WebTrackStore.SameGuid(account.FindField(summary.FieldGuid)?.FarmGuid, farmGuid)).Select(Function(summary) account.Reply(summary)).ToArray()
                                    Return Outcome.SUCCESS
                                End Function)
            Return list
        End Function

        <OperationContract(Action:="http://tempuri.org/DeletepHSummaryRecord"), XmlSerializerFormat>
        Public Function DeletepHSummaryRecord(apiKey As String, userGuid As String, summaryId As Long) As Boolean
            Return store.Run(userGuid, Function(account)
                                           Return If(account.PHSummaries.RemoveAll(Function(summary) summary.Summary.SummaryId = summaryId) > 0, Outcome.SUCCESS, Outcome.NOT_FOUND)
                                       End Function, saves:=True) = Outcome.SUCCESS
        End Function

#End Region

#Region "Products and crops"

        <OperationContract(Action:="http://tempuri.org/GetListOfLimeProducts"), XmlSerializerFormat>
        Public Function GetListOfLimeProducts(apiKey As String, userGuid As String) As LimeProductDTO()
            Dim list As LimeProductDTO() = {}
            store.Run(userGuid, Function(account)
                                    list = account.LimeProducts.Select(Function(product) New LimeProductDTO With {.Id = product.Id, .Name = product.Name,
                                        .AmountPerPointOne = product.AmountPerPointOne, .TargetPh = product.TargetPh, .RangeMethod = product.RangeMethod,
                                        .HighestRateBeforeSeperateMap = product.HighestRateBeforeSeperateMap, .CustomColours = product.CustomColours}).ToArray()
                                    Return Outcome.SUCCESS
                                End Function)
            Return list
        End Function

        ''' <summary>
        ''' Adds a lime product, its ranges kept as the text sent, without custom colours. Returns
        ''' its id.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/AddLimeProduct"), XmlSerializerFormat>
        Public Function AddLimeProduct(apiKey As String, userGuid As String, name As String, amountPerPointOne As Single, targetPh As Single, rangeMethod As Short,
                                       highestRateBeforeSeperateMap As Single, ranges As String) As Long
            Dim id As Long = 0
            store.Run(userGuid, Function(account)
                                    id = store.NewId()
                                    account.LimeProducts.Add(New LimeProductRecord With {.Id = id, .Name = name, .AmountPerPointOne = amountPerPointOne, .TargetPh = targetPh,
                                        .RangeMethod = rangeMethod, .HighestRateBeforeSeperateMap = highestRateBeforeSeperateMap, .Ranges = ranges})
                                    Return Outcome.SUCCESS
                                End Function, saves:=True)
            Return id
        End Function

        <OperationContract(Action:="http://tempuri.org/GetListOfFertProducts"), XmlSerializerFormat>
        Public Function GetListOfFertProducts(apiKey As String, userGuid As String) As FertProductDTO()
            Return ReferenceList(userGuid, store.FertProducts)
        End Function

        <OperationContract(Action:="http://tempuri.org/GetListOfOrganicProducts"), XmlSerializerFormat>
        Public Function GetListOfOrganicProducts(apiKey As String, userGuid As String) As OrganicProductDTO()
            Return ReferenceList(userGuid, store.OrganicProducts)
        End Function

        <OperationContract(Action:="http://tempuri.org/GetListOfCrops"), XmlSerializerFormat>
        Public Function GetListOfCrops(apiKey As String, userGuid As String) As CropDTO()
            Return ReferenceList(userGuid, store.RecommendationCrops)
        End Function

        ''' <summary>
        ''' A list of ReferenceData.txt, for a known user only.
        ''' </summary>
        Private Function ReferenceList(Of T)(userGuid As String, items As List(Of T)) As T()
            Dim list As T() = {}
            store.Run(userGuid, Function(account)
                                    list = items.ToArray()
                                    Return Outcome.SUCCESS
                                End Function)
            Return list
        End Function

#End Region

    End Class

End Namespace
