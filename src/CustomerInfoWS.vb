' Fetches, edits and creates customers through the shared recording service. Every call is wrapped
' in ConnectionErrorUtil.withConnection, so a connection failure shows the reconnect dialog and
' then either reruns the whole lambda or ends the app. Each call first runs
' BBCoreWSHelper.UserGuidCheck and passes the API key along with a user GUID. The get and update
' results are mapped from ViewCustomerDTO to CustomerInfo by a single shared mapper, while adding
' a customer returns the service response unmapped.
Imports BlackBoxCore.RecordingWS
Imports Boxed.Mapping

Public Class CustomerInfoWS
    Public Shared recordingWS As Recording = EndPoints.GetRecordingService()

    Private Shared ReadOnly customerInfoMapper As IMapper(Of ViewCustomerDTO, CustomerInfo) = New CustomerInfoMapper()

    ''' <summary>
    ''' Returns Nothing instead of a CustomerInfo when the call fails while the reconnect dialog is
    ''' already open.
    ''' </summary>
    Public Shared Function GetCustomerInfoByGUID(ByVal customerGuid As Guid) As CustomerInfo
        Return ConnectionErrorUtil.withConnection(Function()
                                                      Dim myGuid = BBCoreWSHelper.UserGuidCheck()
                                                      Dim response As CustomerResponse = recordingWS.GetCustomerByGUID(BBCoreWSHelper.APIKey, myGuid.ToString(), [customerGuid].ToString())
                                                      checkResponse(response, False)
                                                      Return customerInfoMapper.Map(response.data)
                                                  End Function)
    End Function

    Public Shared Function UpdateCustomerInfo(ByVal editCustomerDto As EditCustomerDTO) As CustomerInfo
        Return ConnectionErrorUtil.withConnection(Function()
                                                      Dim myGuid = BBCoreWSHelper.UserGuidCheck()
                                                      Dim response As CustomerResponse = recordingWS.EditCustomer(BBCoreWSHelper.APIKey, myGuid.ToString(), editCustomerDto)
                                                      checkResponse(response, False)
                                                      Return customerInfoMapper.Map(response.data)
                                                  End Function)
    End Function

    ''' <summary>
    ''' The caller gets the whole CustomerResponse and must read response.data itself; the user GUID
    ''' argument here comes straight from BBCoreWSHelper.UserGuid.
    ''' </summary>
    Public Shared Function AddCustomerWithExternalId(ByVal customerName As String, ByVal externalId As String) As CustomerResponse
        Return ConnectionErrorUtil.withConnection(Function()
                                                      Dim myGuid = BBCoreWSHelper.UserGuidCheck()
                                                      Dim response As CustomerResponse = recordingWS.AddCustomerUsingExternalId(BBCoreWSHelper.APIKey, BBCoreWSHelper.UserGuid, customerName, externalId)
                                                      checkResponse(response, False)
                                                      Return response
                                                  End Function)
    End Function
End Class
