Imports BlackBoxCore.DataExchangeImportExportWS

''' <summary>
''' Reads from the data exchange service the job files of chosen fields that the ISO XML, shape
''' file and CSV exports write.
''' </summary>
Public Class ISOXMLExportHelperWS

    Private Shared dataExchangeWS As DataExchangeImportExport = EndPoints.GetDataExchangeService()

    ''' <summary>
    ''' One record per field: its boundary and the rate maps of its latest recommendations by
    ''' product and year; a file name is "" where there is none.
    ''' </summary>
    Public Shared Function GetListOfJobsToExport(ByVal fieldGuids As List(Of String)) As ISOXMLExportDTO()
        Return ConnectionErrorUtil.withConnection(Function()
                                                      Dim userGuid = BBCoreWSHelper.UserGuidCheck()
                                                      Dim getResponse As ISOXMLExportListResponse = dataExchangeWS.GetISOXMLExportRecords(BBCoreWSHelper.APIKey, userGuid.ToString(), fieldGuids.ToArray())
                                                      WebService.checkResponse(getResponse)
                                                      Return getResponse.data
                                                  End Function)
    End Function

    ''' <summary>
    ''' As GetListOfJobsToExport, with each field's name, latest sample plan and zone map too.
    ''' </summary>
    Public Shared Function GetListOfShapeJobsToExport(ByVal fieldGuids As List(Of String)) As ShapeExportDTO()
        Return ConnectionErrorUtil.withConnection(Function()
                                                      Dim userGuid = BBCoreWSHelper.UserGuidCheck()
                                                      Dim getResponse As ShapeExportListResponse = dataExchangeWS.GetShapeExportRecords(BBCoreWSHelper.APIKey, userGuid.ToString(), fieldGuids.ToArray())
                                                      WebService.checkResponse(getResponse)
                                                      Return getResponse.data
                                                  End Function)
    End Function

End Class
