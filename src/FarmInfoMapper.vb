Imports BlackBoxCore.RecordingWS
Imports Boxed.Mapping

Public Class FarmInfoMapper
    Implements IMapper(Of ViewFarmDTO, FarmInfo)

    ''' <summary>
    ''' Copies all nine values straight across, with no conversion or checks, overwriting what the
    ''' destination held; a Nothing source or destination throws at the first assignment.
    ''' </summary>
    Public Sub Map(source As ViewFarmDTO, destination As FarmInfo) Implements IMapper(Of ViewFarmDTO, FarmInfo).Map
        destination.farmId = source.FarmId
        destination.farmName = source.FarmName
        destination.addressSameAsCustomer = source.AddressSameAsCustomer
        ' Address fields are copied even when addressSameAsCustomer is True.
        destination.address1 = source.Address1
        destination.address2 = source.Address2
        destination.city = source.City
        destination.county = source.County
        destination.country = source.Country
        destination.postcode = source.Postcode
    End Sub
End Class
