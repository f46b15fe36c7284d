' Stand-in for the program's Reporting web service (WebTrack/Reporting.asmx): a farm's fields and
' the report records of chosen fields, from the account's stored fields, jobs, sample results and
' their newest pH and P, K, Mg summary records; a file not made yet is "".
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
                                                                                     Let summary = NewestPHSummary(account, field)
                                                                                     Select New FarmpHMapReportDTO With {.FieldGuid = field.Field.FieldGuid, .FieldName = field.Name,
                                                                                         .pHMapFilename = If(summary?.pHFilename, ""), .Lime1Filename = If(summary?.LimeFilename1, ""), .Lime2Filename = If(summary?.LimeFilename2, ""),
                                                                                         .TotalLime1 = If(summary?.Summary.TotalLime, 0), .TotalLime2 = If(summary?.Summary.TotalLime2, 0)}).ToArray()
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
        ''' Per field: its name, size and boundary, its pH map and lime maps, every one present (the
        ''' program reads them all), and its samples with their pH.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/GetFarmphReportRecords"), XmlSerializerFormat>
        Public Function GetFarmphReportRecords(apiKey As String, userGuid As String, fieldGuids As String()) As FarmpHReportListResponse
            Return store.Reply(Of FarmpHReportListResponse)(userGuid, Function(account, reply)
                                                                          Dim fields = FindFields(account, fieldGuids)
                                                                          If fields Is Nothing Then Return Outcome.NOT_FOUND
                                                                          reply.data = (From field In fields
                                                                                        Let summary = NewestPHSummary(account, field)
                                                                                        Select New FarmpHReportDTO With {.FieldName = field.Name, .FieldBoundaryFilename = account.BoundaryFilenameOf(field.Field.FieldGuid), .FieldSize = field.Size.SizeCustomer,
                                                                                            .pH = New FarmpHReportMapDTO With {.VRTProductName = If(summary?.Summary.LimeProductName, ""),
                                                                                                .Nutrient = New FarmpHReportNutrientMapDTO With {.Filename = If(summary?.pHFilename, ""), .MinimumValue = If(summary?.Summary.MinpH, 0),
                                                                                                    .MaximumValue = If(summary?.Summary.MaxpH, 0), .AverageValue = If(summary?.Summary.AvpH, 0)},
                                                                                                .VRTYear1 = New FarmpHReportVRTMapDTO With {.Filename = If(summary?.LimeFilename1, ""), .TotalProduct = If(summary?.Summary.TotalLime, 0)},
                                                                                                .VRTYear2 = New FarmpHReportVRTMapDTO With {.Filename = If(summary?.LimeFilename2, ""), .TotalProduct = If(summary?.Summary.TotalLime2, 0)}},
                                                                                            .Samples = (From sample In SamplesOf(account, summary?.Summary.SampleJobId)
                                                                                                        Select New FarmpHReportSamplesDTO With {.Latitude = sample.Latitude, .Longitude = sample.Longitude, .pHResult = sample.SamplePhValue}).ToArray()}).ToArray()
                                                                          Return Outcome.SUCCESS
                                                                      End Function)
        End Function

        ''' <summary>
        ''' Per field: its name, size and boundary, the date of its newest sampling, its P, K and Mg
        ''' maps with the VRT maps of years 1 to 4, its pH map with the lime maps of years 1 and 2
        ''' (every map present, "" for a file not made), and the samples with their results.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/GetFarmPKReportRecords"), XmlSerializerFormat>
        Public Function GetFarmPKReportRecords(apiKey As String, userGuid As String, fieldGuids As String()) As FarmPKReportListResponse
            Return store.Reply(Of FarmPKReportListResponse)(userGuid, Function(account, reply)
                                                                          Dim fields = FindFields(account, fieldGuids)
                                                                          If fields Is Nothing Then Return Outcome.NOT_FOUND
                                                                          reply.data = fields.Select(Function(field) PKReportOf(account, field)).ToArray()
                                                                          Return Outcome.SUCCESS
                                                                      End Function)
        End Function

        Private Function PKReportOf(account As AccountData, field As FieldRecord) As FarmPKReportDTO
            Dim pH = NewestPHSummary(account, field)
            Dim nutrients = (From nutrient In {"P", "K", "Mg"}
                             Select account.PKMgSummaries.LastOrDefault(Function(summary) WebTrackStore.SameGuid(summary.FieldGuid, field.Field.FieldGuid) AndAlso summary.Summary.Nutrient = nutrient)).ToArray()
            Dim newest = nutrients.FirstOrDefault(Function(summary) summary IsNot Nothing)
            Dim sampleJobId As Long? = If(newest?.Summary.SampleJobId, pH?.Summary.SampleJobId)
            Return New FarmPKReportDTO With {.FieldName = field.Name, .FieldBoundaryFilename = account.BoundaryFilenameOf(field.Field.FieldGuid), .FieldSize = field.Size.SizeCustomer,
                .SampleDate = If(newest?.Summary.SamplePlanDate, If(pH?.Summary.SamplePlanDate, Date.MinValue)),
                .P = PKMapOf(nutrients(0), "P"), .K = PKMapOf(nutrients(1), "K"), .Mg = PKMapOf(nutrients(2), "Mg"),
                .pH = New FarmPKReportMapDTO With {.NutrientName = "pH", .VRTProductName = If(pH?.Summary.LimeProductName, ""),
                    .Nutrient = New FarmPKReportNutrientMapDTO With {.Filename = If(pH?.pHFilename, ""), .MinimumValue = If(pH?.Summary.MinpH, 0), .MaximumValue = If(pH?.Summary.MaxpH, 0), .AverageValue = If(pH?.Summary.AvpH, 0)},
                    .VRTYear1 = VRTMapOf(pH?.LimeFilename1, If(pH?.Summary.TotalLime, 0)), .VRTYear2 = VRTMapOf(pH?.LimeFilename2, If(pH?.Summary.TotalLime2, 0)),
                    .VRTYear3 = VRTMapOf("", 0), .VRTYear4 = VRTMapOf("", 0)},
                .Samples = (From sample In SamplesOf(account, sampleJobId)
                            Select New FarmPKReportSamplesDTO With {.Latitude = sample.Latitude, .Longitude = sample.Longitude, .PResult = sample.SamplePValue,
                                .KResult = sample.SampleKValue, .MgResult = sample.SampleMgValue, .pHResult = sample.SamplePhValue}).ToArray()}
        End Function

        Private Shared Function PKMapOf(summary As PKMgSummaryRecord, nutrient As String) As FarmPKReportMapDTO
            Return New FarmPKReportMapDTO With {.NutrientName = nutrient, .VRTProductName = If(summary?.Summary.ProductName, ""),
                .Nutrient = New FarmPKReportNutrientMapDTO With {.Filename = If(summary?.NutrientFilename, ""), .MinimumValue = If(summary?.Summary.MinNutrient, 0),
                    .MaximumValue = If(summary?.Summary.MaxNutrient, 0), .AverageValue = If(summary?.Summary.AvNutrient, 0)},
                .VRTYear1 = VRTMapOf(summary?.VRTFilename1, If(summary?.Summary.Total1, 0)), .VRTYear2 = VRTMapOf(summary?.VRTFilename2, If(summary?.Summary.Total2, 0)),
                .VRTYear3 = VRTMapOf(summary?.VRTFilename3, If(summary?.Summary.Total3, 0)), .VRTYear4 = VRTMapOf(summary?.VRTFilename4, If(summary?.Summary.Total4, 0))}
        End Function

        Private Shared Function VRTMapOf(filename As String, total As Double) As FarmPKReportVRTMapDTO
            Return New FarmPKReportVRTMapDTO With {.Filename = If(filename, ""), .TotalProduct = total}
        End Function

        Private Shared Function NewestPHSummary(account As AccountData, field As FieldRecord) As PHSummaryRecord
            Return account.PHSummaries.LastOrDefault(Function(summary) WebTrackStore.SameGuid(summary.FieldGuid, field.Field.FieldGuid))
        End Function

        ''' <summary>
        ''' The samples of the plan with their results; none without a plan.
        ''' </summary>
        Private Function SamplesOf(account As AccountData, sampleJobId As Long?) As List(Of BBCoreWS.SampleResultDTO)
            Return If(sampleJobId.HasValue, store.SampleResultsOf(account, sampleJobId.Value), New List(Of BBCoreWS.SampleResultDTO))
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
