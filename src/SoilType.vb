''' <summary>
''' A soil type with its numeric id, GUID and type name.
''' </summary>
Public Class SoilType
    Public id As Long
    Public guid As Guid
    Public type As String
End Class
