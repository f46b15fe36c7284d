Imports BlackBoxCore.ReportingWS
Imports Boxed.Mapping
''' <summary>
''' Reads soil pH report data for a set of fields.
''' </summary>
Public Class pHReportingWS

	''' <summary>
	''' A single reporting service client, created once when the class is first used; all three
	''' methods send their requests through it.
	''' </summary>
	Private Shared reportingWS As Reporting = EndPoints.GetReportingService()
	Private Shared ReadOnly farmpHMapReportMapper As IMapper(Of FarmpHMapReportDTO, FarmpHMapReport) = New FarmpHMapReportMapper()
	''' <summary>
	''' Each report kind has its own mapper, which turns that kind's DTOs into its report model.
	''' </summary>
	Private Shared ReadOnly farmpHDetailReportMapper As IMapper(Of FarmpHDetailReportDTO, FarmpHDetailReport) = New FarmpHDetailReportMapper()

	Public Shared Function GetFarmpHMapReportRecordsByFieldGUIDs(ByVal fieldGuids As List(Of String)) As List(Of FarmpHMapReport)
		' The work runs inside ConnectionErrorUtil.withConnection, and the lambda's result becomes
		' the method's result. The lambda takes four steps in order: check the user GUID, call the
		' service with the API key, the user GUID and the field GUIDs, check the response, then
		' read its data.
		Return ConnectionErrorUtil.withConnection(Function()
													  Dim userGuid = BBCoreWSHelper.UserGuidCheck()
													  ' fieldGuids must not be Nothing, because ToArray is
													  ' called on it before the request is sent.
													  Dim getResponse As FarmpHMapListResponse = reportingWS.GetFarmpHMapReportRecords(BBCoreWSHelper.APIKey, userGuid.ToString(), fieldGuids.ToArray())
													  ' The response is checked before its data is read or
													  ' mapped.
													  WebService.checkResponse(getResponse, False)
													  Return farmpHMapReportMapper.MapList(getResponse.data)
												  End Function)
	End Function

	Public Shared Function GetFarmpHDetailReportRecordsByFieldGUIDs(ByVal fieldGuids As List(Of String)) As List(Of FarmpHDetailReport)
		Return ConnectionErrorUtil.withConnection(Function()
													  Dim userGuid = BBCoreWSHelper.UserGuidCheck()
													  ' As in the map report method, fieldGuids must not
													  ' be Nothing here.
													  Dim getResponse As FarmpHDetailListResponse = reportingWS.GetFarmpHDetailReportRecords(BBCoreWSHelper.APIKey, userGuid.ToString(), fieldGuids.ToArray())
													  WebService.checkResponse(getResponse, False)
													  Return farmpHDetailReportMapper.MapList(getResponse.data)
												  End Function)
	End Function

	''' <summary>
	''' Returns the raw DTO array with no mapping, unlike the other two methods.
	''' </summary>
	Public Shared Function GetFarmpHReportRecordsByFieldGUIDs(ByVal fieldGuids As List(Of String)) As FarmpHReportDTO()
		Return ConnectionErrorUtil.withConnection(Function()
													  Dim userGuid = BBCoreWSHelper.UserGuidCheck()
													  Dim getResponse As FarmpHReportListResponse = reportingWS.GetFarmphReportRecords(BBCoreWSHelper.APIKey, userGuid.ToString(), fieldGuids.ToArray())
													  WebService.checkResponse(getResponse, False)
													  ' The data array is returned as the service sent it.
													  Return getResponse.data
												  End Function)
	End Function

End Class
