' FieldInfo groups a field's reference point with its soil type and soil texture.
' FieldInfoReference stores a reference with coordinates. The coordinates are given either as
' separate latitude and longitude values or copied from the Lat and Lng of a GMap.NET PointLatLng.
Imports GMap.NET

Public Class FieldInfo
    Public fieldReference As FieldInfoReference
    Public soilType As SoilType
    Public soilTexture As SoilTexture
End Class

Public Class FieldInfoReference
    Public Reference As String
    Public Latitude As Double
    Public Longitude As Double

    Public Sub New()
    End Sub

    Public Sub New(ByVal newReference As String, ByVal newLatitude As Double, ByVal newLongitude As Double)
        Me.Reference = newReference
        Me.Latitude = newLatitude
        Me.Longitude = newLongitude
    End Sub

    Public Sub New(ByVal newReference As String, ByVal newPoint As PointLatLng)
        Me.Reference = newReference
        Me.Latitude = newPoint.Lat
        Me.Longitude = newPoint.Lng
    End Sub
End Class
