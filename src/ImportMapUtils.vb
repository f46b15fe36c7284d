''' <summary>
''' Draws the preview maps of the import forms: positions (longitude X, latitude Y) become metres
''' on a flat grid around a centre, and the grid is scaled so that the extents given to
''' ZoomToExtents fill the screen area, north up. Set ScreenWidth and ScreenHeight, then call
''' BuildGridWithCenterPos, ZoomToExtents and the conversions in that order.
''' </summary>
Public Class ImportMapUtils

    Public ScreenWidth As Integer
    Public ScreenHeight As Integer

    ''' <summary>
    ''' Metres in a degree of latitude.
    ''' </summary>
    Private Const MetresPerDegree As Double = 111320

    ''' <summary>
    ''' Share of the screen the zoomed extents take, leaving a margin round the drawing.
    ''' </summary>
    Private Const Fill As Double = 0.9

    Private CenterX As Double
    Private CenterY As Double
    Private MetresPerDegreeX As Double = MetresPerDegree
    Private Scale As Double = 1
    Private MiddleX As Double
    Private MiddleY As Double

    ''' <summary>
    ''' Puts the grid's origin at this position; east-west distances shrink with its latitude.
    ''' </summary>
    Public Sub BuildGridWithCenterPos(ByVal gpsX As Double, ByVal gpsY As Double)
        CenterX = gpsX
        CenterY = gpsY
        MetresPerDegreeX = MetresPerDegree * Math.Cos(gpsY * Math.PI / 180)
    End Sub

    Public Sub ConvertGPSToMap(ByVal gpsX As Double, ByVal gpsY As Double, ByRef mapX As Double, ByRef mapY As Double)
        mapX = (gpsX - CenterX) * MetresPerDegreeX
        mapY = (gpsY - CenterY) * MetresPerDegree
    End Sub

    ''' <summary>
    ''' Scales the grid so these map extents fill the screen with a margin, keeping the shape. A
    ''' single point (no extent) keeps one pixel per metre.
    ''' </summary>
    Public Sub ZoomToExtents(ByVal minX As Double, ByVal minY As Double, ByVal maxX As Double, ByVal maxY As Double)
        MiddleX = (minX + maxX) / 2
        MiddleY = (minY + maxY) / 2
        Dim width As Double = Math.Abs(maxX - minX)
        Dim height As Double = Math.Abs(maxY - minY)
        If width = 0 And height = 0 Then
            Scale = 1
        Else
            Scale = Fill * Math.Min(If(width = 0, Double.MaxValue, ScreenWidth / width), If(height = 0, Double.MaxValue, ScreenHeight / height))
        End If
    End Sub

    ''' <summary>
    ''' The pixel of a map position; the screen's Y runs downwards.
    ''' </summary>
    Public Sub ConvertMapToScreen(ByVal mapX As Double, ByVal mapY As Double, ByRef screenX As Integer, ByRef screenY As Integer)
        screenX = CInt(ScreenWidth / 2 + (mapX - MiddleX) * Scale)
        screenY = CInt(ScreenHeight / 2 - (mapY - MiddleY) * Scale)
    End Sub

End Class
