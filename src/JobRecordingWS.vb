' Wraps the recording web service's job-record calls: listing by cropping field or by farm and
' season, fetching one record, adding, editing and deleting. Each method runs inside
' ConnectionErrorUtil.withConnection. It gets the user GUID from BBCoreWSHelper.UserGuidCheck and
' sends it with the API key. It then passes the response to WebService.checkResponse, or
' checkResponseForDelete for deletes, and maps the response data with one of the three shared
' mappers. The service proxy and the mappers are shared fields, created once per class and reused
' by every call.
Imports BlackBoxCore.RecordingWS
Imports Boxed.Mapping

Public Class JobRecordingWS

	''' <summary>
	''' Public and not ReadOnly, so code outside this class can read or reassign the proxy that
	''' every method here calls.
	''' </summary>
	Public Shared recordingWS As Recording = EndPoints.GetRecordingService()
	Private Shared ReadOnly jobRecordMapper As IMapper(Of JobInfoDTO, JobInfo) = New JobInfoMapper()
	Private Shared ReadOnly jobRecordWithProductsMapper As IMapper(Of JobInfoDTO, JobInfoWithProducts) = New JobInfoWithProductsMapper()

	Private Shared ReadOnly jobRecordForFarmMapper As IMapper(Of JobByFarmDTO, JobInfoForFarm) = New JobInfoForFarmMapper()

	Public Shared Function GetJobRecordingsByCroppingField(ByVal croppingFieldGuid As System.Guid) As List(Of JobInfo)
		Return ConnectionErrorUtil.withConnection(Function()
			Dim userGuid = BBCoreWSHelper.UserGuidCheck()
			Dim getResponse As JobListResponse = recordingWS.GetJobListByUserGUID(BBCoreWSHelper.APIKey, userGuid.ToString(), croppingFieldGuid.ToString())
			WebService.checkResponse(getResponse, False)
			' An empty result comes back as Nothing rather than an empty list, so callers must
			' test for Nothing. For example, zero jobs returns Nothing, while three jobs returns a
			' list of three mapped JobInfo items.
			If (getResponse.data.Length > 0) Then
				Return jobRecordMapper.MapList(getResponse.data)
			Else
				Return Nothing
			End If
		End Function)
	End Function

	''' <summary>
	''' No return type is declared, so callers receive an Object holding the JobInfo mapped from the
	''' record the service returns after adding.
	''' </summary>
	Public Shared Function AddJobRecord(ByVal croppingFieldGuid As System.Guid, ByVal jobInfoDTO As NewJobInfoDTO)
		Return ConnectionErrorUtil.withConnection(Function()
			Dim userGuid = BBCoreWSHelper.UserGuidCheck()

			Dim addResponse As JobRecordResponse = recordingWS.AddJob(BBCoreWSHelper.APIKey, userGuid.ToString(), croppingFieldGuid.ToString(), jobInfoDTO)

			WebService.checkResponse(addResponse, False)
			Return jobRecordMapper.Map(addResponse.data)
		End Function)
	End Function

	''' <summary>
	''' Returns the id from the delete response, which is validated by checkResponseForDelete rather
	''' than checkResponse.
	''' </summary>
	Public Shared Function DeleteJobRecord(ByVal jobListId As Long, ByVal jobInfoId As Long) As Long
		Return ConnectionErrorUtil.withConnection(Function()
			Dim userGuid = BBCoreWSHelper.UserGuidCheck()

			Dim deleteResponse As DeleteJobRecordResponse = recordingWS.DeleteJob(BBCoreWSHelper.APIKey, userGuid.ToString(), jobListId, jobInfoId)

			WebService.checkResponseForDelete(deleteResponse)
			Return deleteResponse.id
		End Function)
	End Function

	''' <summary>
	''' Sends the edited record through EditJob and returns the service's version of it mapped to
	''' JobInfo, typed as Object because no return type is declared.
	''' </summary>
	Public Shared Function UpdateJobRecord(ByVal croppingFieldGuid As System.Guid, ByVal jobInfoDTO As UpdateJobInfoDTO)
		Return ConnectionErrorUtil.withConnection(Function()
			Dim userGuid = BBCoreWSHelper.UserGuidCheck()

			Dim updateResponse As JobRecordResponse = recordingWS.EditJob(BBCoreWSHelper.APIKey, userGuid.ToString(), jobInfoDTO)

			WebService.checkResponse(updateResponse, False)
			Return jobRecordMapper.Map(updateResponse.data)
		End Function)
	End Function

	Public Shared Function GetJobRecordingById(ByVal jobId As Long) As JobInfo
		Return ConnectionErrorUtil.withConnection(Function()
			Dim userGuid = BBCoreWSHelper.UserGuidCheck()
			Dim getResponse As JobRecordResponse = recordingWS.GetJobByJobListId(BBCoreWSHelper.APIKey, userGuid.ToString(), jobId)
			WebService.checkResponse(getResponse, False)
			' Uses the with-products mapper, so the JobInfoWithProducts result is handed back
			' through the JobInfo return type.
			Return jobRecordWithProductsMapper.Map(getResponse.data)
		End Function)
	End Function

	Public Shared Function GetJobsForFarm(ByVal farmGuid As String, ByVal cropSeasonId As Long) As List(Of JobInfoForFarm)
		Return ConnectionErrorUtil.withConnection(Function()
													  Dim userGuid = BBCoreWSHelper.UserGuidCheck()
													  ' Filters by farm and crop season id. Unlike
													  ' GetJobRecordingsByCroppingField, the data is
													  ' mapped without an empty check.
													  Dim getResponse As JobByFarmListResponse = recordingWS.GetJobByFarmListByUserGUID(BBCoreWSHelper.APIKey, userGuid.ToString(), farmGuid.ToString(), cropSeasonId)
													  WebService.checkResponse(getResponse, False)
													  Return jobRecordForFarmMapper.MapList(getResponse.data)
												  End Function)
	End Function

End Class
