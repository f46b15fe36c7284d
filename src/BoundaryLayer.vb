''' <summary>
''' A boundary job of a field, as CustomerData.BoundaryLayers lists them, newest first.
''' </summary>
Public Class BoundaryLayer
    Public Filename As String
End Class
