' Stand-in for the program's web-service server (WebTrack): the data it keeps for jobs. Each job is
' a file kept in the account's folders under the data folder (inbox, maps, processed), read with
' the PWXML stand-in; sample results and summary records are kept against the sample plan's job.
Imports System.Globalization
Imports System.IO
Imports System.Xml.Serialization
Imports BlackBoxCore.BBCoreWS
Imports Patchwork.Libraries.PWXML.Win32

Namespace WebTrack

    Partial Public Class WebTrackStore

        <XmlIgnore> Public FertProducts As New List(Of FertProductDTO)
        <XmlIgnore> Public OrganicProducts As New List(Of OrganicProductDTO)
        <XmlIgnore> Public RecommendationCrops As New List(Of CropDTO)

        ''' <summary>
        ''' The nutrient needs of a recommendation crop, in the order of its line in
        ''' ReferenceData.txt after its id and name.
        ''' </summary>
        Private Shared ReadOnly CropValueNames As String() = ("AssumedYield OfftakeP OfftakeK PNoRate P0 P_1 P1 P_2 P2 P_3 P3 P_4 P4 P_5 P5 " &
                                                             "KNoRate K0 K_1 K1 K_2 K2 K_3 K3 K_4 K4 K_5 K5 MgNoRate Mg0 Mg_1 Mg1 Mg_2 Mg2 Mg_3 Mg3 Mg4 Mg5").Split(" "c)

        ''' <summary>
        ''' Adds one line of ReferenceData.txt: a fertiliser product, an organic manure or a crop
        ''' that recommendations are made with.
        ''' </summary>
        Public Sub AddRecommendationData(values As String())
            Dim numbers = values.Skip(3).Select(Function(value) Single.Parse(value, CultureInfo.InvariantCulture)).ToArray()
            Select Case values(0)
                Case "fertproduct"
                    FertProducts.Add(New FertProductDTO With {.Id = CLng(values(1)), .Name = values(2), .AvailPercent = numbers(0)})
                Case "organicproduct"
                    OrganicProducts.Add(New OrganicProductDTO With {.Id = CLng(values(1)), .Name = values(2), .AvailPPerT = numbers(0), .AvailKPerT = numbers(1), .AvailMgPerT = numbers(2)})
                Case "recommendationcrop"
                    Dim crop As New CropDTO With {.Id = CLng(values(1)), .Name = values(2)}
                    For i = 0 To CropValueNames.Length - 1
                        GetType(CropDTO).GetField(CropValueNames(i)).SetValue(crop, numbers(i))
                    Next
                    RecommendationCrops.Add(crop)
            End Select
        End Sub

        Public Function UsernameOf(userGuid As String) As String
            Return Accounts.First(Function(account) SameGuid(account.UserGuid, userGuid)).Username
        End Function

        ''' <summary>
        ''' The account's server folder ("inbox", "maps" or "processed"), made when missing.
        ''' </summary>
        Public Function FilesFolder(account As AccountData, folder As String) As String
            Dim path As String = IO.Path.Combine(IO.Path.GetDirectoryName(StoreFile), folder, account.UserGuid)
            Directory.CreateDirectory(path)
            Return path
        End Function

        ''' <summary>
        ''' The job file as kept in the processed folder, else in the maps folder; Nothing when
        ''' neither holds it.
        ''' </summary>
        Public Function FindJobFile(account As AccountData, filename As String) As String
            If String.IsNullOrEmpty(filename) Then Return Nothing
            For Each folder In {"processed", "maps"}
                Dim file As String = Path.Combine(FilesFolder(account, folder), Path.GetFileName(filename))
                If IO.File.Exists(file) Then Return file
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' The job file read whole; Nothing when it is not kept or is not a job file.
        ''' </summary>
        Public Function ReadJobFile(account As AccountData, filename As String) As PWXML
            Dim job As New PWXML
            Dim file As String = FindJobFile(account, filename)
            If file Is Nothing OrElse Not job.LoadXMLFile(file) Then Return Nothing
            job.ReadWholeJob()
            Return job
        End Function

        ''' <summary>
        ''' One result per sample point of the plan, in the plan's order and numbered from "1", with
        ''' the values stored for it (0 and not entered where none are).
        ''' </summary>
        Public Function SampleResultsOf(account As AccountData, sampleJobId As Long) As List(Of SampleResultDTO)
            Dim results As New List(Of SampleResultDTO)
            Dim plan As JobDTO = account.FindMapJob(sampleJobId)?.Job
            Dim points As PWXML = If(plan Is Nothing, Nothing, ReadJobFile(account, plan.XMLFilename))
            If points Is Nothing Then Return results
            For i = 0 To points.PWXMLPointCount - 1
                Dim sampleRef As String = (i + 1).ToString()
                Dim stored As SampleResultDTO = account.FindSampleResult(sampleJobId, sampleRef)?.Result
                Dim result As New SampleResultDTO With {.SampleRef = sampleRef}
                If stored IsNot Nothing Then CopyFields(stored, result)
                result.Latitude = points.PWXMLPoints(i).Latitude
                result.Longitude = points.PWXMLPoints(i).Longitude
                results.Add(result)
            Next
            Return results
        End Function

    End Class

    Partial Public Class AccountData
        Public MapJobs As New List(Of MapJobRecord)
        Public SampleResults As New List(Of SampleResultRecord)
        Public PHSummaries As New List(Of PHSummaryRecord)
        Public PKMgSummaries As New List(Of PKMgSummaryRecord)

        Public Function FindMapJob(jobGuid As String) As MapJobRecord
            Return MapJobs.FirstOrDefault(Function(record) WebTrackStore.SameGuid(record.Job.Guid, jobGuid))
        End Function

        Public Function FindMapJob(jobId As Long) As MapJobRecord
            Return MapJobs.FirstOrDefault(Function(record) record.Job.Id = jobId)
        End Function

        ''' <summary>
        ''' The job kept in this file; Nothing for "", a path or a name no job has.
        ''' </summary>
        Public Function FindMapJobByFilename(filename As String) As MapJobRecord
            Return MapJobs.FirstOrDefault(Function(record) record.Job.XMLFilename = filename)
        End Function

        ''' <summary>
        ''' The field's jobs, newest first.
        ''' </summary>
        Public Function MapJobsOfField(fieldGuid As String) As List(Of MapJobRecord)
            Return MapJobs.Where(Function(record) WebTrackStore.SameGuid(record.FieldGuid, fieldGuid)).Reverse().ToList()
        End Function

        ''' <summary>
        ''' The file of the field's newest boundary, or "".
        ''' </summary>
        Public Function BoundaryFilenameOf(fieldGuid As String) As String
            Return If(MapJobsOfField(fieldGuid).FirstOrDefault(Function(record) record.Job.OperationTypeId = 0)?.Job.XMLFilename, "")
        End Function

        Public Function FindSampleResult(sampleJobId As Long, sampleRef As String) As SampleResultRecord
            Return SampleResults.FirstOrDefault(Function(record) record.SampleJobId = sampleJobId AndAlso record.Result.SampleRef = sampleRef)
        End Function

        ''' <summary>
        ''' The job's id, or 0 when no job is kept in this file.
        ''' </summary>
        Public Function JobIdOf(filename As String) As Long
            Return If(FindMapJobByFilename(filename)?.Job.Id, 0)
        End Function

        ''' <summary>
        ''' False once the job has been used for sampling: a sample plan with results, or a file a
        ''' summary record names.
        ''' </summary>
        Public Function CanBeDeleted(record As MapJobRecord) As Boolean
            Dim name As String = record.Job.XMLFilename
            Return Not (SampleResults.Any(Function(result) result.SampleJobId = record.Job.Id) OrElse
                        PHSummaries.Any(Function(summary) {summary.pHFilename, summary.LimeFilename1, summary.LimeFilename2}.Contains(name)) OrElse
                        PKMgSummaries.Any(Function(summary) {summary.NutrientFilename, summary.VRTFilename1, summary.VRTFilename2, summary.VRTFilename3, summary.VRTFilename4}.Contains(name)))
        End Function

        ''' <summary>
        ''' The summary record as sent: with the ids of the jobs its files belong to (0 for a file
        ''' no job has) and its field's current names.
        ''' </summary>
        Public Function Reply(summary As PHSummaryRecord) As PHSummaryRecordDTO
            Dim names = NamesOf(summary.FieldGuid)
            With summary.Summary
                .pHJobId = JobIdOf(summary.pHFilename)
                .LimeJobId = JobIdOf(summary.LimeFilename1)
                .LimeJobId2 = JobIdOf(summary.LimeFilename2)
                .CustomerName = names.Customer
                .FarmName = names.Farm
                .FieldName = names.Field
            End With
            Return summary.Summary
        End Function

        Public Function Reply(summary As PKMgSummaryRecord) As PKMgSummaryRecordDTO
            Dim names = NamesOf(summary.FieldGuid)
            With summary.Summary
                .NutrientJobId = JobIdOf(summary.NutrientFilename)
                .VRTJobId1 = JobIdOf(summary.VRTFilename1)
                .VRTJobId2 = JobIdOf(summary.VRTFilename2)
                .VRTJobId3 = JobIdOf(summary.VRTFilename3)
                .VRTJobId4 = JobIdOf(summary.VRTFilename4)
                .CustomerName = names.Customer
                .FarmName = names.Farm
                .FieldName = names.Field
            End With
            Return summary.Summary
        End Function

        ''' <summary>
        ''' The customer, farm and field names of a field, for the summary records.
        ''' </summary>
        Public Function NamesOf(fieldGuid As String) As (Customer As String, Farm As String, Field As String)
            Dim field As FieldRecord = FindField(fieldGuid)
            Dim farm As FarmRecord = If(field Is Nothing, Nothing, FindFarm(field.FarmGuid))
            Return (If(farm Is Nothing, "", If(FindCustomer(farm.CustomerGuid)?.CompanyName, "")), If(farm?.Farm.FarmName, ""), If(field?.Name, ""))
        End Function
    End Class

    ''' <summary>
    ''' A job of a field. Job carries the reply's values; CanIBeDeleted is worked out per reply.
    ''' </summary>
    Public Class MapJobRecord
        Public FieldGuid As String
        Public Job As JobDTO
    End Class

    ''' <summary>
    ''' The values stored for one sample of a plan; its position comes from the plan's file.
    ''' </summary>
    Public Class SampleResultRecord
        Public SampleJobId As Long
        Public Result As SampleResultDTO
    End Class

    ''' <summary>
    ''' A pH summary record with the files it names; the job ids and names in Summary are worked
    ''' out per reply.
    ''' </summary>
    Public Class PHSummaryRecord
        Public FieldGuid As String
        Public pHFilename As String
        Public LimeFilename1 As String
        Public LimeFilename2 As String
        Public Summary As PHSummaryRecordDTO
    End Class

    Public Class PKMgSummaryRecord
        Public FieldGuid As String
        Public NutrientFilename As String
        Public VRTFilename1 As String
        Public VRTFilename2 As String
        Public VRTFilename3 As String
        Public VRTFilename4 As String
        Public SampleFilename As String
        Public Summary As PKMgSummaryRecordDTO
    End Class

End Namespace
