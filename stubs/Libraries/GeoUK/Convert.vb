' Stand-in for the GeoUK library: conversions between geodetic, Cartesian and grid coordinates
' (the Ordnance Survey's transverse Mercator formulas), and System.Convert's ToInt32 and ToDouble
' for files that import GeoUK and call Convert unqualified.
Imports GeoUK.Coordinates
Imports GeoUK.Ellipsoids
Imports GeoUK.Projections

Namespace GeoUK

    Public Class Convert

        Private Const Degree As Double = Math.PI / 180

        ''' <summary>
        ''' Geodetic latitude and longitude on the ellipsoid (height 0) to Cartesian.
        ''' </summary>
        Public Shared Function ToCartesian(ellipsoid As Ellipsoid, point As LatitudeLongitude) As Cartesian
            Dim phi = point.Latitude * Degree
            Dim lambda = point.Longitude * Degree
            Dim e2 = ellipsoid.EccentricitySquared
            Dim nu = ellipsoid.SemiMajorAxis / Math.Sqrt(1 - e2 * Math.Sin(phi) ^ 2)
            Return New Cartesian(nu * Math.Cos(phi) * Math.Cos(lambda), nu * Math.Cos(phi) * Math.Sin(lambda), (1 - e2) * nu * Math.Sin(phi))
        End Function

        ''' <summary>
        ''' Grid coordinates on the projection to Cartesian on the ellipsoid.
        ''' </summary>
        Public Shared Function ToCartesian(ellipsoid As Ellipsoid, projection As Projection, point As EastingNorthing) As Cartesian
            Return ToCartesian(ellipsoid, ToLatitudeLongitude(ellipsoid, projection, point))
        End Function

        ''' <summary>
        ''' Cartesian to geodetic latitude and longitude on the ellipsoid, by iteration.
        ''' </summary>
        Public Shared Function ToLatitudeLongitude(ellipsoid As Ellipsoid, point As Cartesian) As LatitudeLongitude
            Dim e2 = ellipsoid.EccentricitySquared
            Dim p = Math.Sqrt(point.X ^ 2 + point.Y ^ 2)
            Dim phi = Math.Atan2(point.Z, p * (1 - e2))
            For i = 1 To 10
                Dim nu = ellipsoid.SemiMajorAxis / Math.Sqrt(1 - e2 * Math.Sin(phi) ^ 2)
                phi = Math.Atan2(point.Z + e2 * nu * Math.Sin(phi), p)
            Next
            Return New LatitudeLongitude(phi / Degree, Math.Atan2(point.Y, point.X) / Degree)
        End Function

        ''' <summary>
        ''' Cartesian to grid coordinates on the projection.
        ''' </summary>
        Public Shared Function ToEastingNorthing(ellipsoid As Ellipsoid, projection As Projection, point As Cartesian) As EastingNorthing
            Dim latLong = ToLatitudeLongitude(ellipsoid, point)
            Dim phi = latLong.Latitude * Degree
            Dim dLambda = (latLong.Longitude - projection.TrueOriginLongitude) * Degree
            Dim nu, rho, eta2 As Double
            RadiiOfCurvature(ellipsoid, projection, phi, nu, rho, eta2)
            Dim sinPhi = Math.Sin(phi), cosPhi = Math.Cos(phi), tan2 = Math.Tan(phi) ^ 2
            Dim i = MeridionalArc(ellipsoid, projection, phi) + projection.TrueOriginNorthing
            Dim ii = nu / 2 * sinPhi * cosPhi
            Dim iii = nu / 24 * sinPhi * cosPhi ^ 3 * (5 - tan2 + 9 * eta2)
            Dim iiia = nu / 720 * sinPhi * cosPhi ^ 5 * (61 - 58 * tan2 + tan2 ^ 2)
            Dim iv = nu * cosPhi
            Dim v = nu / 6 * cosPhi ^ 3 * (nu / rho - tan2)
            Dim vi = nu / 120 * cosPhi ^ 5 * (5 - 18 * tan2 + tan2 ^ 2 + 14 * eta2 - 58 * tan2 * eta2)
            Return New EastingNorthing(projection.TrueOriginEasting + iv * dLambda + v * dLambda ^ 3 + vi * dLambda ^ 5,
                                       i + ii * dLambda ^ 2 + iii * dLambda ^ 4 + iiia * dLambda ^ 6)
        End Function

        ''' <summary>
        ''' Grid coordinates to geodetic latitude and longitude (the inverse projection).
        ''' </summary>
        Private Shared Function ToLatitudeLongitude(ellipsoid As Ellipsoid, projection As Projection, point As EastingNorthing) As LatitudeLongitude
            Dim aF0 = ellipsoid.SemiMajorAxis * projection.ScaleFactor
            Dim phi0 = projection.TrueOriginLatitude * Degree
            Dim northing = point.Northing - projection.TrueOriginNorthing
            Dim phi = northing / aF0 + phi0
            Dim m = MeridionalArc(ellipsoid, projection, phi)
            While Math.Abs(northing - m) >= 0.00001
                phi += (northing - m) / aF0
                m = MeridionalArc(ellipsoid, projection, phi)
            End While
            Dim nu, rho, eta2 As Double
            RadiiOfCurvature(ellipsoid, projection, phi, nu, rho, eta2)
            Dim tanPhi = Math.Tan(phi), tan2 = tanPhi ^ 2, secPhi = 1 / Math.Cos(phi)
            Dim vii = tanPhi / (2 * rho * nu)
            Dim viii = tanPhi / (24 * rho * nu ^ 3) * (5 + 3 * tan2 + eta2 - 9 * tan2 * eta2)
            Dim ix = tanPhi / (720 * rho * nu ^ 5) * (61 + 90 * tan2 + 45 * tan2 ^ 2)
            Dim x = secPhi / nu
            Dim xi = secPhi / (6 * nu ^ 3) * (nu / rho + 2 * tan2)
            Dim xii = secPhi / (120 * nu ^ 5) * (5 + 28 * tan2 + 24 * tan2 ^ 2)
            Dim xiia = secPhi / (5040 * nu ^ 7) * (61 + 662 * tan2 + 1320 * tan2 ^ 2 + 720 * tan2 ^ 3)
            Dim dE = point.Easting - projection.TrueOriginEasting
            Return New LatitudeLongitude((phi - vii * dE ^ 2 + viii * dE ^ 4 - ix * dE ^ 6) / Degree,
                                         projection.TrueOriginLongitude + (x * dE - xi * dE ^ 3 + xii * dE ^ 5 - xiia * dE ^ 7) / Degree)
        End Function

        ''' <summary>
        ''' The scaled radii of curvature in the prime vertical (nu) and the meridian (rho) at
        ''' latitude phi, and eta² = nu / rho - 1.
        ''' </summary>
        Private Shared Sub RadiiOfCurvature(ellipsoid As Ellipsoid, projection As Projection, phi As Double, ByRef nu As Double, ByRef rho As Double, ByRef eta2 As Double)
            Dim e2 = ellipsoid.EccentricitySquared
            Dim aF0 = ellipsoid.SemiMajorAxis * projection.ScaleFactor
            Dim s = 1 - e2 * Math.Sin(phi) ^ 2
            nu = aF0 / Math.Sqrt(s)
            rho = aF0 * (1 - e2) / s ^ 1.5
            eta2 = nu / rho - 1
        End Sub

        ''' <summary>
        ''' The scaled meridional arc from the true origin's latitude to phi, in metres.
        ''' </summary>
        Private Shared Function MeridionalArc(ellipsoid As Ellipsoid, projection As Projection, phi As Double) As Double
            Dim a = ellipsoid.SemiMajorAxis, b = ellipsoid.SemiMinorAxis
            Dim n = (a - b) / (a + b)
            Dim phi0 = projection.TrueOriginLatitude * Degree
            Dim d = phi - phi0, s = phi + phi0
            Return b * projection.ScaleFactor * ((1 + n + 5 / 4 * n ^ 2 + 5 / 4 * n ^ 3) * d _
                - (3 * n + 3 * n ^ 2 + 21 / 8 * n ^ 3) * Math.Sin(d) * Math.Cos(s) _
                + (15 / 8 * n ^ 2 + 15 / 8 * n ^ 3) * Math.Sin(2 * d) * Math.Cos(2 * s) _
                - 35 / 24 * n ^ 3 * Math.Sin(3 * d) * Math.Cos(3 * s))
        End Function

        Public Shared Function ToInt32(value As String, fromBase As Integer) As Integer
            Return System.Convert.ToInt32(value, fromBase)
        End Function

        Public Shared Function ToDouble(value As Object) As Double
            Return System.Convert.ToDouble(value)
        End Function

    End Class

    ''' <summary>
    ''' Datum shifts by the Ordnance Survey's published seven-parameter Helmert transformation
    ''' (good to a few metres; ETRS89 is taken as WGS84).
    ''' </summary>
    Public Class Transform

        Public Shared Function Etrs89ToOsgb36(point As Cartesian) As Cartesian
            Return Helmert(point, -446.448, 125.157, -542.06, 20.4894, -0.1502, -0.247, -0.8421)
        End Function

        Public Shared Function Osgb36ToEtrs89(point As Cartesian) As Cartesian
            Return Helmert(point, 446.448, -125.157, 542.06, -20.4894, 0.1502, 0.247, 0.8421)
        End Function

        ''' <summary>
        ''' Shift in metres, scale in parts per million, rotations in arc seconds.
        ''' </summary>
        Private Shared Function Helmert(p As Cartesian, tx As Double, ty As Double, tz As Double, ppm As Double, rxSeconds As Double, rySeconds As Double, rzSeconds As Double) As Cartesian
            Dim s = 1 + ppm / 1000000.0
            Dim toRadians = Math.PI / (180 * 3600)
            Dim rx = rxSeconds * toRadians, ry = rySeconds * toRadians, rz = rzSeconds * toRadians
            Return New Cartesian(tx + s * (p.X - rz * p.Y + ry * p.Z),
                                 ty + s * (rz * p.X + p.Y - rx * p.Z),
                                 tz + s * (-ry * p.X + rx * p.Y + p.Z))
        End Function

    End Class

End Namespace
