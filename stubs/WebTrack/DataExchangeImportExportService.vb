' Stand-in for the program's DataExchangeImportExport web service
' (WebTrack/DataExchangeImportExport.asmx): for chosen fields, the job files that the shape file
' and ISO XML exports write, found among the account's jobs and summary records.
Imports System.ServiceModel
Imports BlackBoxCore.DataExchangeImportExportWS
Imports Outcome = BlackBoxCore.RecordingWS.WebServiceHelperEnum

Namespace WebTrack

    <ServiceContract([Namespace]:="http://tempuri.org/"),
     ServiceBehavior([Namespace]:="http://tempuri.org/", InstanceContextMode:=InstanceContextMode.Single)>
    Public Class DataExchangeImportExportService

        Private ReadOnly store As WebTrackStore

        Public Sub New(store As WebTrackStore)
            Me.store = store
        End Sub

        ''' <summary>
        ''' One record per field, in the order asked; NOT_FOUND when a field is unknown.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/GetShapeExportRecords"), XmlSerializerFormat>
        Public Function GetShapeExportRecords(apiKey As String, userGuid As String, fieldGuids As String()) As ShapeExportListResponse
            Return store.Reply(Of ShapeExportListResponse)(userGuid, Function(account, reply)
                                                                         If fieldGuids.Any(Function(fieldGuid) account.FindField(fieldGuid) Is Nothing) Then Return Outcome.NOT_FOUND
                                                                         reply.data = fieldGuids.Select(Function(fieldGuid) ExportFiles(account, fieldGuid)).ToArray()
                                                                         Return Outcome.SUCCESS
                                                                     End Function)
        End Function

        <OperationContract(Action:="http://tempuri.org/GetISOXMLExportRecords"), XmlSerializerFormat>
        Public Function GetISOXMLExportRecords(apiKey As String, userGuid As String, fieldGuids As String()) As ISOXMLExportListResponse
            Return store.Reply(Of ISOXMLExportListResponse)(userGuid, Function(account, reply)
                                                                          If fieldGuids.Any(Function(fieldGuid) account.FindField(fieldGuid) Is Nothing) Then Return Outcome.NOT_FOUND
                                                                          reply.data = fieldGuids.Select(Function(fieldGuid)
                                                                                                             Dim record As New ISOXMLExportDTO
                                                                                                             WebTrackStore.CopyFields(ExportFiles(account, fieldGuid), record)
                                                                                                             Return record
                                                                                                         End Function).ToArray()
                                                                          Return Outcome.SUCCESS
                                                                      End Function)
        End Function

        ''' <summary>
        ''' The field's newest boundary, sample plan and zone map, and the rate maps of its newest
        ''' summary records: TSP, MOP and CalMag from those of P, K and Mg (years 1 to 4), Lime from
        ''' that of pH (years 1 and 2). A file there is none of is "".
        ''' </summary>
        Private Shared Function ExportFiles(account As AccountData, fieldGuid As String) As ShapeExportDTO
            Dim NewestOfType = Function(operationTypeId As Integer) If(account.MapJobsOfField(fieldGuid).FirstOrDefault(Function(record) record.Job.OperationTypeId = operationTypeId)?.Job.XMLFilename, "")
            Dim RateMaps = Function(nutrient As String)
                               Dim summary As PKMgSummaryRecord = account.PKMgSummaries.LastOrDefault(Function(found) WebTrackStore.SameGuid(found.FieldGuid, fieldGuid) AndAlso found.Summary.Nutrient = nutrient)
                               Return If(summary Is Nothing, Files("", "", "", ""), Files(summary.VRTFilename1, summary.VRTFilename2, summary.VRTFilename3, summary.VRTFilename4))
                           End Function
            Dim lime As PHSummaryRecord = account.PHSummaries.LastOrDefault(Function(found) WebTrackStore.SameGuid(found.FieldGuid, fieldGuid))
            Return New ShapeExportDTO With {
                .FieldName = account.FindField(fieldGuid).Name,
                .FieldBoundaryFilename = account.BoundaryFilenameOf(fieldGuid),
                .SampleFilename = NewestOfType(3),
                .ZoneMapFilename = NewestOfType(6),
                .TSP = RateMaps("P"), .MOP = RateMaps("K"), .CalMag = RateMaps("Mg"),
                .Lime = If(lime Is Nothing, Files("", "", "", ""), Files(lime.LimeFilename1, lime.LimeFilename2, "", ""))}
        End Function

        Private Shared Function Files(year1 As String, year2 As String, year3 As String, year4 As String) As VRTFilenamesDTO
            Return New VRTFilenamesDTO With {.Year1FileName = If(year1, ""), .Year2FileName = If(year2, ""), .Year3FileName = If(year3, ""), .Year4FileName = If(year4, "")}
        End Function

    End Class

End Namespace
