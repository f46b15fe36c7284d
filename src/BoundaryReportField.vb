''' <summary>
''' Holds one row of the boundary report: a field's number, name and size.
''' </summary>
Public Class BoundaryReportField

    Public FieldNumber As Long
    Public FieldName As String
    Public FieldSize As Double

End Class
