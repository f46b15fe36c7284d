''' <summary>
''' The pH summary records of the selected field, as BBCoreWSHelper.GetListOfPHSummaryRecordsForField
''' last read them from the server.
''' </summary>
Public Class ReportHistoryHelper
    Public Shared ReportpHList As New List(Of ReportpHHistoryRecord)
End Class
