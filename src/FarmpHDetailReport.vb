''' <summary>
''' A field of the farm pH detail report.
''' </summary>
Public Class FarmpHDetailReport
    Public FieldGuid As Guid
    Public FieldName As String
End Class
