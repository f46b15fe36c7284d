' Wraps the recording web service's farm operations as shared functions. Each one runs inside
' ConnectionErrorUtil.withConnection, takes the current user's GUID from
' BBCoreWSHelper.UserGuidCheck, sends it with BBCoreWSHelper.APIKey through the shared recordingWS
' proxy, and passes the reply to WebService.checkResponse before using it. The read and edit calls
' map the reply's data to a FarmInfo through one shared mapper. The external-id calls return the
' raw service response.
Imports System.ComponentModel
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Window
Imports Boxed.Mapping
Imports BlackBoxCore.RecordingWS

Public Class FarmInfoWS
	''' <summary>
	''' Created once, when the class is first used, and shared by every call. Because it is a public
	''' field, code elsewhere can replace it, and all methods here would then use the new proxy.
	''' </summary>
	Public Shared recordingWS As RecordingWS.Recording = EndPoints.GetRecordingService()
	Private Shared ReadOnly farmInfoMapper As IMapper(Of ViewFarmDTO, FarmInfo) = New FarmInfoMapper()

	'Get farm by Guid
	Public Shared Function GetFarmInfoByGUID(farmGuid As Guid) As FarmInfo
		Return ConnectionErrorUtil.withConnection(Function()
													  'Get UserGUID
													  Dim guid = BBCoreWSHelper.UserGuidCheck
													  Dim farminfoRes As RecordingWS.FarmResponse = recordingWS.GetFarmByGUID(BBCoreWSHelper.APIKey, guid.ToString, farmGuid.ToString)

													  WebService.checkResponse(farminfoRes)

													  ' checkResponse runs first, so data is mapped only
													  ' from a response that has passed through its check.
													  Return farmInfoMapper.Map(farminfoRes.data)

												  End Function)
	End Function

	Public Shared Function UpdateFarmInfo(editFarmInfoDTO As RecordingWS.EditFarmDTO) As FarmInfo
		Return ConnectionErrorUtil.withConnection(Function()
													  Dim guid = BBCoreWSHelper.UserGuidCheck
													  Dim farmInfoRes As RecordingWS.FarmResponse = recordingWS.EditFarm(BBCoreWSHelper.APIKey, guid.ToString, editFarmInfoDTO)
													  WebService.checkResponse(farmInfoRes)

													  Return farmInfoMapper.Map(farmInfoRes.data)
												  End Function)
	End Function

	Public Shared Function AddFarmWithExternalId(customerGuid As String, farmName As String, externalId As String) As RecordingWS.FarmResponse
		Return ConnectionErrorUtil.withConnection(Function()
													  Dim guid = BBCoreWSHelper.UserGuidCheck

													  Dim res = recordingWS.AddFarmUsingExternalId(BBCoreWSHelper.APIKey, BBCoreWSHelper.UserGuid, customerGuid, farmName, externalId)
													  WebService.checkResponse(res)

													  Return res
												  End Function)
	End Function

	Public Shared Function GetFarmGuidsByExternalId(ExternalId As String) As RecordingWS.FarmGuidResponse
		Return ConnectionErrorUtil.withConnection(Function()
													  Dim guid = BBCoreWSHelper.UserGuidCheck
													  Dim res = recordingWS.GetFarmGuidUsingExternalId(BBCoreWSHelper.APIKey, guid.ToString, ExternalId)
													  WebService.checkResponse(res)

													  Return res
												  End Function)
	End Function
End Class
