' Stand-in for the GMap.NET map library: a pixel position on the map control.
Namespace GMap.NET

    ''' <summary>
    ''' A point in the map control's client pixels.
    ''' </summary>
    Public Structure GPoint
        Public X As Long
        Public Y As Long

        Public Sub New(x As Long, y As Long)
            Me.X = x
            Me.Y = y
        End Sub
    End Structure

End Namespace
