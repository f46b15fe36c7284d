Imports BlackBoxCore.ReportingWS

''' <summary>
''' Reads the P, K, Mg and pH report data of a set of fields for the farm report.
''' </summary>
Public Class PKReportWS

	Private Shared reportingWS As Reporting = EndPoints.GetReportingService()

	''' <summary>
	''' One record per field, in the order given, as the service sends it (no mapping).
	''' </summary>
	Public Shared Function GetFarmPKReportRecordsByFieldGUIDs(ByVal fieldGuids As List(Of String)) As FarmPKReportDTO()
		Return ConnectionErrorUtil.withConnection(Function()
													  Dim userGuid = BBCoreWSHelper.UserGuidCheck()
													  Dim getResponse As FarmPKReportListResponse = reportingWS.GetFarmPKReportRecords(BBCoreWSHelper.APIKey, userGuid.ToString(), fieldGuids.ToArray())
													  WebService.checkResponse(getResponse, False)
													  Return getResponse.data
												  End Function)
	End Function

End Class
