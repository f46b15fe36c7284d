''' <summary>
''' A field of the farm pH map report: its pH map and lime maps. Extents is set when the pH map is
''' drawn.
''' </summary>
Public Class FarmpHMapReport
    Public FieldGuid As Guid
    Public FieldName As String
    Public pHMapFilename As String
    Public Lime1Filename As String
    Public Lime2Filename As String
    Public TotalLime1 As Double
    Public TotalLime2 As Double
    Public Extents As MapExtents
End Class
