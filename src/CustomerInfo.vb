''' <summary>
''' A plain record of a customer's company, postal address, contact details and external identifier.
''' It has no behaviour of its own.
''' </summary>
Public Class CustomerInfo
    Public companyId As Long
    Public customerId As Long
    Public companyName As String
    Public companyTelephone As String
    Public companyEmail As String
    Public address1 As String
    Public address2 As String
    Public city As String
    Public county As String
    Public country As String
    Public postcode As String
    Public contactName As String
    Public contactTelephone As String
    Public contactMobile As String
    Public contactEmail As String
    Public externalId As String
End Class
