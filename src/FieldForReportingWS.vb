' Fetches a farm's fields from the reporting web service for the current user and maps each
' returned record to a FieldBasic. The request runs inside ConnectionErrorUtil.withConnection.
Imports BlackBoxCore.ReportingWS
Imports Boxed.Mapping
Public Class FieldForReportingWS

	Private Shared reportingWS As Reporting = EndPoints.GetReportingService()
	Private Shared ReadOnly fieldMapper As IMapper(Of FieldDTO, FieldBasic) = New FieldBasicMapper()

	Public Shared Function GetFieldsByFarmGUID(ByVal farmGuid As String) As List(Of FieldBasic)
		' The user GUID is checked first and sent with the API key, and the response goes through
		' WebService.checkResponse before its data is mapped.
		Return ConnectionErrorUtil.withConnection(Function()
													  Dim userGuid = BBCoreWSHelper.UserGuidCheck()
													  Dim getResponse As FieldListResponse = reportingWS.GetFieldsByFarmGuid(BBCoreWSHelper.APIKey, userGuid.ToString(), farmGuid)
													  WebService.checkResponse(getResponse, False)
													  Return fieldMapper.MapList(getResponse.data)
												  End Function)
	End Function

End Class
