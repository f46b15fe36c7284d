''' <summary>
''' Holds four corner coordinates, each wrapped by the constructor in its own new DoublePoint, plus
''' a GridRef that the constructor does not set. All fields are public, so callers may reassign
''' them.
''' </summary>
Public Class SquarePoly
    Public point1 As DoublePoint
    Public point2 As DoublePoint
    Public point3 As DoublePoint
    Public point4 As DoublePoint
    Public GridRef As Point
    Public Sub New(x1 As Double, y1 As Double, x2 As Double, y2 As Double, x3 As Double, y3 As Double, x4 As Double, y4 As Double)
        point1 = New DoublePoint(x1, y1)
        point2 = New DoublePoint(x2, y2)
        point3 = New DoublePoint(x3, y3)
        point4 = New DoublePoint(x4, y4)
    End Sub
End Class
