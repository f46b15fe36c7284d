' Stand-in for the GMap.NET map library: one layer of the map, holding polygons and markers.
Namespace GMap.NET.WindowsForms

    ''' <summary>
    ''' A named layer. The map draws its overlays in list order, each one's polygons first and
    ''' then its markers.
    ''' </summary>
    Public Class GMapOverlay
        Public Property Id As String
        Public ReadOnly Property Markers As MapItemCollection(Of GMapMarker)
        Public ReadOnly Property Polygons As MapItemCollection(Of GMapPolygon)

        ''' <summary>
        ''' The map that shows this overlay, set when it is added to the map's Overlays.
        ''' </summary>
        Friend Property Control As GMapControl

        Public Sub New()
            Me.New(String.Empty)
        End Sub

        Public Sub New(id As String)
            Me.Id = id
            Markers = New MapItemCollection(Of GMapMarker)(
                Sub(marker)
                    If marker IsNot Nothing Then marker.Overlay = Me
                    Invalidate()
                End Sub)
            Polygons = New MapItemCollection(Of GMapPolygon)(Sub(polygon) Invalidate())
        End Sub

        Friend Sub Invalidate()
            If Control IsNot Nothing Then Control.Invalidate()
        End Sub
    End Class

End Namespace
