Imports BlackBoxCore.RecordingWS
Imports Boxed.Mapping

''' <summary>
''' Copies a customer view record's company, address and contact fields onto a caller-supplied
''' CustomerInfo, pairing each PascalCase source property with its camelCase counterpart.
''' </summary>
Public Class CustomerInfoMapper
    Implements IMapper(Of ViewCustomerDTO, CustomerInfo)

    ''' <summary>
    ''' A straight field-by-field copy. companyId is not set here, so it keeps its default of zero.
    ''' </summary>
    Public Sub Map(source As ViewCustomerDTO, destination As CustomerInfo) Implements IMapper(Of ViewCustomerDTO, CustomerInfo).Map
        ' Each value is assigned without checks, so whatever the source holds, empty values
        ' included, carries straight over.
        destination.customerId = source.CustomerId
        destination.companyName = source.CompanyName
        destination.companyTelephone = source.CompanyTelephone
        destination.companyEmail = source.CompanyEmail
        destination.address1 = source.Address1
        destination.address2 = source.Address2
        destination.city = source.City
        destination.county = source.County
        destination.country = source.Country
        destination.postcode = source.Postcode
        destination.contactName = source.ContactName
        destination.contactTelephone = source.ContactTelephone
        destination.contactMobile = source.ContactMobile
        destination.contactEmail = source.ContactEmail
        ' This is the last of the fifteen assignments; any other destination field keeps what the
        ' caller's instance already held.
        destination.externalId = source.ExternalId
    End Sub
End Class
