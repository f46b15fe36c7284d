' Stand-in for the maker's Patchwork.Libraries.UTMConversion library: WGS84 latitude/longitude to
' UTM grid metres and back, by the transverse Mercator series (Snyder, USGS Professional Paper
' 1395). Written from the program's callers (GPSHelper, MapBase, NewBoundary, ZoneMapAsGrid).
Namespace Patchwork.Libraries.UTMConversion

    ''' <summary>
    ''' Set Lat and Lon (degrees), CalcUTMZone, then LLtoUTM gives UTMEasting and UTMNorthing in
    ''' metres. UTMtoLL goes back from UTMEasting, UTMNorthing and ZoneNumber. Callers may set
    ''' ZoneNumber themselves to keep every point in one zone. No false northing is added, so a
    ''' southern point gets a negative northing and still converts back.
    ''' </summary>
    Public Class UTMConvert
        Private Const A As Double = 6378137.0
        Private Const Flattening As Double = 1 / 298.257223563
        Private Const K0 As Double = 0.9996
        Private Const FalseEasting As Double = 500000.0
        Private Shared ReadOnly EccSq As Double = 2 * Flattening - Flattening * Flattening
        Private Shared ReadOnly EccPrimeSq As Double = EccSq / (1 - EccSq)

        Public Lat As Double
        Public Lon As Double
        Public UTMEasting As Double
        Public UTMNorthing As Double
        Public ZoneNumber As Integer
        Public UTMZone As Integer

        ''' <summary>
        ''' Sets ZoneNumber and UTMZone from Lon alone: zone 1 starts at 180° W, each zone 6° wide.
        ''' </summary>
        Public Sub CalcUTMZone()
            Dim zone As Integer = CInt(Math.Floor((Lon + 180.0) / 6.0)) + 1
            ZoneNumber = Math.Max(1, Math.Min(60, zone))
            UTMZone = ZoneNumber
        End Sub

        Private ReadOnly Property CentralMeridian As Double
            Get
                Return (ZoneNumber - 1) * 6.0 - 180.0 + 3.0
            End Get
        End Property

        Public Sub LLtoUTM()
            Dim phi As Double = Lat * Math.PI / 180.0
            Dim e4 As Double = EccSq * EccSq
            Dim e6 As Double = e4 * EccSq
            Dim n As Double = A / Math.Sqrt(1 - EccSq * Math.Sin(phi) ^ 2)
            Dim t As Double = Math.Tan(phi) ^ 2
            Dim c As Double = EccPrimeSq * Math.Cos(phi) ^ 2
            Dim aa As Double = Math.Cos(phi) * (Lon - CentralMeridian) * Math.PI / 180.0
            Dim m As Double = A * ((1 - EccSq / 4 - 3 * e4 / 64 - 5 * e6 / 256) * phi _
                - (3 * EccSq / 8 + 3 * e4 / 32 + 45 * e6 / 1024) * Math.Sin(2 * phi) _
                + (15 * e4 / 256 + 45 * e6 / 1024) * Math.Sin(4 * phi) _
                - (35 * e6 / 3072) * Math.Sin(6 * phi))

            UTMEasting = K0 * n * (aa + (1 - t + c) * aa ^ 3 / 6 _
                + (5 - 18 * t + t * t + 72 * c - 58 * EccPrimeSq) * aa ^ 5 / 120) + FalseEasting
            UTMNorthing = K0 * (m + n * Math.Tan(phi) * (aa * aa / 2 _
                + (5 - t + 9 * c + 4 * c * c) * aa ^ 4 / 24 _
                + (61 - 58 * t + t * t + 600 * c - 330 * EccPrimeSq) * aa ^ 6 / 720))
        End Sub

        Public Sub UTMtoLL()
            Dim e1 As Double = (1 - Math.Sqrt(1 - EccSq)) / (1 + Math.Sqrt(1 - EccSq))
            Dim x As Double = UTMEasting - FalseEasting
            Dim m As Double = UTMNorthing / K0
            Dim mu As Double = m / (A * (1 - EccSq / 4 - 3 * EccSq * EccSq / 64 - 5 * EccSq ^ 3 / 256))
            Dim phi1 As Double = mu + (3 * e1 / 2 - 27 * e1 ^ 3 / 32) * Math.Sin(2 * mu) _
                + (21 * e1 * e1 / 16 - 55 * e1 ^ 4 / 32) * Math.Sin(4 * mu) _
                + (151 * e1 ^ 3 / 96) * Math.Sin(6 * mu) _
                + (1097 * e1 ^ 4 / 512) * Math.Sin(8 * mu)
            Dim sin1 As Double = Math.Sin(phi1)
            Dim n1 As Double = A / Math.Sqrt(1 - EccSq * sin1 * sin1)
            Dim t1 As Double = Math.Tan(phi1) ^ 2
            Dim c1 As Double = EccPrimeSq * Math.Cos(phi1) ^ 2
            Dim r1 As Double = A * (1 - EccSq) / (1 - EccSq * sin1 * sin1) ^ 1.5
            Dim d As Double = x / (n1 * K0)

            Dim phi As Double = phi1 - (n1 * Math.Tan(phi1) / r1) * (d * d / 2 _
                - (5 + 3 * t1 + 10 * c1 - 4 * c1 * c1 - 9 * EccPrimeSq) * d ^ 4 / 24 _
                + (61 + 90 * t1 + 298 * c1 + 45 * t1 * t1 - 252 * EccPrimeSq - 3 * c1 * c1) * d ^ 6 / 720)
            Dim lambda As Double = (d - (1 + 2 * t1 + c1) * d ^ 3 / 6 _
                + (5 - 2 * c1 + 28 * t1 - 3 * c1 * c1 + 8 * EccPrimeSq + 24 * t1 * t1) * d ^ 5 / 120) / Math.Cos(phi1)

            Lat = phi * 180.0 / Math.PI
            Lon = CentralMeridian + lambda * 180.0 / Math.PI
        End Sub

    End Class

End Namespace
