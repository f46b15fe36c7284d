' Stand-in for the GMap.NET map library: a geographic rectangle and its size.
Namespace GMap.NET

    ''' <summary>
    ''' A size in degrees: height in latitude, width in longitude.
    ''' </summary>
    Public Structure SizeLatLng
        Public HeightLat As Double
        Public WidthLng As Double

        Public Sub New(heightLat As Double, widthLng As Double)
            Me.HeightLat = heightLat
            Me.WidthLng = widthLng
        End Sub
    End Structure

    ''' <summary>
    ''' A rectangle in degrees given by its top-left (north-west) corner, its width in longitude
    ''' and its height in latitude.
    ''' </summary>
    Public Structure RectLatLng
        Public Lat As Double
        Public Lng As Double
        Public WidthLng As Double
        Public HeightLat As Double

        Public Sub New(lat As Double, lng As Double, widthLng As Double, heightLat As Double)
            Me.Lat = lat
            Me.Lng = lng
            Me.WidthLng = widthLng
            Me.HeightLat = heightLat
        End Sub

        Public Sub New(location As PointLatLng, size As SizeLatLng)
            Me.New(location.Lat, location.Lng, size.WidthLng, size.HeightLat)
        End Sub

        ''' <summary>
        ''' The centre of the rectangle.
        ''' </summary>
        Public ReadOnly Property LocationMiddle As PointLatLng
            Get
                Return New PointLatLng(Lat - HeightLat / 2, Lng + WidthLng / 2)
            End Get
        End Property
    End Structure

End Namespace
