''' <summary>
''' A soil texture with its numeric id, GUID and texture name.
''' </summary>
Public Class SoilTexture
    Public id As Long
    Public guid As Guid
    Public texture As String
End Class
