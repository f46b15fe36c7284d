Imports System.Xml.Linq

''' <summary>
''' The program's copy of the server's data, held in shared lists. This part holds the customer
''' tree: customers, their farms and fields (filled by BBCoreWSHelper), the lookups by guid, index
''' and name, and the extents of the boundary last read.
''' </summary>
Partial Public Class CustomerData

    Public Shared Customers As New List(Of Customer)

    ''' <summary>
    ''' Longitude (X) and latitude (Y) bounds of the boundary last read or drawn; 0 when it had
    ''' none.
    ''' </summary>
    Public Shared CurrentMinX As Double
    Public Shared CurrentMaxX As Double
    Public Shared CurrentMinY As Double
    Public Shared CurrentMaxY As Double

    Public Shared Function GetCustomerFromGuid(ByVal customerGuid As String) As Customer
        Return Customers.Find(Function(customer) customer.Guid = customerGuid)
    End Function

    Public Shared Function GetFarmFromGuid(ByVal customerGuid As String, ByVal farmGuid As String) As Farm
        Dim customer As Customer = GetCustomerFromGuid(customerGuid)
        If customer Is Nothing Then Return Nothing
        Return customer.Farms.Find(Function(farm) farm.Guid = farmGuid)
    End Function

    Public Shared Function GetFieldFromGuid(ByVal customerGuid As String, ByVal farmGuid As String, ByVal fieldGuid As String) As Field
        Dim farm As Farm = GetFarmFromGuid(customerGuid, farmGuid)
        If farm Is Nothing Then Return Nothing
        Return farm.Fields.Find(Function(field) field.Guid = fieldGuid)
    End Function

    ''' <summary>
    ''' Position in Customers, or -1 when the customer is not loaded.
    ''' </summary>
    Public Shared Function GetCustomerIndexFromGuid(ByVal customerGuid As String) As Integer
        Return Customers.FindIndex(Function(customer) customer.Guid = customerGuid)
    End Function

    ''' <summary>
    ''' Position in the customer's Farms, or -1 when the customer or the farm is not loaded.
    ''' </summary>
    Public Shared Function GetFarmIndexFromGuid(ByVal customerGuid As String, ByVal farmGuid As String) As Integer
        Dim customer As Customer = GetCustomerFromGuid(customerGuid)
        If customer Is Nothing Then Return -1
        Return customer.Farms.FindIndex(Function(farm) farm.Guid = farmGuid)
    End Function

    Public Shared Function GetFieldIndexByGuid(ByVal customerIndex As Integer, ByVal farmIndex As Integer, ByVal fieldGuid As String) As Integer
        Return Customers(customerIndex).Farms(farmIndex).Fields.FindIndex(Function(field) field.Guid = fieldGuid)
    End Function

    ''' <summary>
    ''' Position of the field in its own farm's Fields, whichever farm that is, or -1.
    ''' </summary>
    Public Shared Function GetFieldIndexFromGuid(ByVal fieldGuid As String) As Integer
        For Each customer As Customer In Customers
            For Each farm As Farm In customer.Farms
                Dim fieldIndex As Integer = farm.Fields.FindIndex(Function(field) field.Guid = fieldGuid)
                If fieldIndex <> -1 Then Return fieldIndex
            Next
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Names match exactly, case included; the first match wins. -1 when none.
    ''' </summary>
    Public Shared Function GetFieldIndexByFieldName(ByVal customerIndex As Integer, ByVal farmIndex As Integer, ByVal fieldName As String) As Integer
        Return Customers(customerIndex).Farms(farmIndex).Fields.FindIndex(Function(field) field.Name = fieldName)
    End Function

    ''' <summary>
    ''' Guid of the field of that name, or "" when none.
    ''' </summary>
    Public Shared Function GetFieldGuidByFieldName(ByVal customerIndex As Integer, ByVal farmIndex As Integer, ByVal fieldName As String) As String
        Dim fieldIndex As Integer = GetFieldIndexByFieldName(customerIndex, farmIndex, fieldName)
        If fieldIndex = -1 Then Return ""
        Return Customers(customerIndex).Farms(farmIndex).Fields(fieldIndex).Guid
    End Function

    Public Shared Function CheckFieldNameExists(ByVal customerGuid As String, ByVal farmGuid As String, ByVal fieldName As String) As Boolean
        Dim farm As Farm = GetFarmFromGuid(customerGuid, farmGuid)
        Return farm IsNot Nothing AndAlso farm.Fields.Exists(Function(field) field.Name = fieldName)
    End Function

    ''' <summary>
    ''' The name, or "" when the customer is not loaded.
    ''' </summary>
    Public Shared Function GetCustomerNameFromGuid(ByVal customerGuid As String) As String
        Dim customer As Customer = GetCustomerFromGuid(customerGuid)
        If customer Is Nothing Then Return ""
        Return customer.CompanyName
    End Function

    Public Shared Function GetFarmNameFromGuid(ByVal customerGuid As String, ByVal farmGuid As String) As String
        Dim farm As Farm = GetFarmFromGuid(customerGuid, farmGuid)
        If farm Is Nothing Then Return ""
        Return farm.Name
    End Function

    Public Shared Function GetFieldNameFromGuid(ByVal customerGuid As String, ByVal farmGuid As String, ByVal fieldGuid As String) As String
        Dim field As Field = GetFieldFromGuid(customerGuid, farmGuid, fieldGuid)
        If field Is Nothing Then Return ""
        Return field.Name
    End Function

    ''' <summary>
    ''' Adds a farm the server has just made to the local copy. The caller keeps farmCount in step.
    ''' </summary>
    Public Shared Sub AddFarm(ByVal customerIndex As Integer, ByVal name As String, ByVal guid As String, ByVal inCurrentView As Boolean, ByVal sync As Integer)
        Customers(customerIndex).Farms.Add(New Farm With {.Name = name, .Guid = guid, .InCurrentView = inCurrentView, .Sync = sync})
    End Sub

    ''' <summary>
    ''' Adds a field the server has just made to the local copy. The caller keeps fieldCount in step.
    ''' </summary>
    Public Shared Sub AddField(ByVal customerIndex As Integer, ByVal farmIndex As Integer, ByVal name As String, ByVal guid As String, ByVal inCurrentView As Boolean, ByVal sync As Integer, ByVal sizeCustomer As Double, ByVal hasJobs As Boolean)
        Customers(customerIndex).Farms(farmIndex).Fields.Add(New Field With {.Name = name, .Guid = guid, .InCurrentView = inCurrentView, .Sync = sync, .sizeCustomer = sizeCustomer, .hasJobs = hasJobs})
    End Sub

    ''' <summary>
    ''' Drops the farm from the customer's local list, matched by guid.
    ''' </summary>
    Public Shared Sub deleteFarmForCustomer(ByVal farm As Farm, ByVal customer As Customer)
        customer.Farms.RemoveAll(Function(customerFarm) customerFarm.Guid = farm.Guid)
    End Sub

    ''' <summary>
    ''' Drops the field from the farm's local list, matched by guid. The caller keeps fieldCount in
    ''' step.
    ''' </summary>
    Public Shared Sub deleteFieldForFarm(ByVal field As Field, ByVal farm As Farm)
        farm.Fields.RemoveAll(Function(farmField) farmField.Guid = field.Guid)
    End Sub

    ''' <summary>
    ''' Marks every customer, farm and field as in view, so the tree and the map show them all.
    ''' </summary>
    Public Shared Sub ResetAllInCurrentViewFlags()
        For Each customer As Customer In Customers
            customer.InCurrentView = True
            For Each farm As Farm In customer.Farms
                farm.InCurrentView = True
                For Each field As Field In farm.Fields
                    field.InCurrentView = True
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Writes the customer list (guid, external id and name of each customer) as XML into the data
    ''' folder as CustomerList.xml, where the pH mapping program reads it.
    ''' </summary>
    Public Shared Sub ExportCustomerListForAddIn()
        Dim list As New XElement("Customers")
        For Each customer As Customer In Customers
            list.Add(New XElement("Customer",
                                  New XAttribute("Guid", customer.Guid),
                                  New XAttribute("ExternalId", customer.ExternalGUID),
                                  New XAttribute("Name", customer.CompanyName)))
        Next
        list.Save(FileHelper.DataFolder & "CustomerList.xml")
    End Sub

End Class
