' Stand-in for the GMap.NET map library: a geographic position in degrees.
Namespace GMap.NET

    ''' <summary>
    ''' A latitude and longitude in degrees (WGS84).
    ''' </summary>
    Public Structure PointLatLng
        Public Lat As Double
        Public Lng As Double

        Public Sub New(lat As Double, lng As Double)
            Me.Lat = lat
            Me.Lng = lng
        End Sub

        Public Shared Operator =(a As PointLatLng, b As PointLatLng) As Boolean
            Return a.Lat = b.Lat AndAlso a.Lng = b.Lng
        End Operator

        Public Shared Operator <>(a As PointLatLng, b As PointLatLng) As Boolean
            Return Not a = b
        End Operator

        Public Overrides Function ToString() As String
            Return String.Format("{{Lat={0}, Lng={1}}}", Lat, Lng)
        End Function
    End Structure

End Namespace
