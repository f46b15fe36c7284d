' Stand-in for the GMap.NET map library: a filled, outlined polygon on the map.
Imports System.Drawing

Namespace GMap.NET.WindowsForms

    Public Class GMapPolygon
        Public ReadOnly Property Points As List(Of PointLatLng)
        Public Property Name As String
        Public Property Fill As Brush = New SolidBrush(Color.FromArgb(60, Color.Blue))
        Public Property Stroke As Pen = New Pen(Color.Blue, 2)

        ''' <summary>
        ''' Only these polygons raise the map's OnPolygonClick.
        ''' </summary>
        Public Property IsHitTestVisible As Boolean = True

        ''' <summary>
        ''' Keeps the given list: later changes to it show at the next redraw.
        ''' </summary>
        Public Sub New(points As List(Of PointLatLng), name As String)
            Me.Points = points
            Me.Name = name
        End Sub

        ''' <summary>
        ''' Whether the point lies inside the polygon (even-odd rule on latitude and longitude).
        ''' </summary>
        Public Function IsInside(p As PointLatLng) As Boolean
            Dim inside As Boolean = False
            Dim j As Integer = Points.Count - 1
            For i As Integer = 0 To Points.Count - 1
                Dim a As PointLatLng = Points(i)
                Dim b As PointLatLng = Points(j)
                If (a.Lat > p.Lat) <> (b.Lat > p.Lat) AndAlso
                   p.Lng < (b.Lng - a.Lng) * (p.Lat - a.Lat) / (b.Lat - a.Lat) + a.Lng Then
                    inside = Not inside
                End If
                j = i
            Next
            Return inside
        End Function
    End Class

End Namespace
