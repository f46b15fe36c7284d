' Retrieves the soil type and soil texture lookup lists from the recording web service and maps
' them to SoilType and SoilTexture lists. Both methods follow the same sequence inside
' ConnectionErrorUtil.withConnection: check the user GUID, call the service with the API key,
' validate the response, then map its data.
Imports BlackBoxCore.RecordingWS
Imports Boxed.Mapping

Public Class SoilWS

	''' <summary>
	''' Initialized once, when the class is first used, and shared by both methods.
	''' </summary>
	Private Shared recordingWS As Recording = EndPoints.GetRecordingService()
	Private Shared ReadOnly soilTypeMapper As IMapper(Of SoilType_RecordDef, SoilType) = New SoilTypeMapper()
	Private Shared ReadOnly soilTextureMapper As IMapper(Of SoilTexture_RecordDef, SoilTexture) = New SoilTextureMapper()


	Public Shared Function GetSoilTypes() As List(Of SoilType)
		Return ConnectionErrorUtil.withConnection(Function()
													  Dim userGuid = BBCoreWSHelper.UserGuidCheck()
													  Dim getResponse As SoilTypeListResponse = recordingWS.GetSoilTypes(BBCoreWSHelper.APIKey, userGuid.ToString())
													  WebService.checkResponse(getResponse, False)
													  ' The whole data array is mapped without an empty
													  ' check, unlike the job listing by cropping field.
													  Return soilTypeMapper.MapList(getResponse.data)
												  End Function)
	End Function

	Public Shared Function GetSoilTextures() As List(Of SoilTexture)
		Return ConnectionErrorUtil.withConnection(Function()
													  Dim userGuid = BBCoreWSHelper.UserGuidCheck()
													  Dim getResponse As SoilTextureListResponse = recordingWS.GetSoilTextures(BBCoreWSHelper.APIKey, userGuid.ToString())
													  WebService.checkResponse(getResponse, False)
													  Return soilTextureMapper.MapList(getResponse.data)
												  End Function)
	End Function


End Class
