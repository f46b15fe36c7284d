' Stand-in for the GMap.NET map library: the base of the map's markers, with their tooltips.
Imports System.Drawing

Namespace GMap.NET.WindowsForms

    Public Enum MarkerTooltipMode
        ''' <summary>The tooltip shows while the mouse is over the marker.</summary>
        OnMouseOver
        ''' <summary>The tooltip is always drawn, also in DrawToBitmap images.</summary>
        Always
    End Enum

    ''' <summary>
    ''' A marker drawn at a position, its top-left corner Offset pixels from that position.
    ''' </summary>
    Public MustInherit Class GMapMarker
        Private _position As PointLatLng

        Public Property Tag As Object
        Public Property Offset As Point
        Public Property Size As Size
        Public Property ToolTipText As String
        Public Property ToolTipMode As MarkerTooltipMode = MarkerTooltipMode.OnMouseOver

        ''' <summary>
        ''' Only these markers raise the map's marker click, enter and leave events.
        ''' </summary>
        Public Property IsHitTestVisible As Boolean = True

        Friend Property Overlay As GMapOverlay

        Protected Sub New(position As PointLatLng)
            _position = position
        End Sub

        ''' <summary>
        ''' Setting it moves the marker on the map.
        ''' </summary>
        Public Property Position As PointLatLng
            Get
                Return _position
            End Get
            Set(value As PointLatLng)
                _position = value
                If Overlay IsNot Nothing Then Overlay.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Draws the marker in the given rectangle of the map's client area.
        ''' </summary>
        Public MustOverride Sub OnRender(g As Graphics, bounds As Rectangle)
    End Class

End Namespace
