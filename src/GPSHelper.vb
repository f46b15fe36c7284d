''' <summary>
''' Converts longitude and latitude to UTM map metres and back through one shared converter, and
''' does flat geometry on map coordinates. The shared CurrentUTMZone is -1 until ConvertGPSToMap
''' gets a point with both coordinates nonzero. That point's zone then serves every later conversion
''' in both directions, until ResetUTMZone clears it. ConvertMapToGPS therefore needs an earlier
''' ConvertGPSToMap to have set the zone. CalcDistance builds on the projection, and CalcHeading
''' builds on CalcSlope and CalcAngle.
''' </summary>
Public Class GPSHelper
    Const pi As Double = 3.141592653589793
    Private Shared UTMConv As New Patchwork.Libraries.UTMConversion.UTMConvert
    ''' <summary>
    ''' -1 means no zone chosen yet; ConvertGPSToMap treats 0 the same way.
    ''' </summary>
    Private Shared CurrentUTMZone As Integer = -1


    Private Shared Sub CalcUTMZone(ByVal GPSx As Double, ByVal GPSy As Double)
        UTMConv.Lon = GPSx
        UTMConv.Lat = GPSy

        UTMConv.CalcUTMZone()

        CurrentUTMZone = UTMConv.ZoneNumber

    End Sub
    Public Shared Sub ResetUTMZone()
        CurrentUTMZone = -1
    End Sub

    Public Shared Function GetUTMZone()
        Return CurrentUTMZone
    End Function
    Public Shared Sub ConvertGPSToMap(ByVal GPSx As Double, ByVal GPSy As Double, ByRef Mapx As Double, ByRef Mapy As Double)
        If CurrentUTMZone = 0 Or CurrentUTMZone = -1 Then
            ' A point with a zero longitude or latitude converts nothing and leaves Mapx and Mapy
            ' as the caller passed them.
            If GPSx <> 0 And GPSy <> 0 Then
                UTMConv.Lon = GPSx
                UTMConv.Lat = GPSy

                UTMConv.CalcUTMZone()
                CurrentUTMZone = UTMConv.UTMZone

                UTMConv.LLtoUTM()

                Mapx = UTMConv.UTMEasting
                Mapy = UTMConv.UTMNorthing
            End If
        Else
            If GPSx <> 0 And GPSy <> 0 Then
                ' Later points are projected in the first point's zone, so points near a zone edge
                ' stay in one grid.
                UTMConv.ZoneNumber = CurrentUTMZone
                UTMConv.Lon = GPSx
                UTMConv.Lat = GPSy
                UTMConv.LLtoUTM()

                Mapx = UTMConv.UTMEasting
                Mapy = UTMConv.UTMNorthing
            End If
        End If
    End Sub

    Public Shared Sub ConvertMapToGPS(ByVal Mapx As Double, ByVal Mapy As Double, ByRef GPSx As Double, ByRef GPSy As Double)
        UTMConv.ZoneNumber = CurrentUTMZone
        UTMConv.UTMEasting = Mapx
        UTMConv.UTMNorthing = Mapy
        UTMConv.UTMtoLL()

        GPSx = UTMConv.Lon
        GPSy = UTMConv.Lat

    End Sub
    Public Shared Function CalcMapDistance(ByVal startX As Double, ByVal startY As Double, ByVal endX As Double, ByVal endY As Double) As Double
        Return System.Math.Sqrt((endX - startX) ^ 2 + (endY - startY) ^ 2)
    End Function

    ''' <summary>
    ''' Takes latitude first, but ConvertGPSToMap takes longitude first. The result is in metres
    ''' unless unit names miles, feet or kilometres, in any letter case. The call can also fix
    ''' CurrentUTMZone.
    ''' </summary>
    Public Shared Function CalcDistance(ByVal lat1 As Double, ByVal lon1 As Double, ByVal lat2 As Double, ByVal lon2 As Double, ByVal unit As String) As Double
        Dim x1 As Double, y1 As Double, x2 As Double, y2 As Double

        ConvertGPSToMap(lon1, lat1, x1, y1)
        ConvertGPSToMap(lon2, lat2, x2, y2)


        Dim dist As Double = CalcMapDistance(x1, y1, x2, y2)

        If dist <> 0 Then
            Select Case UCase(unit)
                Case "MILES" : dist = dist * 0.000621371192
                Case "FEET" : dist = dist * 3.2808399
                Case "KILOMETERS" : dist = dist / 1000
            End Select
        End If


        Return dist
    End Function

    ''' <summary>
    ''' Wraps once each way: 370 gives 10 and -30 gives 330, while 360 stays 360.
    ''' </summary>
    Public Shared Function CorrectAngle(ByVal angle As Double) As Double

        If angle > 360 Then
            angle = angle - 360
        End If

        If angle < 0 Then
            angle = angle + 360
        End If

        Return angle
    End Function

    ''' <summary>
    ''' Direction is a compass bearing in degrees, with 0 along +Y and 90 along +X. From (0,0),
    ''' bearing 90 and distance 10 give about (10,0).
    ''' </summary>
    Public Shared Sub CalcOffsetPosition(ByVal StartX As Double, ByVal StartY As Double, ByRef EndX As Double, ByRef EndY As Double, ByVal direction As Double, ByVal distance As Double)
        Dim vecX As Double, vecY As Double

        vecY = System.Math.Cos(direction * pi / 180)
        vecX = System.Math.Sin(direction * pi / 180)

        EndX = StartX + vecX * distance
        EndY = StartY + vecY * distance

    End Sub

    ''' <summary>
    ''' Finds the angle in radians between two slopes using the tangent-difference formula. Returns
    ''' -999 when the lines are perpendicular, because the denominator is then zero.
    ''' </summary>
    Public Shared Function CalcAngle(ByVal ma As Double, ByVal mb As Double) As Double
        If 1.0 + mb * ma = 0 Then
            Return -999
        Else
            If ma - mb = 0 Then
                Return 0
            Else
                Return Math.Atan((mb - ma) / (1 + ma * mb))
            End If
        End If
    End Function

    ''' <summary>
    ''' A vertical segment returns -999 as its slope, and a single point returns 0.
    ''' </summary>
    Public Shared Function CalcSlope(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        If x2 - x1 = 0 And y2 - y1 <> 0 Then
            Return -999
        ElseIf y2 - y1 = 0 And x2 - x1 <> 0 Then
            Return 0
        ElseIf y2 - y1 = 0 And x2 - x1 = 0 Then
            Return 0
        Else
            CalcSlope = (y1 - y2) / (x1 - x2)
        End If
    End Function

    Public Shared Function CalcHeading(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Dim m As Double = CalcSlope(x1, y1, x2, y2)
        Dim r As Double = 0
        ' Gives the line's angle from the x-axis, turned into a bearing. For (0,0) to (1,1) the
        ' slope is 1, so d = 90 - 45 = 45.
        Dim d As Double = 90 - CalcAngle(r, m) * 180 / pi

        If d > 360 Then
            d = d - 360
        End If

        If d < 0 Then
            d = d + 360
        End If

        ' Going toward smaller X flips the bearing: (1,1) to (0,0) gives 45 + 180 = 225.
        If x1 > x2 Then
            d = d + 180
        End If

        ' A vertical segment overrides the approximate angle produced by the -999 slope.
        If x1 = x2 Then
            If y1 < y2 Then
                d = 0
            Else
                d = 180
            End If
        End If

        Return d
    End Function
End Class
