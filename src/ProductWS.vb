' Reads and adds products through the shared recording service, mapping ProductDTO records to
' Product with one shared mapper. Every method wraps its request in
' ConnectionErrorUtil.withConnection. A WebException or TargetInvocationException shows the
' reconnect dialog; if the user retries, the whole lambda runs again, including the GUID check,
' and if they decline, the app exits. The reads pass True to checkResponse, while AddProduct
' passes False. When a failure happens while the dialog is already open, each method returns
' Nothing.
Imports BlackBoxCore.RecordingWS
Imports Boxed.Mapping

Public Class ProductWS

    Public Shared recordingWS As Recording = EndPoints.GetRecordingService()
    Private Shared ReadOnly productMapper As IMapper(Of ProductDTO, Product) = New ProductMapper()

    ''' <summary>
    ''' Returns Nothing both for an empty product list and for a failure while the dialog is open,
    ''' so callers must test for Nothing rather than for an empty list.
    ''' </summary>
    Public Shared Function GetProducts() As List(Of Product)

        Return BlackBoxCore.ConnectionErrorUtil.withConnection(Function()
                                                                   Dim myGUID = BBCoreWSHelper.UserGuidCheck()
                                                                   Dim response As ProductListResponse = recordingWS.GetProductListByUserGUID(BBCoreWSHelper.APIKey, myGUID.ToString())
                                                                   checkResponse(response, True)

                                                                   ' If result length is grater then zero, parse the request as array of ProductDTO and assign it to List(Of Product) variable 
                                                                   If response.data.Length > 0 Then
                                                                       Return productMapper.MapList(response.data)
                                                                   Else
                                                                       Return Nothing
                                                                   End If
                                                               End Function)
    End Function

    Public Shared Function GetProductsByType(ByVal productType As ProductTypes) As List(Of Product)
        Return BlackBoxCore.ConnectionErrorUtil.withConnection(Function()
                                                                   Dim myGUID = BBCoreWSHelper.UserGuidCheck()
                                                                   Dim response As ProductListResponse = recordingWS.GetProductListByUserGUIDAndType(BBCoreWSHelper.APIKey, myGUID.ToString(), productType)
                                                                   checkResponse(response, True)

                                                                   ' Unlike GetProducts, there is no length check here,
                                                                   ' so an empty data array goes straight to MapList.
                                                                   Return productMapper.MapList(response.data)

                                                               End Function)
    End Function

    ''' <summary>
    ''' No return type is declared, so callers receive the mapped Product typed as Object and must
    ''' cast it.
    ''' </summary>
    Public Shared Function AddProduct(ByVal productDTO As NewProductDTO)
        Return BlackBoxCore.ConnectionErrorUtil.withConnection(Function()
                                                                   Dim myGUID = BBCoreWSHelper.UserGuidCheck()
                                                                   Dim response As ProductRecordResponse = recordingWS.AddProduct(BBCoreWSHelper.APIKey, myGUID.ToString(), productDTO)
                                                                   checkResponse(response, False)

                                                                   Return productMapper.Map(response.data)
                                                               End Function)
    End Function

    ''' <summary>
    ''' The product is looked up by a Long id, unlike the other lookups in these classes, which send
    ''' GUID strings.
    ''' </summary>
    Public Shared Function GetProductById(ByVal productId As Long) As Product
        Return BlackBoxCore.ConnectionErrorUtil.withConnection(Function()
                                                                   Dim myGUID = BBCoreWSHelper.UserGuidCheck()
                                                                   Dim response As ProductRecordResponse = recordingWS.GetProductByProductId(BBCoreWSHelper.APIKey, myGUID.ToString(), productId)
                                                                   checkResponse(response, True)

                                                                   Return productMapper.Map(response.data)
                                                               End Function)
    End Function
End Class
