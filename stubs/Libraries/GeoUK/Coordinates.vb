' Stand-in for the GeoUK library (Ordnance Survey coordinates), which no registry serves here:
' the coordinate types the program's grid-reference helper passes around.
Namespace GeoUK.Coordinates

    ''' <summary>
    ''' A point on a projection, in metres.
    ''' </summary>
    Public Class EastingNorthing
        Public Property Easting As Double
        Public Property Northing As Double

        Public Sub New(easting As Double, northing As Double)
            Me.Easting = easting
            Me.Northing = northing
        End Sub
    End Class

    ''' <summary>
    ''' A point on an ellipsoid, in degrees (north and east positive).
    ''' </summary>
    Public Class LatitudeLongitude
        Public Property Latitude As Double
        Public Property Longitude As Double

        Public Sub New(latitude As Double, longitude As Double)
            Me.Latitude = latitude
            Me.Longitude = longitude
        End Sub
    End Class

    ''' <summary>
    ''' An earth-centred, earth-fixed point, in metres.
    ''' </summary>
    Public Class Cartesian
        Public Property X As Double
        Public Property Y As Double
        Public Property Z As Double

        Public Sub New(x As Double, y As Double, z As Double)
            Me.X = x
            Me.Y = y
            Me.Z = z
        End Sub
    End Class

    ''' <summary>
    ''' A British National Grid position with its Ordnance Survey map reference.
    ''' </summary>
    Public Class Osgb36
        Private ReadOnly point As EastingNorthing

        Public Sub New(point As EastingNorthing)
            Me.point = point
        End Sub

        ''' <summary>
        ''' The two 100 km square letters, then the easting and northing in metres within that
        ''' square: 651409, 313177 gives "TG 51409 13177". The letters run A to Z without I, in
        ''' 500 km squares (first letter, from S at the false origin) of 5 by 5 100 km squares.
        ''' </summary>
        Public ReadOnly Property MapReference As String
            Get
                Dim e100k As Integer = CInt(Math.Floor(point.Easting / 100000))
                Dim n100k As Integer = CInt(Math.Floor(point.Northing / 100000))
                Dim l1 As Integer = (19 - n100k) - (19 - n100k) Mod 5 + (e100k + 10) \ 5
                Dim l2 As Integer = ((19 - n100k) * 5) Mod 25 + e100k Mod 5
                If l1 > 7 Then l1 += 1
                If l2 > 7 Then l2 += 1
                Dim e As Integer = CInt(Math.Floor(point.Easting - e100k * 100000.0))
                Dim n As Integer = CInt(Math.Floor(point.Northing - n100k * 100000.0))
                Return Chr(Asc("A"c) + l1) & Chr(Asc("A"c) + l2) & " " & e.ToString("00000") & " " & n.ToString("00000")
            End Get
        End Property
    End Class

End Namespace
