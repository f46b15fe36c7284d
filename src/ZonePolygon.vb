Imports NetTopologySuite.Algorithm

''' <summary>
''' One cell of a gridded zone map, in UTM metres: its outline, the grid square it came from and
''' whether a sample point lies in it.
''' </summary>
Public Class ZonePolygon
    Public points As New List(Of DoublePoint)
    Public GridRef As Point
    Public HasSamplePoint As Boolean
    ''' <summary>
    ''' Area in square metres, set by CalcSize.
    ''' </summary>
    Public Size As Double

    Public Sub AddPoint(ByVal x As Double, ByVal y As Double)
        points.Add(New DoublePoint(x, y))
    End Sub

    ''' <summary>
    ''' Shoelace area of the outline, open or closed.
    ''' </summary>
    Public Sub CalcSize()
        Dim sum As Double = 0
        For i As Integer = 0 To points.Count - 1
            Dim nextPoint As DoublePoint = points((i + 1) Mod points.Count)
            sum += points(i).X * nextPoint.Y - nextPoint.X * points(i).Y
        Next
        Size = Math.Abs(sum) / 2
    End Sub

    Public Function InPoly(ByVal x As Double, ByVal y As Double) As Boolean
        Return InRing(x, y, points.Select(Function(p) p.X).ToList(), points.Select(Function(p) p.Y).ToList())
    End Function

    ''' <summary>
    ''' Whether a position lies inside (or on the edge of) a ring of corners, open or closed.
    ''' </summary>
    Public Shared Function InRing(ByVal x As Double, ByVal y As Double, ByVal xs As IList(Of Double), ByVal ys As IList(Of Double)) As Boolean
        If xs.Count < 3 Then Return False
        Dim ring As List(Of NetTopologySuite.Geometries.Coordinate) = Enumerable.Range(0, xs.Count).Select(Function(i) New NetTopologySuite.Geometries.Coordinate(xs(i), ys(i))).ToList()
        ring.Add(ring(0))
        Return PointLocation.IsInRing(New NetTopologySuite.Geometries.Coordinate(x, y), ring.ToArray())
    End Function
End Class
