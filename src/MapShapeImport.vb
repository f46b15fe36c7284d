''' <summary>
''' The map of the shape file import step, previewing the chosen shape file.
''' </summary>
Public Class MapShapeImport
    Inherits MapBase

End Class
