' Stand-in for the program's BlackBoxCore web service (WebTrack/BlackBoxCore.asmx), its customer
' tree part: the lists of customers, farms and fields with their sync flags, adding, renaming and
' deleting them, and positions found from the references stored with the fields.
Imports System.ServiceModel
Imports BlackBoxCore.BBCoreWS
Imports Outcome = BlackBoxCore.RecordingWS.WebServiceHelperEnum

Namespace WebTrack

    Partial Public Class BlackBoxCoreService

        <OperationContract(Action:="http://tempuri.org/GetListOfCustomers"), XmlSerializerFormat>
        Public Function GetListOfCustomers(apiKey As String, userGuid As String) As CustomerDTO()
            Dim list As CustomerDTO() = {}
            store.Run(userGuid, Function(account)
                                    list = account.Customers.Select(Function(customer) New CustomerDTO With {
                                        .Guid = customer.CustomerGuid, .CompanyName = customer.CompanyName, .ExternalId = customer.ExternalId,
                                        .FarmCount = account.FarmsOfCustomer(customer.CustomerGuid).Count, .Sync = account.SyncOf(customer.CustomerGuid)}).ToArray()
                                    Return Outcome.SUCCESS
                                End Function)
            Return list
        End Function

        <OperationContract(Action:="http://tempuri.org/GetListOfFarms"), XmlSerializerFormat>
        Public Function GetListOfFarms(apiKey As String, userGuid As String, customerGuid As String) As FarmDTO()
            Dim list As FarmDTO() = {}
            store.Run(userGuid, Function(account)
                                    list = account.FarmsOfCustomer(customerGuid).Select(Function(farm) New FarmDTO With {
                                        .Guid = farm.Farm.FarmGuid, .Name = farm.Farm.FarmName,
                                        .FieldCount = account.FieldsOfFarm(farm.Farm.FarmGuid).Count, .Sync = account.SyncOf(farm.Farm.FarmGuid)}).ToArray()
                                    Return Outcome.SUCCESS
                                End Function)
            Return list
        End Function

        <OperationContract(Action:="http://tempuri.org/GetListOfFields"), XmlSerializerFormat>
        Public Function GetListOfFields(apiKey As String, userGuid As String, farmGuid As String) As FieldDTO()
            Dim list As FieldDTO() = {}
            store.Run(userGuid, Function(account)
                                    list = account.FieldsOfFarm(farmGuid).Select(Function(field) New FieldDTO With {
                                        .Guid = field.Field.FieldGuid, .Name = field.Name, .Sync = account.SyncOf(field.Field.FieldGuid),
                                        .SizeCustomer = field.Size.SizeCustomer, .SizeCropArea = field.Size.SizeCropArea, .HasJobs = account.MapJobsOfField(field.Field.FieldGuid).Count > 0}).ToArray()
                                    Return Outcome.SUCCESS
                                End Function)
            Return list
        End Function

        ''' <summary>
        ''' The new farm's GUID, or "" when the customer is unknown or the name empty. The farm is
        ''' made as the Recording service makes one, with no external id.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/AddFarm"), XmlSerializerFormat>
        Public Function AddFarm(apiKey As String, userGuid As String, customerGuid As String, farmName As String) As String
            Dim reply = New RecordingService(store).AddFarmUsingExternalId(apiKey, userGuid, customerGuid, farmName, "")
            Return If(reply.err = Outcome.SUCCESS, reply.data.FarmGuid, "")
        End Function

        <OperationContract(Action:="http://tempuri.org/AddField"), XmlSerializerFormat>
        Public Function AddField(apiKey As String, userGuid As String, farmGuid As String, fieldName As String) As String
            Dim reply = New RecordingService(store).AddFieldUsingExternalId(apiKey, userGuid, farmGuid, fieldName, "")
            Return If(reply.err = Outcome.SUCCESS, reply.data.FieldGuid, "")
        End Function

        <OperationContract(Action:="http://tempuri.org/EditCustomer"), XmlSerializerFormat>
        Public Function EditCustomer(apiKey As String, userGuid As String, customerGuid As String, companyName As String) As Boolean
            Return store.Run(userGuid, Function(account)
                                           Dim customer = account.FindCustomer(customerGuid)
                                           If customer Is Nothing Then Return Outcome.NOT_FOUND
                                           If companyName = "" Then Return Outcome.INVALID_REQUEST
                                           customer.CompanyName = companyName
                                           Return Outcome.SUCCESS
                                       End Function, saves:=True) = Outcome.SUCCESS
        End Function

        <OperationContract(Action:="http://tempuri.org/EditFarm"), XmlSerializerFormat>
        Public Function EditFarm(apiKey As String, userGuid As String, farmGuid As String, farmName As String) As Boolean
            Return store.Run(userGuid, Function(account)
                                           Dim farm = account.FindFarm(farmGuid)
                                           If farm Is Nothing Then Return Outcome.NOT_FOUND
                                           If farmName = "" Then Return Outcome.INVALID_REQUEST
                                           farm.Farm.FarmName = farmName
                                           Return Outcome.SUCCESS
                                       End Function, saves:=True) = Outcome.SUCCESS
        End Function

        <OperationContract(Action:="http://tempuri.org/EditField"), XmlSerializerFormat>
        Public Function EditField(apiKey As String, userGuid As String, fieldGuid As String, fieldName As String) As Boolean
            Return store.Run(userGuid, Function(account)
                                           Dim field = account.FindField(fieldGuid)
                                           If field Is Nothing Then Return Outcome.NOT_FOUND
                                           If fieldName = "" Then Return Outcome.INVALID_REQUEST
                                           field.Name = fieldName
                                           Return Outcome.SUCCESS
                                       End Function, saves:=True) = Outcome.SUCCESS
        End Function

        ''' <summary>
        ''' Deletes the customer with its farms and their fields.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/DeleteCustomer"), XmlSerializerFormat>
        Public Function DeleteCustomer(apiKey As String, userGuid As String, customerGuid As String) As Boolean
            Return store.Run(userGuid, Function(account)
                                           Dim customer = account.FindCustomer(customerGuid)
                                           If customer Is Nothing Then Return Outcome.NOT_FOUND
                                           account.FarmsOfCustomer(customerGuid).ForEach(AddressOf account.RemoveFarm)
                                           account.Customers.Remove(customer)
                                           account.SetSync(customerGuid, 0)
                                           Return Outcome.SUCCESS
                                       End Function, saves:=True) = Outcome.SUCCESS
        End Function

        <OperationContract(Action:="http://tempuri.org/DeleteFarm"), XmlSerializerFormat>
        Public Function DeleteFarm(apiKey As String, userGuid As String, farmGuid As String) As Boolean
            Return store.Run(userGuid, Function(account)
                                           Dim farm = account.FindFarm(farmGuid)
                                           If farm Is Nothing Then Return Outcome.NOT_FOUND
                                           account.RemoveFarm(farm)
                                           Return Outcome.SUCCESS
                                       End Function, saves:=True) = Outcome.SUCCESS
        End Function

        <OperationContract(Action:="http://tempuri.org/DeleteField"), XmlSerializerFormat>
        Public Function DeleteField(apiKey As String, userGuid As String, fieldGuid As String) As Boolean
            Return store.Run(userGuid, Function(account)
                                           Dim field = account.FindField(fieldGuid)
                                           If field Is Nothing Then Return Outcome.NOT_FOUND
                                           account.RemoveField(field)
                                           Return Outcome.SUCCESS
                                       End Function, saves:=True) = Outcome.SUCCESS
        End Function

        ''' <summary>
        ''' Sets the customer's sync flag and those of all its farms and fields.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/SyncCustomer"), XmlSerializerFormat>
        Public Function SyncCustomer(apiKey As String, userGuid As String, customerGuid As String, sync As Integer) As Boolean
            Return store.Run(userGuid, Function(account)
                                           If account.FindCustomer(customerGuid) Is Nothing Then Return Outcome.NOT_FOUND
                                           account.SetSync(customerGuid, sync)
                                           account.FarmsOfCustomer(customerGuid).ForEach(Sub(farm) account.SetFarmSync(farm, sync))
                                           Return Outcome.SUCCESS
                                       End Function, saves:=True) = Outcome.SUCCESS
        End Function

        ''' <summary>
        ''' Sets the farm's sync flag and those of its fields; the customer's stays.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/SyncFarm"), XmlSerializerFormat>
        Public Function SyncFarm(apiKey As String, userGuid As String, farmGuid As String, sync As Integer) As Boolean
            Return store.Run(userGuid, Function(account)
                                           Dim farm = account.FindFarm(farmGuid)
                                           If farm Is Nothing Then Return Outcome.NOT_FOUND
                                           account.SetFarmSync(farm, sync)
                                           Return Outcome.SUCCESS
                                       End Function, saves:=True) = Outcome.SUCCESS
        End Function

        <OperationContract(Action:="http://tempuri.org/SyncField"), XmlSerializerFormat>
        Public Function SyncField(apiKey As String, userGuid As String, fieldGuid As String, sync As Integer) As Boolean
            Return store.Run(userGuid, Function(account)
                                           If account.FindField(fieldGuid) Is Nothing Then Return Outcome.NOT_FOUND
                                           account.SetSync(fieldGuid, sync)
                                           Return Outcome.SUCCESS
                                       End Function, saves:=True) = Outcome.SUCCESS
        End Function

        <OperationContract(Action:="http://tempuri.org/ClearSync"), XmlSerializerFormat>
        Public Sub ClearSync(apiKey As String, userGuid As String)
            store.Run(userGuid, Function(account)
                                    account.Synced.Clear()
                                    Return Outcome.SUCCESS
                                End Function, saves:=True)
        End Sub

        ''' <summary>
        ''' Where the customer's fields lie, from the references stored with them.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/GetFarmLatLng"), XmlSerializerFormat>
        Public Function GetFarmLatLng(apiKey As String, userGuid As String, customerGuid As String) As LatLngDTO
            Dim position As New LatLngDTO
            store.Run(userGuid, Function(account)
                                    position = Centre(account.FieldsOfCustomer(customerGuid))
                                    Return Outcome.SUCCESS
                                End Function)
            Return position
        End Function

        ''' <summary>
        ''' Looks the text up among the names and postcodes of the customers, then of the farms
        ''' (case and spaces aside), and gives where the first match's fields lie.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/GetLatLngFromSearch"), XmlSerializerFormat>
        Public Function GetLatLngFromSearch(apiKey As String, userGuid As String, searchText As String) As LatLngDTO
            Dim position As New LatLngDTO
            Dim key As String = Compact(searchText)
            If key = "" Then Return position
            store.Run(userGuid, Function(account)
                                    Dim customer = account.Customers.FirstOrDefault(Function(found) Compact(found.CompanyName) = key OrElse Compact(found.Postcode) = key)
                                    If customer IsNot Nothing Then
                                        position = Centre(account.FieldsOfCustomer(customer.CustomerGuid))
                                        Return Outcome.SUCCESS
                                    End If
                                    Dim farm = account.Farms.FirstOrDefault(Function(found) Compact(found.Farm.FarmName) = key OrElse Compact(found.Farm.Postcode) = key)
                                    If farm IsNot Nothing Then position = Centre(account.FieldsOfFarm(farm.Farm.FarmGuid))
                                    Return Outcome.SUCCESS
                                End Function)
            Return position
        End Function

        Private Shared Function Compact(text As String) As String
            Return If(text, "").Replace(" ", "").ToUpperInvariant()
        End Function

        ''' <summary>
        ''' The mean position of the fields that have a reference; 0, 0 when none has.
        ''' </summary>
        Private Shared Function Centre(fields As IEnumerable(Of FieldRecord)) As LatLngDTO
            Dim placed = fields.Where(Function(field) field.Info IsNot Nothing AndAlso (field.Info.FieldLat <> 0 OrElse field.Info.FieldLng <> 0)).ToList()
            If placed.Count = 0 Then Return New LatLngDTO
            Return New LatLngDTO With {.Lat = placed.Average(Function(field) field.Info.FieldLat), .Lng = placed.Average(Function(field) field.Info.FieldLng)}
        End Function

    End Class

    ''' <summary>
    ''' The customer tree's part of an account's records: which customers, farms and fields are
    ''' synced, and the removal of farms and fields with what hangs on them.
    ''' </summary>
    Partial Public Class AccountData
        ''' <summary>
        ''' GUIDs of the customers, farms and fields whose sync flag is on.
        ''' </summary>
        Public Synced As New List(Of String)

        Public Function FarmsOfCustomer(customerGuid As String) As List(Of FarmRecord)
            Return Farms.Where(Function(farm) WebTrackStore.SameGuid(farm.CustomerGuid, customerGuid)).ToList()
        End Function

        Public Function FieldsOfCustomer(customerGuid As String) As List(Of FieldRecord)
            Return FarmsOfCustomer(customerGuid).SelectMany(Function(farm) FieldsOfFarm(farm.Farm.FarmGuid)).ToList()
        End Function

        Public Function SyncOf(guid As String) As Integer
            Return If(Synced.Any(Function(synced) WebTrackStore.SameGuid(synced, guid)), 1, 0)
        End Function

        ''' <summary>
        ''' Turns the flag on for any sync other than 0, else off.
        ''' </summary>
        Public Sub SetSync(guid As String, sync As Integer)
            Synced.RemoveAll(Function(synced) WebTrackStore.SameGuid(synced, guid))
            If sync <> 0 Then Synced.Add(guid)
        End Sub

        Public Sub SetFarmSync(farm As FarmRecord, sync As Integer)
            SetSync(farm.Farm.FarmGuid, sync)
            FieldsOfFarm(farm.Farm.FarmGuid).ForEach(Sub(field) SetSync(field.Field.FieldGuid, sync))
        End Sub

        Public Sub RemoveFarm(farm As FarmRecord)
            FieldsOfFarm(farm.Farm.FarmGuid).ForEach(AddressOf RemoveField)
            Farms.Remove(farm)
            SetSync(farm.Farm.FarmGuid, 0)
        End Sub

        ''' <summary>
        ''' Removes the field with its jobs, its cropping fields and their job records.
        ''' </summary>
        Public Sub RemoveField(field As FieldRecord)
            For Each cropping In CroppingFields.Where(Function(found) WebTrackStore.SameGuid(found.FieldGuid, field.Field.FieldGuid)).ToList()
                Jobs.RemoveAll(Function(job) WebTrackStore.SameGuid(job.CroppingFieldGuid, cropping.CroppingField.CroppingFieldGuid))
                CroppingFields.Remove(cropping)
            Next
            MapJobs.RemoveAll(Function(job) WebTrackStore.SameGuid(job.FieldGuid, field.Field.FieldGuid))
            Fields.Remove(field)
            SetSync(field.Field.FieldGuid, 0)
        End Sub
    End Class

End Namespace
