''' <summary>
''' One bar of a value histogram: the whole-unit value and how many readings fall in it.
''' </summary>
Public Class Histogram
    Public value As Double
    Public count As Integer
End Class

''' <summary>
''' The bars of one histogram, in value order.
''' </summary>
Public Class HistogramData
    Inherits List(Of Histogram)
End Class
