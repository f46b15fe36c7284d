' Wraps the recording service's crop season calls and turns the service records into CropSeason
' objects through one shared mapper. The add and delete calls run synchronously inside
' ConnectionErrorUtil.withConnection. When one of them hits a WebException or
' TargetInvocationException, the reconnect dialog is shown, and the whole call runs again if the
' user retries. Loading by user is split into two steps. One method starts the asynchronous
' request. The other takes the completed event arguments and returns a tuple whose flag tells the
' caller whether the list is missing.
Imports BlackBoxCore.RecordingWS
Imports Boxed.Mapping

Public Class CropSeasonWS

    ''' <summary>
    ''' Taken from EndPoints, which caches one Recording instance, so this class shares its proxy
    ''' with the other service wrappers.
    ''' </summary>
    Public Shared recordingWS As Recording = EndPoints.GetRecordingService()

    Private Shared ReadOnly cropSeasonMapper As IMapper(Of CropSeason_RecordDef, CropSeason) = New CropSeasonMapper()

    Public Shared Sub GetCropSeasonFromUserGuid(ByVal userState As Guid)

        Dim myGUID = BBCoreWSHelper.UserGuidCheck()
        ' The userState Guid is passed as the asynchronous call's state token and comes back on
        ' the completed event arguments.
        recordingWS.GetCropSeasonByUserGUIDAsync(BBCoreWSHelper.APIKey, myGUID.ToString(), userState)

    End Sub

    Public Shared Function GetCropSeasonFromUserGuidCompleted(ByVal response As GetCropSeasonByUserGUIDCompletedEventArgs, ByVal reRender As Action) As (List(Of CropSeason), Boolean)
        ' If the asynchronous call failed, reading response.Result rethrows the failure as
        ' TargetInvocationException, which withAsyncConnection catches. It then returns (Nothing,
        ' True), and it calls reRender only if the user chose to retry.
        Return ConnectionErrorUtil.withAsyncConnection(Function()
                                                           checkResponse(response.Result, False)
                                                           Return cropSeasonMapper.MapList(response.Result.data)
                                                       End Function, reRender)
    End Function

    Public Shared Function AddCropSeason(ByVal Name As String, ByVal [FromDate] As Date, ByVal [ToDate] As Date) As CropSeason
        ' On retry the GUID check runs again as well as the service call; if the failure happens
        ' while the dialog is already open, the result is Nothing instead of a CropSeason.
        Return ConnectionErrorUtil.withConnection(Function()
                                                      Dim myGUID As String = BBCoreWSHelper.UserGuidCheck().ToString
                                                      Dim response As CropSeasonRecordResponse = recordingWS.AddCropSeasonForCompany(BBCoreWSHelper.APIKey, myGUID, [Name], [FromDate], [ToDate])
                                                      checkResponse(response, False)
                                                      Return cropSeasonMapper.Map(response.data)
                                                  End Function)
    End Function

    Public Shared Function DeleteCropSeason(ByVal cropSeasonGuid As Guid) As CropSeason
        Return ConnectionErrorUtil.withConnection(Function()
                                                      Dim myGUID As String = BBCoreWSHelper.UserGuidCheck().ToString
                                                      Dim response As CropSeasonRecordResponse = recordingWS.DeleteCropSeasonByCropSeasonGUID(BBCoreWSHelper.APIKey, myGUID, [cropSeasonGuid].ToString)
                                                      checkResponse(response, False)
                                                      Return cropSeasonMapper.Map(response.data)
                                                  End Function)
    End Function
End Class
