''' <summary>
''' Plain data classes for a lime product and its rate bands. Each band holds lower and higher
''' bounds, a rate and an optional colour that defaults to empty. The product holds a list of bands
''' plus two read-only properties: display text, and the Id as a string.
''' </summary>
Public Class LimeProductsRange
    Public Lower As Double
    Public Higher As Double
    Public Rate As Double
    Public Colour As String

    Public Sub New(ByVal NewLower As Double, ByVal NewHigher As Double, ByVal NewRate As Double,
                   Optional ByVal NewColour As String = "")
        Lower = NewLower
        Higher = NewHigher
        Rate = NewRate
        Colour = NewColour

    End Sub

    Public Sub New()

    End Sub

End Class


Public Class LimeProduct
    Public Id As Long
    Public Name As String
    Public AmountPerPointOne As Single
    Public TargetPh As Single
    Public Index As Long
    Public RangeMethod As Short
    Public RangeList As New List(Of LimeProductsRange)
    Public HighestRateBeforeSeperateMap As Double
    Public CustomColours As Boolean = False

    ReadOnly Property DeviceDisplayName As String
        Get
            ' A TargetPh of 0 shows just the name; otherwise Name "Lime" with 6.5 gives "Lime
            ' (6.5)", formatted in the current culture.
            If TargetPh = 0 Then
                Return Name
            Else
                Return Name & " (" & TargetPh.ToString & ")"
            End If
        End Get
    End Property

    ReadOnly Property Value As String
        Get
            Return Id
        End Get
    End Property

End Class
