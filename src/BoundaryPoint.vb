''' <summary>
''' One vertex of a field boundary: latitude and longitude, and its UTM easting (GridX) and
''' northing (GridY) once they are worked out.
''' </summary>
Public Class BoundaryPoint
    Public Lat As Double
    Public Lng As Double
    Public GridX As Double
    Public GridY As Double

    Public Sub New(ByVal newLat As Double, ByVal newLng As Double)
        Lat = newLat
        Lng = newLng
    End Sub
End Class
