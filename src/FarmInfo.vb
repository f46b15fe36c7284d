''' <summary>
''' A farm's name and address, filled by FarmInfoMapper. The address fields are only meaningful
''' when addressSameAsCustomer is False.
''' </summary>
Public Class FarmInfo
    Public farmId As Long
    Public farmName As String
    Public addressSameAsCustomer As Boolean
    Public address1 As String
    Public address2 As String
    Public city As String
    Public county As String
    Public country As String
    Public postcode As String
End Class
