' Stand-in for the program's Reporting web service (WebTrack/Reporting.asmx): a farm's fields and
' the pH report records of chosen fields, from the account's stored fields. Maps and lime files
' are named only once the store keeps pH summary records; until then they are "".
Imports System.ServiceModel
Imports BlackBoxCore.ReportingWS
Imports Outcome = BlackBoxCore.RecordingWS.WebServiceHelperEnum

Namespace WebTrack

    <ServiceContract([Namespace]:="http://tempuri.org/"),
     ServiceBehavior([Namespace]:="http://tempuri.org/", InstanceContextMode:=InstanceContextMode.Single)>
    Public Class ReportingService

        Private ReadOnly store As WebTrackStore

        Public Sub New(store As WebTrackStore)
            Me.store = store
        End Sub

        <OperationContract(Action:="http://tempuri.org/GetFieldsByFarmGuid"), XmlSerializerFormat>
        Public Function GetFieldsByFarmGuid(apiKey As String, userGuid As String, farmGuid As String) As FieldListResponse
            Return store.Reply(Of FieldListResponse)(userGuid, Function(account, reply)
                                                                   If account.FindFarm(farmGuid) Is Nothing Then Return Outcome.NOT_FOUND
                                                                   reply.data = (From field In account.FieldsOfFarm(farmGuid)
                                                                                 Select New FieldDTO With {.Guid = field.Field.FieldGuid, .FieldName = field.Name}).ToArray()
                                                                   Return Outcome.SUCCESS
                                                               End Function)
        End Function

        <OperationContract(Action:="http://tempuri.org/GetFarmpHMapReportRecords"), XmlSerializerFormat>
        Public Function GetFarmpHMapReportRecords(apiKey As String, userGuid As String, fieldGuids As String()) As FarmpHMapListResponse
            Return store.Reply(Of FarmpHMapListResponse)(userGuid, Function(account, reply)
                                                                       Dim fields = FindFields(account, fieldGuids)
                                                                       If fields Is Nothing Then Return Outcome.NOT_FOUND
                                                                       reply.data = (From field In fields
                                                                                     Select New FarmpHMapReportDTO With {.FieldGuid = field.Field.FieldGuid, .FieldName = field.Name,
                                                                                         .pHMapFilename = "", .Lime1Filename = "", .Lime2Filename = ""}).ToArray()
                                                                       Return Outcome.SUCCESS
                                                                   End Function)
        End Function

        <OperationContract(Action:="http://tempuri.org/GetFarmpHDetailReportRecords"), XmlSerializerFormat>
        Public Function GetFarmpHDetailReportRecords(apiKey As String, userGuid As String, fieldGuids As String()) As FarmpHDetailListResponse
            Return store.Reply(Of FarmpHDetailListResponse)(userGuid, Function(account, reply)
                                                                          Dim fields = FindFields(account, fieldGuids)
                                                                          If fields Is Nothing Then Return Outcome.NOT_FOUND
                                                                          reply.data = (From field In fields
                                                                                        Select New FarmpHDetailReportDTO With {.FieldGuid = field.Field.FieldGuid, .FieldName = field.Name}).ToArray()
                                                                          Return Outcome.SUCCESS
                                                                      End Function)
        End Function

        ''' <summary>
        ''' Per field: its name and size, and its pH map and lime maps, every one present (the
        ''' program reads them all) with "" for a file not made yet.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/GetFarmphReportRecords"), XmlSerializerFormat>
        Public Function GetFarmphReportRecords(apiKey As String, userGuid As String, fieldGuids As String()) As FarmpHReportListResponse
            Return store.Reply(Of FarmpHReportListResponse)(userGuid, Function(account, reply)
                                                                          Dim fields = FindFields(account, fieldGuids)
                                                                          If fields Is Nothing Then Return Outcome.NOT_FOUND
                                                                          reply.data = (From field In fields
                                                                                        Select New FarmpHReportDTO With {.FieldName = field.Name, .FieldBoundaryFilename = "", .FieldSize = field.Size.SizeCustomer,
                                                                                            .pH = New FarmpHReportMapDTO With {.VRTProductName = "",
                                                                                                .Nutrient = New FarmpHReportNutrientMapDTO With {.Filename = ""},
                                                                                                .VRTYear1 = New FarmpHReportVRTMapDTO With {.Filename = ""},
                                                                                                .VRTYear2 = New FarmpHReportVRTMapDTO With {.Filename = ""}},
                                                                                            .Samples = {}}).ToArray()
                                                                          Return Outcome.SUCCESS
                                                                      End Function)
        End Function

        ''' <summary>
        ''' The account's fields with these GUIDs, in their order; Nothing when one is unknown.
        ''' </summary>
        Private Shared Function FindFields(account As AccountData, fieldGuids As String()) As List(Of FieldRecord)
            Dim fields = (From fieldGuid In If(fieldGuids, {}) Select account.FindField(fieldGuid)).ToList()
            Return If(fields.Contains(Nothing), Nothing, fields)
        End Function

    End Class

End Namespace
