''' <summary>
''' A field as the farm boundary report lists it: its number, name and cropped size.
''' </summary>
Public Class FieldBasicBoundary
    Inherits FieldBasic

    Public Size As Double
    Public Index As Integer

    Public ReadOnly Property DisplayName As String
        Get
            Return Name
        End Get
    End Property

    Public ReadOnly Property Value As Guid
        Get
            Return Guid
        End Get
    End Property

End Class
