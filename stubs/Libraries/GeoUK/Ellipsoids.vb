' Stand-in for the GeoUK library: the two ellipsoids the program converts between.
Namespace GeoUK.Ellipsoids

    ''' <summary>
    ''' An ellipsoid given by its semi-axes, in metres.
    ''' </summary>
    Public MustInherit Class Ellipsoid
        Public ReadOnly Property SemiMajorAxis As Double
        Public ReadOnly Property SemiMinorAxis As Double

        Protected Sub New(semiMajorAxis As Double, semiMinorAxis As Double)
            Me.SemiMajorAxis = semiMajorAxis
            Me.SemiMinorAxis = semiMinorAxis
        End Sub

        ''' <summary>
        ''' The square of the first eccentricity, (a² - b²) / a².
        ''' </summary>
        Public ReadOnly Property EccentricitySquared As Double
            Get
                Return (SemiMajorAxis ^ 2 - SemiMinorAxis ^ 2) / SemiMajorAxis ^ 2
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The GPS ellipsoid (taken as ETRS89's GRS80; they differ by 0.1 mm).
    ''' </summary>
    Public Class Wgs84
        Inherits Ellipsoid
        Public Sub New()
            MyBase.New(6378137.0, 6356752.314245)
        End Sub
    End Class

    ''' <summary>
    ''' The ellipsoid of OSGB36 and the British National Grid.
    ''' </summary>
    Public Class Airy1830
        Inherits Ellipsoid
        Public Sub New()
            MyBase.New(6377563.396, 6356256.909)
        End Sub
    End Class

End Namespace
