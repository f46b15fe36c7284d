' Hands out web service proxies for the BlackBox, core, recording, reporting and data exchange
' services, creating each one on its first request and keeping it in a shared field. Every later
' call returns that same object. As a result, the classes that take the recording service when
' they start up all work through one Recording instance, and settings made on it are seen by all
' of them.
Imports BlackBoxCore.BBCoreWS
Imports BlackBoxCore.BlackBoxWS
Imports BlackBoxCore.RecordingWS
Imports BlackBoxCore.ReportingWS
Imports BlackBoxCore.DataExchangeImportExportWS

Public Class EndPoints

    ''' <summary>
    ''' Each field stays Nothing until its getter is first called.
    ''' </summary>
    Private Shared BlackBoxService As BlackBox
    Private Shared BlackBoxCoreService As BBCoreWS.BlackBoxCore
    Private Shared RecordingService As Recording
    Private Shared ReportingService As Reporting
    Private Shared DataExchangeService As DataExchangeImportExport

    Public Shared Function GetBlackBoxService() As BlackBox

        If BlackBoxService Is Nothing Then
            BlackBoxService = New BlackBox()
        End If

        Return BlackBoxService

    End Function

    Public Shared Function GetBlackBoxCoreService() As BBCoreWS.BlackBoxCore
        If BlackBoxCoreService Is Nothing Then
            BlackBoxCoreService = New BBCoreWS.BlackBoxCore
        End If

        Return BlackBoxCoreService
    End Function

    Public Shared Function GetRecordingService() As Recording
        If RecordingService Is Nothing Then
            RecordingService = New Recording()
        End If

        Return RecordingService
    End Function

    Public Shared Function GetReportingService() As Reporting
        If ReportingService Is Nothing Then
            ReportingService = New Reporting()
        End If
        Return ReportingService

    End Function

    Public Shared Function GetDataExchangeService() As DataExchangeImportExport
        If DataExchangeService Is Nothing Then
            DataExchangeService = New DataExchangeImportExport()
        End If
        Return DataExchangeService
    End Function

End Class
