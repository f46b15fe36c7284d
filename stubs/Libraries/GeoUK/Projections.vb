' Stand-in for the GeoUK library: the British National Grid transverse Mercator projection.
Namespace GeoUK.Projections

    ''' <summary>
    ''' A transverse Mercator projection: scale on the central meridian, true origin in degrees
    ''' and the grid coordinates of the true origin in metres.
    ''' </summary>
    Public MustInherit Class Projection
        Public ReadOnly Property ScaleFactor As Double
        Public ReadOnly Property TrueOriginLatitude As Double
        Public ReadOnly Property TrueOriginLongitude As Double
        Public ReadOnly Property TrueOriginEasting As Double
        Public ReadOnly Property TrueOriginNorthing As Double

        Protected Sub New(scaleFactor As Double, trueOriginLatitude As Double, trueOriginLongitude As Double, trueOriginEasting As Double, trueOriginNorthing As Double)
            Me.ScaleFactor = scaleFactor
            Me.TrueOriginLatitude = trueOriginLatitude
            Me.TrueOriginLongitude = trueOriginLongitude
            Me.TrueOriginEasting = trueOriginEasting
            Me.TrueOriginNorthing = trueOriginNorthing
        End Sub
    End Class

    ''' <summary>
    ''' True origin 49°N 2°W, at grid 400 km east and 100 km south of the false origin.
    ''' </summary>
    Public Class BritishNationalGrid
        Inherits Projection
        Public Sub New()
            MyBase.New(0.9996012717, 49, -2, 400000, -100000)
        End Sub
    End Class

End Namespace
