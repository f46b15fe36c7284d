''' <summary>
''' A job of the selected field as CustomerData.Jobs holds it: one job file (boundary, sample plan,
''' zone map, VRT, scan or nutrient map) kept on the server under XMLFilename.
''' </summary>
Public Class Job
    Public Guid As String
    ''' <summary>
    ''' The job file's name without a folder; WebSync keeps its local copy in LocalStorage.
    ''' </summary>
    Public XMLFilename As String
    ''' <summary>
    ''' 0 boundary, 3 sample plan, 6 zone map, 7 VRT, 8 scan (conductivity), 9 contour map.
    ''' </summary>
    Public OperationTypeId As Integer
    Public OperationType As String
    Public LayerName As String
    Public OperatorName As String
    Public EndOfJob As Date
    ''' <summary>
    ''' Hectares.
    ''' </summary>
    Public JobSize As Double
    ''' <summary>
    ''' False when the job has been used for sampling: a sample plan with results, or a map a
    ''' summary record names.
    ''' </summary>
    Public CanIBeDeleted As Boolean = True
End Class
