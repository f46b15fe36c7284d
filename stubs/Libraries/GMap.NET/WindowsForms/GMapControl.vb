' Stand-in for the GMap.NET map control. There are no map tiles here: it draws its overlays'
' polygons, markers and tooltips over a plain background, keeps position and zoom with Web
' Mercator maths (256-pixel tiles), pans with the drag button, zooms with the wheel and raises
' the marker and polygon events.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace GMap.NET.WindowsForms

    Public Class GMapControl
        Inherits UserControl

        Private Const TileSize As Double = 256
        Private Const MaxLatitude As Double = 85.05112878

        Private _position As PointLatLng
        Private _zoom As Double = 1
        Private dragStart As Point
        Private dragCentre As WorldPoint
        Private dragging As Boolean
        Private dragged As Boolean
        Private hoverMarker As GMapMarker

        Public Event OnMarkerClick(item As GMapMarker, e As MouseEventArgs)
        Public Event OnPolygonClick(item As GMapPolygon, e As MouseEventArgs)
        Public Event OnMarkerEnter(item As GMapMarker)
        Public Event OnMarkerLeave(item As GMapMarker)

        ''' <summary>
        ''' Only stored here: no tiles are fetched or drawn for the provider, unlike GMap.NET, which
        ''' loads its map tiles.
        ''' </summary>
        Public Property MapProvider As MapProviders.GMapProvider
        Public Property MinZoom As Integer = 1
        Public Property MaxZoom As Integer = 20
        Public Property ShowCenter As Boolean
        Public Property CanDragMap As Boolean = True
        Public Property DragButton As MouseButtons = MouseButtons.Right

        ''' <summary>
        ''' Drawn in list order, so index 0 lies underneath.
        ''' </summary>
        Public ReadOnly Property Overlays As MapItemCollection(Of GMapOverlay)

        Public Sub New()
            Overlays = New MapItemCollection(Of GMapOverlay)(
                Sub(overlay)
                    If overlay IsNot Nothing Then overlay.Control = Me
                    Invalidate()
                End Sub)
            DoubleBuffered = True
            ResizeRedraw = True
            BackColor = Color.FromArgb(236, 236, 228)
        End Sub

        ''' <summary>
        ''' The geographic point at the centre of the control.
        ''' </summary>
        Public Property Position As PointLatLng
            Get
                Return _position
            End Get
            Set(value As PointLatLng)
                ' Unlike GMap.NET, which raises OnPositionChanged when the position changes, this
                ' stub has no such event, so moving the map, by code or by dragging, notifies no
                ' handler.
                _position = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Web Mercator level: the world is 256 × 2^Zoom pixels wide. Kept within MinZoom and MaxZoom.
        ''' </summary>
        Public Property Zoom As Double
            Get
                Return _zoom
            End Get
            Set(value As Double)
                ' No OnMapZoomChanged event is raised here, unlike GMap.NET, where a zoom change
                ' raises it.
                _zoom = Math.Max(MinZoom, Math.Min(MaxZoom, value))
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The area the control shows now.
        ''' </summary>
        Public ReadOnly Property ViewArea As RectLatLng
            Get
                Dim topLeft As PointLatLng = FromLocalToLatLng(0, 0)
                Dim bottomRight As PointLatLng = FromLocalToLatLng(ClientSize.Width, ClientSize.Height)
                Return New RectLatLng(topLeft.Lat, topLeft.Lng, bottomRight.Lng - topLeft.Lng, topLeft.Lat - bottomRight.Lat)
            End Get
        End Property

        Public Function FromLatLngToLocal(point As PointLatLng) As GPoint
            Dim local As PointF = ToLocal(point)
            Return New GPoint(CLng(Math.Round(local.X)), CLng(Math.Round(local.Y)))
        End Function

        Public Function FromLocalToLatLng(x As Integer, y As Integer) As PointLatLng
            Dim centre As WorldPoint = ToWorld(_position, _zoom)
            Return FromWorld(centre.X + x - ClientSize.Width / 2.0, centre.Y + y - ClientSize.Height / 2.0, _zoom)
        End Function

        ''' <summary>
        ''' Centres on the rectangle and takes the largest whole zoom level at which it fits in the
        ''' control. False when it fits at no level.
        ''' </summary>
        Public Function SetZoomToFitRect(rect As RectLatLng) As Boolean
            Dim topLeft As New PointLatLng(rect.Lat, rect.Lng)
            Dim bottomRight As New PointLatLng(rect.Lat - rect.HeightLat, rect.Lng + rect.WidthLng)
            For level As Integer = MaxZoom To MinZoom Step -1
                Dim a As WorldPoint = ToWorld(topLeft, level)
                Dim b As WorldPoint = ToWorld(bottomRight, level)
                If Math.Abs(b.X - a.X) <= ClientSize.Width AndAlso Math.Abs(b.Y - a.Y) <= ClientSize.Height Then
                    ' The centre is the midpoint in Mercator pixels, not in degrees. GMap.NET's
                    ' SetZoomToFitRect centres on the rectangle's latitude and longitude midpoint
                    ' instead, so on a tall rectangle the two centres differ in latitude.
                    Dim centre As PointLatLng = FromWorld((a.X + b.X) / 2, (a.Y + b.Y) / 2, level)
                    _position = centre
                    Zoom = level
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Fits the view to the markers of the overlays with that id. False when there are none.
        ''' </summary>
        Public Function ZoomAndCenterMarkers(overlayId As String) As Boolean
            Dim points As List(Of PointLatLng) = (From o In Overlays Where o.Id = overlayId
                                                  From m In o.Markers Select m.Position).ToList()
            If points.Count = 0 Then Return False
            Dim north As Double = points.Max(Function(p) p.Lat)
            Dim west As Double = points.Min(Function(p) p.Lng)
            Return SetZoomToFitRect(New RectLatLng(north, west, points.Max(Function(p) p.Lng) - west, north - points.Min(Function(p) p.Lat)))
        End Function

#Region "Projection"

        ''' <summary>
        ''' A pixel position on the whole world map at one zoom level (Double: at level 20 the world
        ''' is 268 million pixels wide).
        ''' </summary>
        Private Structure WorldPoint
            Public X As Double
            Public Y As Double
        End Structure

        Private Shared Function ToWorld(point As PointLatLng, level As Double) As WorldPoint
            Dim size As Double = TileSize * Math.Pow(2, level)
            Dim sinLat As Double = Math.Sin(Math.Max(-MaxLatitude, Math.Min(MaxLatitude, point.Lat)) * Math.PI / 180)
            Return New WorldPoint With {.X = (point.Lng + 180) / 360 * size,
                                        .Y = (0.5 - Math.Log((1 + sinLat) / (1 - sinLat)) / (4 * Math.PI)) * size}
        End Function

        Private Shared Function FromWorld(x As Double, y As Double, level As Double) As PointLatLng
            Dim size As Double = TileSize * Math.Pow(2, level)
            Dim n As Double = Math.PI - 2 * Math.PI * y / size
            Return New PointLatLng(Math.Atan(Math.Sinh(n)) * 180 / Math.PI, x / size * 360 - 180)
        End Function

        Private Function ToLocal(point As PointLatLng) As PointF
            Dim p As WorldPoint = ToWorld(point, _zoom)
            Dim centre As WorldPoint = ToWorld(_position, _zoom)
            Return New PointF(CSng(p.X - centre.X + ClientSize.Width / 2.0), CSng(p.Y - centre.Y + ClientSize.Height / 2.0))
        End Function

#End Region

#Region "Drawing"

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            ' Only the background colour is painted under the overlays; GMap.NET draws the
            ' provider's map tiles at this point.
            g.Clear(BackColor)
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim view As New RectangleF(0, 0, ClientSize.Width, ClientSize.Height)
            For Each overlay As GMapOverlay In Overlays
                For Each polygon As GMapPolygon In overlay.Polygons
                    DrawPolygon(g, polygon, view)
                Next
                For Each marker As GMapMarker In overlay.Markers
                    marker.OnRender(g, MarkerBounds(marker))
                Next
            Next
            For Each overlay As GMapOverlay In Overlays
                For Each marker As GMapMarker In overlay.Markers
                    If marker.ToolTipMode = MarkerTooltipMode.Always OrElse marker Is hoverMarker Then DrawToolTip(g, marker)
                Next
            Next
            If ShowCenter Then
                Dim c As New Point(ClientSize.Width \ 2, ClientSize.Height \ 2)
                g.DrawLine(Pens.Red, c.X - 5, c.Y, c.X + 5, c.Y)
                g.DrawLine(Pens.Red, c.X, c.Y - 5, c.X, c.Y + 5)
            End If
            MyBase.OnPaint(e)
        End Sub

        Private Sub DrawPolygon(g As Graphics, polygon As GMapPolygon, view As RectangleF)
            If polygon.Points.Count < 2 Then Return
            Dim points As PointF() = polygon.Points.Select(Function(p) ToLocal(p)).ToArray()
            Dim left As Single = points.Min(Function(p) p.X)
            Dim top As Single = points.Min(Function(p) p.Y)
            If Not view.IntersectsWith(RectangleF.FromLTRB(left, top, points.Max(Function(p) p.X) + 1, points.Max(Function(p) p.Y) + 1)) Then Return
            If points.Length = 2 Then
                If polygon.Stroke IsNot Nothing Then g.DrawLines(polygon.Stroke, points)
                Return
            End If
            If polygon.Fill IsNot Nothing Then g.FillPolygon(polygon.Fill, points)
            If polygon.Stroke IsNot Nothing Then g.DrawPolygon(polygon.Stroke, points)
        End Sub

        Private Sub DrawToolTip(g As Graphics, marker As GMapMarker)
            If String.IsNullOrEmpty(marker.ToolTipText) Then Return
            Dim bounds As Rectangle = MarkerBounds(marker)
            Dim textSize As SizeF = g.MeasureString(marker.ToolTipText, Font)
            Dim box As New RectangleF(bounds.Right + 2, bounds.Y, textSize.Width + 4, textSize.Height + 2)
            g.FillRectangle(Brushes.White, box)
            g.DrawRectangle(Pens.DimGray, box.X, box.Y, box.Width, box.Height)
            g.DrawString(marker.ToolTipText, Font, Brushes.Black, box.X + 2, box.Y + 1)
        End Sub

        Private Function MarkerBounds(marker As GMapMarker) As Rectangle
            Dim local As GPoint = FromLatLngToLocal(marker.Position)
            Return New Rectangle(CInt(local.X) + marker.Offset.X, CInt(local.Y) + marker.Offset.Y, marker.Size.Width, marker.Size.Height)
        End Function

#End Region

#Region "Mouse"

        ''' <summary>
        ''' The topmost clickable marker under the point, or Nothing.
        ''' </summary>
        Private Function MarkerAt(location As Point) As GMapMarker
            For i As Integer = Overlays.Count - 1 To 0 Step -1
                For j As Integer = Overlays(i).Markers.Count - 1 To 0 Step -1
                    Dim marker As GMapMarker = Overlays(i).Markers(j)
                    If marker.IsHitTestVisible AndAlso MarkerBounds(marker).Contains(location) Then Return marker
                Next
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' The topmost clickable polygon that holds the point, or Nothing.
        ''' </summary>
        Private Function PolygonAt(point As PointLatLng) As GMapPolygon
            For i As Integer = Overlays.Count - 1 To 0 Step -1
                For j As Integer = Overlays(i).Polygons.Count - 1 To 0 Step -1
                    Dim polygon As GMapPolygon = Overlays(i).Polygons(j)
                    If polygon.IsHitTestVisible AndAlso polygon.IsInside(point) Then Return polygon
                Next
            Next
            Return Nothing
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            Focus()
            If CanDragMap AndAlso e.Button = DragButton Then
                dragging = True
                dragged = False
                dragStart = e.Location
                dragCentre = ToWorld(_position, _zoom)
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            If dragging Then
                If e.Location <> dragStart Then
                    dragged = True
                    Position = FromWorld(dragCentre.X - (e.X - dragStart.X), dragCentre.Y - (e.Y - dragStart.Y), _zoom)
                End If
            Else
                Dim marker As GMapMarker = MarkerAt(e.Location)
                If marker IsNot hoverMarker Then
                    Dim left As GMapMarker = hoverMarker
                    hoverMarker = marker
                    If left IsNot Nothing Then RaiseEvent OnMarkerLeave(left)
                    If marker IsNot Nothing Then RaiseEvent OnMarkerEnter(marker)
                    Invalidate()
                End If
            End If
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            If e.Button = DragButton Then dragging = False
            MyBase.OnMouseUp(e)
        End Sub

        ''' <summary>
        ''' A click (not the end of a drag) on a clickable marker raises OnMarkerClick, else one on a
        ''' clickable polygon raises OnPolygonClick; then MouseClick follows.
        ''' </summary>
        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            If Not (dragged AndAlso e.Button = DragButton) Then
                Dim marker As GMapMarker = MarkerAt(e.Location)
                If marker IsNot Nothing Then
                    RaiseEvent OnMarkerClick(marker, e)
                Else
                    Dim polygon As GMapPolygon = PolygonAt(FromLocalToLatLng(e.X, e.Y))
                    If polygon IsNot Nothing Then RaiseEvent OnPolygonClick(polygon, e)
                End If
            End If
            MyBase.OnMouseClick(e)
        End Sub

        ''' <summary>
        ''' Zooms one level in or out, keeping the point under the mouse in place.
        ''' </summary>
        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            Dim under As PointLatLng = FromLocalToLatLng(e.X, e.Y)
            Zoom = Math.Round(_zoom) + Math.Sign(e.Delta)
            Dim p As WorldPoint = ToWorld(under, _zoom)
            Position = FromWorld(p.X - e.X + ClientSize.Width / 2.0, p.Y - e.Y + ClientSize.Height / 2.0, _zoom)
            MyBase.OnMouseWheel(e)
        End Sub

#End Region

    End Class

End Namespace
