''' <summary>
''' A customer as the tree holds it in CustomerData.Customers. Farms stays empty until
''' BBCoreWSHelper.UpdateListOfFarmsFaster loads them; farmCount comes with the customer list,
''' so the tree knows before then whether to show an expand button.
''' </summary>
Public Class Customer
    Public Guid As String
    Public CompanyName As String
    ''' <summary>
    ''' The customer's id in an outside system, or "" when it has none.
    ''' </summary>
    Public ExternalGUID As String = ""
    Public farmCount As Integer
    ''' <summary>
    ''' 1 when the customer is synced to devices, 0 when not.
    ''' </summary>
    Public Sync As Integer
    Public InCurrentView As Boolean = True
    Public Property Farms As New List(Of Farm)
    Public ReadOnly Property DeviceDisplayName As String
        Get
            Return CompanyName
        End Get
    End Property
End Class
