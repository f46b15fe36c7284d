' Stand-in for the program's Recording web service (WebTrack/Recording.asmx): customers, farms and
' fields, field info and sizes, crop seasons, crops, cropping fields, job records, products and the
' soil lists, all kept in the WebTrackStore of the account that calls.
Imports System.ServiceModel
Imports BlackBoxCore.RecordingWS
Imports Outcome = BlackBoxCore.RecordingWS.WebServiceHelperEnum

Namespace WebTrack

    <ServiceContract([Namespace]:="http://tempuri.org/"),
     ServiceBehavior([Namespace]:="http://tempuri.org/", InstanceContextMode:=InstanceContextMode.Single)>
    Public Class RecordingService

        Private ReadOnly store As WebTrackStore

        Public Sub New(store As WebTrackStore)
            Me.store = store
        End Sub

#Region "Customers, farms and fields"

        <OperationContract(Action:="http://tempuri.org/GetCustomerByGUID"), XmlSerializerFormat>
        Public Function GetCustomerByGUID(apiKey As String, userGuid As String, customerGuid As String) As CustomerResponse
            Return store.Reply(Of CustomerResponse)(userGuid, Function(account, reply)
                                                                  reply.data = account.FindCustomer(customerGuid)
                                                                  Return WebTrackStore.Found(reply.data)
                                                              End Function)
        End Function

        ''' <summary>
        ''' Updates the customer with dto.CustomerId; its GUID and external id stay.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/EditCustomer"), XmlSerializerFormat>
        Public Function EditCustomer(apiKey As String, userGuid As String, dto As EditCustomerDTO) As CustomerResponse
            Return store.Reply(Of CustomerResponse)(userGuid, Function(account, reply)
                                                                  reply.data = account.Customers.FirstOrDefault(Function(customer) customer.CustomerId = dto.CustomerId)
                                                                  If reply.data IsNot Nothing Then WebTrackStore.CopyFields(dto, reply.data)
                                                                  Return WebTrackStore.Found(reply.data)
                                                              End Function, saves:=True)
        End Function

        ''' <summary>
        ''' A customer already added under this external id is the one returned.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/AddCustomerUsingExternalId"), XmlSerializerFormat>
        Public Function AddCustomerUsingExternalId(apiKey As String, userGuid As String, customerName As String, externalId As String) As CustomerResponse
            Return store.Reply(Of CustomerResponse)(userGuid, Function(account, reply)
                                                                  If customerName = "" Then Return Outcome.INVALID_REQUEST
                                                                  reply.data = account.Customers.FirstOrDefault(Function(customer) externalId <> "" AndAlso customer.ExternalId = externalId)
                                                                  If reply.data IsNot Nothing Then Return Outcome.SUCCESS
                                                                  reply.data = New ViewCustomerDTO With {.CustomerId = store.NewId(), .CustomerGuid = Guid.NewGuid().ToString(), .CompanyName = customerName, .ExternalId = externalId}
                                                                  account.Customers.Add(reply.data)
                                                                  Return Outcome.SUCCESS
                                                              End Function, saves:=True)
        End Function

        <OperationContract(Action:="http://tempuri.org/GetFarmByGUID"), XmlSerializerFormat>
        Public Function GetFarmByGUID(apiKey As String, userGuid As String, farmGuid As String) As FarmResponse
            Return store.Reply(Of FarmResponse)(userGuid, Function(account, reply)
                                                              reply.data = account.FindFarm(farmGuid)?.Farm
                                                              Return WebTrackStore.Found(reply.data)
                                                          End Function)
        End Function

        ''' <summary>
        ''' Updates the farm with dto.FarmId. The program sends no address when the farm uses its
        ''' customer's, so the address is then cleared.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/EditFarm"), XmlSerializerFormat>
        Public Function EditFarm(apiKey As String, userGuid As String, dto As EditFarmDTO) As FarmResponse
            Return store.Reply(Of FarmResponse)(userGuid, Function(account, reply)
                                                              reply.data = account.Farms.FirstOrDefault(Function(farm) farm.Farm.FarmId = dto.FarmId)?.Farm
                                                              If reply.data IsNot Nothing Then WebTrackStore.CopyFields(dto, reply.data)
                                                              Return WebTrackStore.Found(reply.data)
                                                          End Function, saves:=True)
        End Function

        ''' <summary>
        ''' A farm already added under this external id is the one returned.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/AddFarmUsingExternalId"), XmlSerializerFormat>
        Public Function AddFarmUsingExternalId(apiKey As String, userGuid As String, customerGuid As String, farmName As String, externalId As String) As FarmResponse
            Return store.Reply(Of FarmResponse)(userGuid, Function(account, reply)
                                                              If account.FindCustomer(customerGuid) Is Nothing Then Return Outcome.NOT_FOUND
                                                              If farmName = "" Then Return Outcome.INVALID_REQUEST
                                                              reply.data = account.Farms.FirstOrDefault(Function(farm) externalId <> "" AndAlso farm.ExternalId = externalId)?.Farm
                                                              If reply.data IsNot Nothing Then Return Outcome.SUCCESS
                                                              reply.data = New ViewFarmDTO With {.FarmId = store.NewId(), .FarmGuid = Guid.NewGuid().ToString(), .FarmName = farmName, .AddressSameAsCustomer = True}
                                                              account.Farms.Add(New FarmRecord With {.CustomerGuid = customerGuid, .ExternalId = externalId, .Farm = reply.data})
                                                              Return Outcome.SUCCESS
                                                          End Function, saves:=True)
        End Function

        <OperationContract(Action:="http://tempuri.org/GetFarmGuidUsingExternalId"), XmlSerializerFormat>
        Public Function GetFarmGuidUsingExternalId(apiKey As String, userGuid As String, externalId As String) As FarmGuidResponse
            Return store.Reply(Of FarmGuidResponse)(userGuid, Function(account, reply)
                                                                  Dim farm = account.Farms.FirstOrDefault(Function(found) externalId <> "" AndAlso found.ExternalId = externalId)
                                                                  If farm Is Nothing Then Return Outcome.NOT_FOUND
                                                                  reply.data = New FarmGuidDTO With {.CustomerGuid = farm.CustomerGuid, .FarmGuid = farm.Farm.FarmGuid}
                                                                  Return Outcome.SUCCESS
                                                              End Function)
        End Function

        <OperationContract(Action:="http://tempuri.org/GetFieldByGUID"), XmlSerializerFormat>
        Public Function GetFieldByGUID(apiKey As String, userGuid As String, fieldGuid As String) As FieldResponse
            Return store.Reply(Of FieldResponse)(userGuid, Function(account, reply)
                                                               reply.data = account.FindField(fieldGuid)?.Field
                                                               Return WebTrackStore.Found(reply.data)
                                                           End Function)
        End Function

        ''' <summary>
        ''' A field already added under this external id is the one returned.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/AddFieldUsingExternalId"), XmlSerializerFormat>
        Public Function AddFieldUsingExternalId(apiKey As String, userGuid As String, farmGuid As String, fieldName As String, externalId As String) As FieldResponse
            Return store.Reply(Of FieldResponse)(userGuid, Function(account, reply)
                                                               If account.FindFarm(farmGuid) Is Nothing Then Return Outcome.NOT_FOUND
                                                               If fieldName = "" Then Return Outcome.INVALID_REQUEST
                                                               reply.data = account.Fields.FirstOrDefault(Function(field) externalId <> "" AndAlso field.Field.ExternalId = externalId)?.Field
                                                               If reply.data IsNot Nothing Then Return Outcome.SUCCESS
                                                               reply.data = New ViewFieldDTO With {.FieldGuid = Guid.NewGuid().ToString(), .ExternalId = externalId}
                                                               account.Fields.Add(New FieldRecord With {.FarmGuid = farmGuid, .Name = fieldName, .Field = reply.data})
                                                               Return Outcome.SUCCESS
                                                           End Function, saves:=True)
        End Function

        <OperationContract(Action:="http://tempuri.org/GetFieldGuidUsingExternalId"), XmlSerializerFormat>
        Public Function GetFieldGuidUsingExternalId(apiKey As String, userGuid As String, externalId As String) As FieldGuidResponse
            Return store.Reply(Of FieldGuidResponse)(userGuid, Function(account, reply)
                                                                   Dim field = account.Fields.FirstOrDefault(Function(found) externalId <> "" AndAlso found.Field.ExternalId = externalId)
                                                                   If field Is Nothing Then Return Outcome.NOT_FOUND
                                                                   reply.data = New FieldGuidDTO With {.CustomerGuid = account.FindFarm(field.FarmGuid).CustomerGuid, .FarmGuid = field.FarmGuid, .FieldGuid = field.Field.FieldGuid}
                                                                   Return Outcome.SUCCESS
                                                               End Function)
        End Function

        <OperationContract(Action:="http://tempuri.org/GetFieldSizeByGuid"), XmlSerializerFormat>
        Public Function GetFieldSizeByGuid(apiKey As String, userGuid As String, fieldGuid As String) As FieldSizeResponse
            Return store.Reply(Of FieldSizeResponse)(userGuid, Function(account, reply)
                                                                   reply.data = account.FindField(fieldGuid)?.Size
                                                                   Return WebTrackStore.Found(reply.data)
                                                               End Function)
        End Function

        <OperationContract(Action:="http://tempuri.org/EditFieldSizeByGuid"), XmlSerializerFormat>
        Public Function EditFieldSizeByGuid(apiKey As String, userGuid As String, fieldGuid As String, fieldSize As FieldSizeDTO) As FieldSizeResponse
            Return store.Reply(Of FieldSizeResponse)(userGuid, Function(account, reply)
                                                                   Dim field = account.FindField(fieldGuid)
                                                                   If field Is Nothing Then Return Outcome.NOT_FOUND
                                                                   field.Size = fieldSize
                                                                   reply.data = field.Size
                                                                   Return Outcome.SUCCESS
                                                               End Function, saves:=True)
        End Function

#End Region

#Region "Field info"

        ''' <summary>
        ''' NOT_FOUND when the field has no field info yet.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/GetFieldInfoByFieldGUID"), XmlSerializerFormat>
        Public Function GetFieldInfoByFieldGUID(apiKey As String, userGuid As String, fieldGuid As String) As FieldInfoRecordResponse
            Return store.Reply(Of FieldInfoRecordResponse)(userGuid, Function(account, reply)
                                                                         reply.data = account.FindField(fieldGuid)?.Info
                                                                         Return WebTrackStore.Found(reply.data)
                                                                     End Function)
        End Function

        <OperationContract(Action:="http://tempuri.org/AddFieldInfoForField"), XmlSerializerFormat>
        Public Function AddFieldInfoForField(apiKey As String, userGuid As String, fieldGuid As String, soilTypeGuid As String, soilTextureGuid As String, fieldRef As String, area As Double, lat As Double, lng As Double) As FieldInfoRecordResponse
            Return store.Reply(Of FieldInfoRecordResponse)(userGuid, Function(account, reply)
                                                                         Dim field = account.FindField(fieldGuid)
                                                                         If field Is Nothing Then Return Outcome.NOT_FOUND
                                                                         If field.Info IsNot Nothing Then Return Outcome.INVALID_REQUEST
                                                                         field.Info = New FieldInfo_RecordDef
                                                                         reply.data = SetFieldInfo(field, soilTypeGuid, soilTextureGuid, fieldRef, area, lat, lng)
                                                                         Return Outcome.SUCCESS
                                                                     End Function, saves:=True)
        End Function

        <OperationContract(Action:="http://tempuri.org/EditFieldInfo"), XmlSerializerFormat>
        Public Function EditFieldInfo(apiKey As String, userGuid As String, fieldGuid As String, soilTypeGuid As String, soilTextureGuid As String, fieldRef As String, area As Double, lat As Double, lng As Double) As FieldInfoRecordResponse
            Return store.Reply(Of FieldInfoRecordResponse)(userGuid, Function(account, reply)
                                                                         Dim field = account.FindField(fieldGuid)
                                                                         If field?.Info Is Nothing Then Return Outcome.NOT_FOUND
                                                                         reply.data = SetFieldInfo(field, soilTypeGuid, soilTextureGuid, fieldRef, area, lat, lng)
                                                                         Return Outcome.SUCCESS
                                                                     End Function, saves:=True)
        End Function

        ''' <summary>
        ''' Fills the field's info; the area becomes the field's customer size.
        ''' </summary>
        Private Function SetFieldInfo(field As FieldRecord, soilTypeGuid As String, soilTextureGuid As String, fieldRef As String, area As Double, lat As Double, lng As Double) As FieldInfo_RecordDef
            With field.Info
                .FieldRef = fieldRef
                .FieldLat = lat
                .FieldLng = lng
                .fkSoilTypeId = store.SoilTypeId(soilTypeGuid)
                .fkSoilTextureId = store.SoilTextureId(soilTextureGuid)
            End With
            field.Size.SizeCustomer = area
            Return field.Info
        End Function

#End Region

#Region "Crops, crop seasons and cropping fields"

        <OperationContract(Action:="http://tempuri.org/GetCroppingFieldListByUserGUID"), XmlSerializerFormat>
        Public Function GetCroppingFieldListByUserGUID(apiKey As String, userGuid As String, fieldGuid As String, cropSeasonGuid As String) As CroppingFieldListResponse
            Return store.Reply(Of CroppingFieldListResponse)(userGuid, Function(account, reply)
                                                                           reply.data = (From cropping In account.CroppingFields
                                                                                         Where WebTrackStore.SameGuid(cropping.FieldGuid, fieldGuid) AndAlso WebTrackStore.SameGuid(cropping.CropSeasonGuid, cropSeasonGuid)
                                                                                         Select WithCrop(cropping)).ToArray()
                                                                           Return Outcome.SUCCESS
                                                                       End Function)
        End Function

        ''' <summary>
        ''' Every field of the farm with the crop colours of its cropping fields in the season.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/GetCroppingFieldsForFarmMap"), XmlSerializerFormat>
        Public Function GetCroppingFieldsForFarmMap(apiKey As String, userGuid As String, farmGuid As String, cropSeasonId As Long) As FieldsForFarmMapListResponse
            Return store.Reply(Of FieldsForFarmMapListResponse)(userGuid, Function(account, reply)
                                                                              If account.FindFarm(farmGuid) Is Nothing Then Return Outcome.NOT_FOUND
                                                                              Dim seasonGuid = account.CropSeasons.FirstOrDefault(Function(season) season.pkCropSeasonId = cropSeasonId)?.CropSeasonGUID
                                                                              reply.data = (From field In account.FieldsOfFarm(farmGuid)
                                                                                            Select New FieldsForFarmMapDTO With {
                                                                                                .FieldGuid = field.Field.FieldGuid,
                                                                                                .CroppingFields = (From cropping In account.CroppingFields
                                                                                                                   Where WebTrackStore.SameGuid(cropping.FieldGuid, field.Field.FieldGuid) AndAlso WebTrackStore.SameGuid(cropping.CropSeasonGuid, seasonGuid)
                                                                                                                   Select New CroppingFieldForFarmMapDTO With {.CropColour = store.FindCrop(cropping.CropGuid).Colour}).ToArray()}).ToArray()
                                                                              Return Outcome.SUCCESS
                                                                          End Function)
        End Function

        <OperationContract(Action:="http://tempuri.org/GetCropListByUserGUID"), XmlSerializerFormat>
        Public Function GetCropListByUserGUID(apiKey As String, userGuid As String) As CropListResponse
            Return store.Reply(Of CropListResponse)(userGuid, Function(account, reply)
                                                                  reply.data = store.Crops.ToArray()
                                                                  Return Outcome.SUCCESS
                                                              End Function)
        End Function

        <OperationContract(Action:="http://tempuri.org/AddCroppingField"), XmlSerializerFormat>
        Public Function AddCroppingField(apiKey As String, userGuid As String, fieldGuid As String, cropGuid As String, cropSize As Double, cropSeasonGuid As String, wholeField As Boolean, plannedDate As Date, actualDate As Date, suffix As String) As CroppingFieldRecordResponse
            Return store.Reply(Of CroppingFieldRecordResponse)(userGuid, Function(account, reply)
                                                                             If account.FindField(fieldGuid) Is Nothing OrElse account.FindCropSeason(cropSeasonGuid) Is Nothing OrElse store.FindCrop(cropGuid) Is Nothing Then Return Outcome.NOT_FOUND
                                                                             Dim cropping As New CroppingFieldRecord With {.FieldGuid = fieldGuid, .CropSeasonGuid = cropSeasonGuid,
                                                                                 .CroppingField = New CroppingField_RecordDef With {.pkCroppingFieldId = store.NewId(), .CroppingFieldGuid = Guid.NewGuid().ToString(), .WholeField = If(wholeField, 1S, 0S)}}
                                                                             SetCroppingField(cropping, cropGuid, cropSize, plannedDate, actualDate, suffix)
                                                                             account.CroppingFields.Add(cropping)
                                                                             reply.data = WithCrop(cropping)
                                                                             Return Outcome.SUCCESS
                                                                         End Function, saves:=True)
        End Function

        <OperationContract(Action:="http://tempuri.org/EditCroppingField"), XmlSerializerFormat>
        Public Function EditCroppingField(apiKey As String, userGuid As String, croppingFieldGuid As String, cropGuid As String, cropSize As Double, plannedDate As Date, actualDate As Date, suffix As String) As CroppingFieldRecordResponse
            Return store.Reply(Of CroppingFieldRecordResponse)(userGuid, Function(account, reply)
                                                                             Dim cropping = account.FindCroppingField(croppingFieldGuid)
                                                                             If cropping Is Nothing OrElse store.FindCrop(cropGuid) Is Nothing Then Return Outcome.NOT_FOUND
                                                                             SetCroppingField(cropping, cropGuid, cropSize, plannedDate, actualDate, suffix)
                                                                             reply.data = WithCrop(cropping)
                                                                             Return Outcome.SUCCESS
                                                                         End Function, saves:=True)
        End Function

        Private Shared Sub SetCroppingField(cropping As CroppingFieldRecord, cropGuid As String, cropSize As Double, plannedDate As Date, actualDate As Date, suffix As String)
            cropping.CropGuid = cropGuid
            With cropping.CroppingField
                .CropSize = CSng(cropSize)
                .PlannedDate = plannedDate
                .ActualDate = actualDate
                .Suffix = suffix
            End With
        End Sub

        Private Function WithCrop(cropping As CroppingFieldRecord) As CroppingFieldWithCrop
            Return New CroppingFieldWithCrop With {.crop = store.FindCrop(cropping.CropGuid), .croppingField = cropping.CroppingField}
        End Function

        <OperationContract(Action:="http://tempuri.org/GetCropSeasonByUserGUID"), XmlSerializerFormat>
        Public Function GetCropSeasonByUserGUID(apiKey As String, userGuid As String) As CropSeasonListResponse
            Return store.Reply(Of CropSeasonListResponse)(userGuid, Function(account, reply)
                                                                        reply.data = account.CropSeasons.ToArray()
                                                                        Return Outcome.SUCCESS
                                                                    End Function)
        End Function

        <OperationContract(Action:="http://tempuri.org/AddCropSeasonForCompany"), XmlSerializerFormat>
        Public Function AddCropSeasonForCompany(apiKey As String, userGuid As String, name As String, fromDate As Date, toDate As Date) As CropSeasonRecordResponse
            Return store.Reply(Of CropSeasonRecordResponse)(userGuid, Function(account, reply)
                                                                          reply.data = New CropSeason_RecordDef With {.pkCropSeasonId = store.NewId(), .CropSeasonGUID = Guid.NewGuid().ToString(), .Name = name, .FromDate = fromDate, .ToDate = toDate}
                                                                          account.CropSeasons.Add(reply.data)
                                                                          Return Outcome.SUCCESS
                                                                      End Function, saves:=True)
        End Function

        ''' <summary>
        ''' Deletes the season with its cropping fields and their jobs, and replies with the deleted
        ''' season.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/DeleteCropSeasonByCropSeasonGUID"), XmlSerializerFormat>
        Public Function DeleteCropSeasonByCropSeasonGUID(apiKey As String, userGuid As String, cropSeasonGuid As String) As CropSeasonRecordResponse
            Return store.Reply(Of CropSeasonRecordResponse)(userGuid, Function(account, reply)
                                                                          reply.data = account.FindCropSeason(cropSeasonGuid)
                                                                          If reply.data Is Nothing Then Return Outcome.NOT_FOUND
                                                                          account.CropSeasons.Remove(reply.data)
                                                                          For Each cropping In account.CroppingFields.Where(Function(found) WebTrackStore.SameGuid(found.CropSeasonGuid, cropSeasonGuid)).ToList()
                                                                              account.Jobs.RemoveAll(Function(job) WebTrackStore.SameGuid(job.CroppingFieldGuid, cropping.CroppingField.CroppingFieldGuid))
                                                                              account.CroppingFields.Remove(cropping)
                                                                          Next
                                                                          Return Outcome.SUCCESS
                                                                      End Function, saves:=True)
        End Function

#End Region

#Region "Job records"

        <OperationContract(Action:="http://tempuri.org/GetJobListByUserGUID"), XmlSerializerFormat>
        Public Function GetJobListByUserGUID(apiKey As String, userGuid As String, croppingFieldGuid As String) As JobListResponse
            Return store.Reply(Of JobListResponse)(userGuid, Function(account, reply)
                                                                 reply.data = (From job In account.Jobs
                                                                               Where WebTrackStore.SameGuid(job.CroppingFieldGuid, croppingFieldGuid)
                                                                               Select job.Job).ToArray()
                                                                 Return Outcome.SUCCESS
                                                             End Function)
        End Function

        ''' <summary>
        ''' Adds the job to the cropping field with new job-list and job-info ids.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/AddJob"), XmlSerializerFormat>
        Public Function AddJob(apiKey As String, userGuid As String, croppingFieldGuid As String, dto As NewJobInfoDTO) As JobRecordResponse
            Return store.Reply(Of JobRecordResponse)(userGuid, Function(account, reply)
                                                                   Dim cropping = account.FindCroppingField(croppingFieldGuid)
                                                                   If cropping Is Nothing Then Return Outcome.NOT_FOUND
                                                                   reply.data = New JobInfoDTO
                                                                   SetJob(account, reply.data, dto)
                                                                   reply.data.JobListId = store.NewId()
                                                                   reply.data.JobInfoId = store.NewId()
                                                                   reply.data.CroppingFieldId = cropping.CroppingField.pkCroppingFieldId
                                                                   account.Jobs.Add(New JobRecord With {.CroppingFieldGuid = croppingFieldGuid, .Job = reply.data})
                                                                   Return Outcome.SUCCESS
                                                               End Function, saves:=True)
        End Function

        ''' <summary>
        ''' Updates the job with dto's JobListId and JobInfoId; it stays on its cropping field.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/EditJob"), XmlSerializerFormat>
        Public Function EditJob(apiKey As String, userGuid As String, dto As UpdateJobInfoDTO) As JobRecordResponse
            Return store.Reply(Of JobRecordResponse)(userGuid, Function(account, reply)
                                                                   reply.data = account.FindJob(dto.JobListId)?.Job
                                                                   If reply.data Is Nothing OrElse reply.data.JobInfoId <> dto.JobInfoId Then Return Outcome.NOT_FOUND
                                                                   Dim croppingFieldId = reply.data.CroppingFieldId
                                                                   SetJob(account, reply.data, dto)
                                                                   reply.data.CroppingFieldId = croppingFieldId
                                                                   Return Outcome.SUCCESS
                                                               End Function, saves:=True)
        End Function

        ''' <summary>
        ''' Copies the sent job onto the stored one; each product takes the name of the account's
        ''' product with its id.
        ''' </summary>
        Private Shared Sub SetJob(account As AccountData, job As JobInfoDTO, sent As JobInfoDTO)
            WebTrackStore.CopyFields(sent, job)
            job.Products = If(job.Products, {})
            For Each product In job.Products
                Dim known = account.Products.FirstOrDefault(Function(found) found.ProductId = product.ProductId)
                If known IsNot Nothing Then product.Name = known.ProductName
            Next
        End Sub

        ''' <summary>
        ''' The reply's id is the deleted job-info id.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/DeleteJob"), XmlSerializerFormat>
        Public Function DeleteJob(apiKey As String, userGuid As String, jobListId As Long, jobInfoId As Long) As DeleteJobRecordResponse
            Return store.Reply(Of DeleteJobRecordResponse)(userGuid, Function(account, reply)
                                                                         Dim job = account.FindJob(jobListId)
                                                                         If job Is Nothing OrElse job.Job.JobInfoId <> jobInfoId Then Return Outcome.NOT_FOUND
                                                                         account.Jobs.Remove(job)
                                                                         reply.id = jobInfoId
                                                                         Return Outcome.SUCCESS
                                                                     End Function, saves:=True)
        End Function

        <OperationContract(Action:="http://tempuri.org/GetJobByJobListId"), XmlSerializerFormat>
        Public Function GetJobByJobListId(apiKey As String, userGuid As String, jobListId As Long) As JobRecordResponse
            Return store.Reply(Of JobRecordResponse)(userGuid, Function(account, reply)
                                                                   reply.data = account.FindJob(jobListId)?.Job
                                                                   Return WebTrackStore.Found(reply.data)
                                                               End Function)
        End Function

        ''' <summary>
        ''' Every job on the farm's fields in the season with id cropSeasonId, with its field's name,
        ''' its cropping field's suffix and its crop's name.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/GetJobByFarmListByUserGUID"), XmlSerializerFormat>
        Public Function GetJobByFarmListByUserGUID(apiKey As String, userGuid As String, farmGuid As String, cropSeasonId As Long) As JobByFarmListResponse
            Return store.Reply(Of JobByFarmListResponse)(userGuid, Function(account, reply)
                                                                       If account.FindFarm(farmGuid) Is Nothing Then Return Outcome.NOT_FOUND
                                                                       Dim seasonGuid = account.CropSeasons.FirstOrDefault(Function(season) season.pkCropSeasonId = cropSeasonId)?.CropSeasonGUID
                                                                       Dim jobs As New List(Of JobByFarmDTO)
                                                                       For Each field In account.FieldsOfFarm(farmGuid)
                                                                           For Each cropping In account.CroppingFields.Where(Function(found) WebTrackStore.SameGuid(found.FieldGuid, field.Field.FieldGuid) AndAlso WebTrackStore.SameGuid(found.CropSeasonGuid, seasonGuid))
                                                                               For Each job In account.Jobs.Where(Function(found) WebTrackStore.SameGuid(found.CroppingFieldGuid, cropping.CroppingField.CroppingFieldGuid))
                                                                                   Dim farmJob As New JobByFarmDTO With {.FieldName = field.Name, .Suffix = cropping.CroppingField.Suffix, .CropName = store.FindCrop(cropping.CropGuid).CropName}
                                                                                   WebTrackStore.CopyFields(job.Job, farmJob)
                                                                                   jobs.Add(farmJob)
                                                                               Next
                                                                           Next
                                                                       Next
                                                                       reply.data = jobs.ToArray()
                                                                       Return Outcome.SUCCESS
                                                                   End Function)
        End Function

#End Region

#Region "Products and soil lists"

        <OperationContract(Action:="http://tempuri.org/GetProductListByUserGUID"), XmlSerializerFormat>
        Public Function GetProductListByUserGUID(apiKey As String, userGuid As String) As ProductListResponse
            Return store.Reply(Of ProductListResponse)(userGuid, Function(account, reply)
                                                                     reply.data = account.Products.ToArray()
                                                                     Return Outcome.SUCCESS
                                                                 End Function)
        End Function

        <OperationContract(Action:="http://tempuri.org/GetProductListByUserGUIDAndType"), XmlSerializerFormat>
        Public Function GetProductListByUserGUIDAndType(apiKey As String, userGuid As String, productType As ProductTypes) As ProductListResponse
            Return store.Reply(Of ProductListResponse)(userGuid, Function(account, reply)
                                                                     reply.data = account.Products.Where(Function(product) product.ProductType = productType).ToArray()
                                                                     Return Outcome.SUCCESS
                                                                 End Function)
        End Function

        ''' <summary>
        ''' Adds an active product.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/AddProduct"), XmlSerializerFormat>
        Public Function AddProduct(apiKey As String, userGuid As String, dto As NewProductDTO) As ProductRecordResponse
            Return store.Reply(Of ProductRecordResponse)(userGuid, Function(account, reply)
                                                                       If dto.ProductName = "" Then Return Outcome.INVALID_REQUEST
                                                                       reply.data = New ProductDTO With {.ProductId = store.NewId(), .ProductStatus = ProductStatusTypes.ACTIVE}
                                                                       WebTrackStore.CopyFields(dto, reply.data)
                                                                       account.Products.Add(reply.data)
                                                                       Return Outcome.SUCCESS
                                                                   End Function, saves:=True)
        End Function

        <OperationContract(Action:="http://tempuri.org/GetProductByProductId"), XmlSerializerFormat>
        Public Function GetProductByProductId(apiKey As String, userGuid As String, productId As Long) As ProductRecordResponse
            Return store.Reply(Of ProductRecordResponse)(userGuid, Function(account, reply)
                                                                       reply.data = account.Products.FirstOrDefault(Function(product) product.ProductId = productId)
                                                                       Return WebTrackStore.Found(reply.data)
                                                                   End Function)
        End Function

        <OperationContract(Action:="http://tempuri.org/GetSoilTypes"), XmlSerializerFormat>
        Public Function GetSoilTypes(apiKey As String, userGuid As String) As SoilTypeListResponse
            Return store.Reply(Of SoilTypeListResponse)(userGuid, Function(account, reply)
                                                                      reply.data = store.SoilTypes.ToArray()
                                                                      Return Outcome.SUCCESS
                                                                  End Function)
        End Function

        <OperationContract(Action:="http://tempuri.org/GetSoilTextures"), XmlSerializerFormat>
        Public Function GetSoilTextures(apiKey As String, userGuid As String) As SoilTextureListResponse
            Return store.Reply(Of SoilTextureListResponse)(userGuid, Function(account, reply)
                                                                         reply.data = store.SoilTextures.ToArray()
                                                                         Return Outcome.SUCCESS
                                                                     End Function)
        End Function

#End Region

    End Class

End Namespace
