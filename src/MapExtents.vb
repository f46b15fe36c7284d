''' <summary>
''' Holds a rectangle as minimum and maximum X and Y values and gives the midpoint on each axis; the
''' empty constructor leaves all four values at zero.
''' </summary>
Public Class MapExtents
    Public MinX As Double
    Public MaxX As Double
    Public MinY As Double
    Public MaxY As Double

    Public Sub New(ByVal newMinX As Double, ByVal newMinY As Double, ByVal newMaxX As Double, ByVal newMaxY As Double)

        ' Set minimums and maximums
        MinX = newMinX
        MinY = newMinY
        MaxX = newMaxX
        MaxY = newMaxY

    End Sub

    Public Sub New()

        ' Nothing

    End Sub

    Public Function CenterX() As Double

        ' MinX 2 and MaxX 6 give 2 + 4 / 2 = 4.
        CenterX = MinX + ((MaxX - MinX) / 2)

    End Function

    Public Function CenterY() As Double

        CenterY = MinY + ((MaxY - MinY) / 2)

    End Function

End Class
