Imports BlackBoxCore.BBCoreWS

''' <summary>
''' The customer tree part of the BlackBoxCore web service: it loads customers, farms and fields
''' into CustomerData, and adds, renames, deletes and syncs them on the server.
''' </summary>
Partial Public Class BBCoreWSHelper

    ''' <summary>
    ''' Replaces CustomerData.Customers with the server's list. Farms are loaded later, per customer.
    ''' </summary>
    Public Shared Sub UpdateListOfCustomersFaster()
        Dim customers As New List(Of Customer)
        For Each item As CustomerDTO In EndPoints.GetBlackBoxCoreService().GetListOfCustomers(APIKey, UserGuidCheck().ToString())
            customers.Add(New Customer With {.Guid = item.Guid, .CompanyName = item.CompanyName, .ExternalGUID = If(item.ExternalId, ""), .farmCount = item.FarmCount, .Sync = item.Sync})
        Next
        CustomerData.Customers = customers
    End Sub

    ''' <summary>
    ''' Reloads the customer's farms. A farm already loaded keeps its object (and its fields), so a
    ''' farm that CustomerStore holds stays the one in the list.
    ''' </summary>
    Public Shared Sub UpdateListOfFarmsFaster(ByVal customerGuid As String)
        Dim customer As Customer = CustomerData.GetCustomerFromGuid(customerGuid)
        If customer Is Nothing Then Return

        Dim farms As New List(Of Farm)
        For Each item As FarmDTO In EndPoints.GetBlackBoxCoreService().GetListOfFarms(APIKey, UserGuidCheck().ToString(), customerGuid)
            Dim farm As Farm = customer.Farms.Find(Function(loaded) loaded.Guid = item.Guid)
            If farm Is Nothing Then farm = New Farm With {.Guid = item.Guid}
            farm.Name = item.Name
            farm.fieldCount = item.FieldCount
            farm.Sync = item.Sync
            farms.Add(farm)
        Next
        customer.Farms = farms
    End Sub

    ''' <summary>
    ''' Reloads the farm's fields, keeping the objects of fields already loaded.
    ''' </summary>
    Public Shared Sub UpdateListOfFieldsFaster(ByVal customerGuid As String, ByVal farmGuid As String)
        Dim farm As Farm = CustomerData.GetFarmFromGuid(customerGuid, farmGuid)
        If farm Is Nothing Then Return

        Dim fields As New List(Of Field)
        For Each item As FieldDTO In EndPoints.GetBlackBoxCoreService().GetListOfFields(APIKey, UserGuidCheck().ToString(), farmGuid)
            Dim field As Field = farm.Fields.Find(Function(loaded) loaded.Guid = item.Guid)
            If field Is Nothing Then field = New Field With {.Guid = item.Guid}
            field.Name = item.Name
            field.Sync = item.Sync
            field.hasJobs = item.HasJobs
            field.sizeCustomer = item.SizeCustomer
            field.sizeCropArea = item.SizeCropArea
            fields.Add(field)
        Next
        farm.Fields = fields
    End Sub

    ''' <summary>
    ''' Makes a farm for the customer. Returns its guid, or "" when the server refuses.
    ''' </summary>
    Public Shared Function AddFarm(ByVal customerGuid As String, ByVal farmName As String) As String
        Return If(EndPoints.GetBlackBoxCoreService().AddFarm(APIKey, UserGuidCheck().ToString(), customerGuid, farmName), "")
    End Function

    ''' <summary>
    ''' Makes a field on the farm. Returns its guid, or "" when the server refuses.
    ''' </summary>
    Public Shared Function AddField(ByVal farmGuid As String, ByVal fieldName As String) As String
        Return If(EndPoints.GetBlackBoxCoreService().AddField(APIKey, UserGuidCheck().ToString(), farmGuid, fieldName), "")
    End Function

    ''' <summary>
    ''' Renames the customer. True when the server has stored the new name.
    ''' </summary>
    Public Shared Function EditCustomer(ByVal customerGuid As String, ByVal companyName As String) As Boolean
        Return EndPoints.GetBlackBoxCoreService().EditCustomer(APIKey, UserGuidCheck().ToString(), customerGuid, companyName)
    End Function

    Public Shared Function EditFarm(ByVal farmGuid As String, ByVal farmName As String) As Boolean
        Return EndPoints.GetBlackBoxCoreService().EditFarm(APIKey, UserGuidCheck().ToString(), farmGuid, farmName)
    End Function

    Public Shared Function EditField(ByVal fieldGuid As String, ByVal fieldName As String) As Boolean
        Return EndPoints.GetBlackBoxCoreService().EditField(APIKey, UserGuidCheck().ToString(), fieldGuid, fieldName)
    End Function

    ''' <summary>
    ''' Deletes the customer with its farms, fields and jobs.
    ''' </summary>
    Public Shared Sub DeleteCustomer(ByVal customerGuid As String)
        EndPoints.GetBlackBoxCoreService().DeleteCustomer(APIKey, UserGuidCheck().ToString(), customerGuid)
    End Sub

    ''' <summary>
    ''' Deletes the farm with its fields and jobs. True when the server found and deleted it.
    ''' </summary>
    Public Shared Function DeleteFarm(ByVal farmGuid As String) As Boolean
        Return EndPoints.GetBlackBoxCoreService().DeleteFarm(APIKey, UserGuidCheck().ToString(), farmGuid)
    End Function

    ''' <summary>
    ''' Deletes the field with its jobs.
    ''' </summary>
    Public Shared Sub DeleteField(ByVal fieldGuid As String)
        EndPoints.GetBlackBoxCoreService().DeleteField(APIKey, UserGuidCheck().ToString(), fieldGuid)
    End Sub

    ''' <summary>
    ''' Number of jobs the server holds for every field of the customer.
    ''' </summary>
    Public Shared Function GetNumJobsForThisCustomer(ByVal customerGuid As String) As Integer
        Return EndPoints.GetBlackBoxCoreService().GetNumJobsForThisCustomer(APIKey, UserGuidCheck().ToString(), customerGuid)
    End Function

    ''' <summary>
    ''' Number of jobs the server holds for every field of the farm. The customer guid is not
    ''' needed, as a farm guid is unique.
    ''' </summary>
    Public Shared Function GetNumJobsForThisFarm(ByVal customerGuid As String, ByVal farmGuid As String) As Integer
        Return EndPoints.GetBlackBoxCoreService().GetNumJobsForThisFarm(APIKey, UserGuidCheck().ToString(), farmGuid)
    End Function

    Public Shared Function GetNumJobsForThisField(ByVal fieldGuid As String) As Integer
        Return EndPoints.GetBlackBoxCoreService().GetNumJobsForThisField(APIKey, UserGuidCheck().ToString(), fieldGuid)
    End Function

    ''' <summary>
    ''' Sets the customer's sync flag (1 on, 0 off), and with it those of its farms and fields.
    ''' True when the server has stored it.
    ''' </summary>
    Public Shared Function SyncCustomer(ByVal customerGuid As String, ByVal sync As Integer) As Boolean
        Return EndPoints.GetBlackBoxCoreService().SyncCustomer(APIKey, UserGuidCheck().ToString(), customerGuid, sync)
    End Function

    ''' <summary>
    ''' Sets the farm's sync flag, and with it those of its fields.
    ''' </summary>
    Public Shared Function SyncFarm(ByVal farmGuid As String, ByVal sync As Integer) As Boolean
        Return EndPoints.GetBlackBoxCoreService().SyncFarm(APIKey, UserGuidCheck().ToString(), farmGuid, sync)
    End Function

    Public Shared Function SyncField(ByVal fieldGuid As String, ByVal sync As Integer) As Boolean
        Return EndPoints.GetBlackBoxCoreService().SyncField(APIKey, UserGuidCheck().ToString(), fieldGuid, sync)
    End Function

    ''' <summary>
    ''' Turns off the sync flag of every customer, farm and field of the user.
    ''' </summary>
    Public Shared Sub ClearSync()
        EndPoints.GetBlackBoxCoreService().ClearSync(APIKey, UserGuidCheck().ToString())
    End Sub

    ''' <summary>
    ''' Where the customer's farm lies: X is the longitude and Y the latitude, both 0 when the
    ''' server knows no position.
    ''' </summary>
    Public Shared Function GetFarmLatLng(ByVal customerGuid As String) As PointF
        Return ToPointF(EndPoints.GetBlackBoxCoreService().GetFarmLatLng(APIKey, UserGuidCheck().ToString(), customerGuid))
    End Function

    ''' <summary>
    ''' Position of the place the text names (a customer's or farm's name or postcode), as
    ''' GetFarmLatLng gives it.
    ''' </summary>
    Public Shared Function GetLatLngFromSearch(ByVal searchText As String) As PointF
        Return ToPointF(EndPoints.GetBlackBoxCoreService().GetLatLngFromSearch(APIKey, UserGuidCheck().ToString(), searchText))
    End Function

    Private Shared Function ToPointF(ByVal position As LatLngDTO) As PointF
        Return New PointF(CSng(position.Lng), CSng(position.Lat))
    End Function

End Class
