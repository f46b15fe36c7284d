''' <summary>
''' A field as the farm boundary report lists it: its number, name and cropped size.
''' </summary>
Public Class FieldBasicBoundary
    Inherits FieldBasic

    Public Size As Double
    Public Index As Integer

End Class
