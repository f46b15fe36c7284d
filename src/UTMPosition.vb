''' <summary>
''' A position on the UTM grid in metres, in the zone GPSHelper has fixed.
''' </summary>
Public Class UTMPosition
    Public Easting As Double
    Public Northing As Double
End Class
