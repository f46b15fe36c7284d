' Wraps a GMap.NET map control and draws field boundaries, contour maps, VRT maps, shape files and
' CSV data on it as overlays, while keeping one running bounding box of everything loaded. A
' subclass sets StartPos and StartZoom, calls Init to size the control, choose a tile provider and
' create the extents object, then calls InitEvents so that left-button releases raise
' MapClickEvent with the pixel, lat/lng and UTM positions. Each Add loader reads its source,
' builds polygon or marker overlays and passes its own extents to extentsCheck, which widens the
' shared MapExtents. getExtents and ZoomToExtents let callers fit the view to that box.
' ClearOverlays and ClearAllOverlays remove overlays and reset the box to zeros, which
' extentsCheck treats as not yet set.
Imports Patchwork.Libraries.PWContour.Win32
Imports Patchwork.Libraries.PWXML.Win32
Imports System.Math
Imports GMap
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms.Markers
Imports System.Drawing.Drawing2D
Imports Patchwork.Libraries.UTMConversion
Imports NetTopologySuite
Imports NetTopologySuite.Geometries
Imports GeoUK

''' <summary>
''' Base class that holds the map control and all overlay logic; subclasses can override Init.
''' </summary>
Public MustInherit Class MapBase

#Region "Public Variables"
    Public Map As New GMap.NET.WindowsForms.GMapControl
    Public ShouldCache As Boolean = False
    Public MapProvider As MapProviders = MapProviders.Google
    ''' <summary>
    ''' StartPos and StartZoom are read only in Init, so they must be set before Init runs to have
    ''' any effect.
    ''' </summary>
    Public StartPos As PointLatLng = New PointLatLng(51.722, -2.916)
    Public StartZoom As Integer = 14
#End Region

#Region "Private Variables"
    ''' <summary>
    ''' Running bounding box of loaded data, with X as longitude and Y as latitude. It stays Nothing
    ''' until Init creates it, and until then extentsCheck and ClearMapExtents do nothing and
    ''' getExtents returns Nothing.
    ''' </summary>
    Private MapExtents As MapExtents

#End Region

#Region "Public Events"
    ''' <summary>
    ''' Raised only by Map_OnMouseUp, so it fires only after InitEvents has been called, and only
    ''' for the left button.
    ''' </summary>
    Public Event MapClickEvent(ByVal mousePoint As GPoint, ByVal latLngPosition As PointLatLng, ByVal utmPoisiton As UTMPosition)
#End Region

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Right-drag pans the map, which leaves left-button releases free to be reported as clicks.
    ''' Any map type other than Roadmap gets the hybrid provider here, whatever
    ''' Settings.MappingProvider holds.
    ''' </summary>
    Public Overridable Sub Init(ByVal width As Integer, height As Integer, Optional ByVal mapType As MapType = MapType.Satellite)

        'setup the map control
        Map.Width = width
        Map.Height = height

        If (mapType = mapType.Roadmap) Then
            Map.MapProvider = BingMapProvider.Instance
        Else
            Map.MapProvider = BingHybridMapProvider.Instance
        End If
        Map.Position = StartPos
        Map.MinZoom = 3
        Map.MaxZoom = 20
        Map.Zoom = StartZoom
        Map.ShowCenter = False
        Map.CanDragMap = True
        Map.DragButton = MouseButtons.Right

        ' Creating the extents here starts the running box afresh on every call to Init.
        MapExtents = New MapExtents
    End Sub

    ''' <summary>
    ''' Must be paired with DestroyEvents. Calling it twice attaches the handler twice, and each
    ''' click is then raised twice.
    ''' </summary>
    Public Sub InitEvents()
        AddHandler Map.MouseUp, AddressOf Map_OnMouseUp
    End Sub

    ''' <summary>
    ''' Unlike Init, the satellite choice here depends on Settings.MappingProvider. Zoom and
    ''' position are not touched.
    ''' </summary>
    Public Sub UpdateMapType(mapType As MapType)

        If (mapType = mapType.Roadmap) Then
            Map.MapProvider = BingMapProvider.Instance
        Else
            If (Settings.MappingProvider = MappingProviders.Google) Then
                Map.MapProvider = GoogleChinaSatelliteMapProvider.Instance
            Else
                Map.MapProvider = BingHybridMapProvider.Instance
            End If

        End If


    End Sub

    Public Sub DestroyEvents()
        RemoveHandler Map.MouseUp, AddressOf Map_OnMouseUp
    End Sub

    Public Sub ClearAllOverlays()
        If Map.Overlays.Count > 0 Then
            ' Walks backwards by index so that each removal does not shift the overlays still to
            ' be visited.
            For i = Map.Overlays.Count - 1 To 0 Step -1
                Map.Overlays.Remove(Map.Overlays(i))
            Next
        End If

        ClearMapExtents()
    End Sub

    ''' <summary>
    ''' Matches on id prefix, not equality. ClearOverlays("Boundary") removes the "Boundary"
    ''' overlays and every "Boundary|&lt;guid&gt;" field overlay. Matches are collected first and
    ''' removed afterwards, because removing from the collection inside its own For Each would break
    ''' the enumeration.
    ''' </summary>
    Public Sub ClearOverlays(ByVal overlayName As String)
        Dim overlaysToRemove As List(Of GMapOverlay) = New List(Of GMapOverlay)

        If Map.Overlays.Count > 0 Then
            For Each overlay As GMap.NET.WindowsForms.GMapOverlay In Map.Overlays
                If Left(overlay.Id, overlayName.Length) = overlayName Then
                    overlaysToRemove.Add(overlay)
                End If
            Next

        End If

        For Each overlay As GMapOverlay In overlaysToRemove
            Me.Map.Overlays.Remove(overlay)
        Next


        ' The running extents reset even when nothing matched, so the next extentsCheck starts the
        ' box again from the next loaded item.
        ClearMapExtents()
    End Sub

    ''' <summary>
    ''' RectLatLng takes the top-left corner and then width and height. MaxY is the top latitude and
    ''' MinX the left longitude. For example, X from -3.0 to -2.5 and Y from 51.5 to 51.7 give the
    ''' corner (51.7, -3.0), width 0.5 and height 0.2.
    ''' </summary>
    Public Sub ZoomToExtents(ByVal extents As MapExtents)
        If Not extents Is Nothing Then
            Dim rect As New GMap.NET.RectLatLng(extents.MaxY, extents.MinX, extents.MaxX - extents.MinX, extents.MaxY - extents.MinY)
            Me.Map.SetZoomToFitRect(rect)
        End If
    End Sub

    ''' <summary>
    ''' With no points the fresh MapExtents comes back unchanged. Otherwise the first point seeds
    ''' all four bounds and each later point widens them.
    ''' </summary>
    Public Function FindExtentsOfPolygon(ByVal polygon As GMapPolygon) As MapExtents
        Dim points As List(Of PointLatLng) = polygon.Points
        Dim extents As MapExtents = New MapExtents
        Dim first As Boolean = True

        For Each pnt As PointLatLng In points
            If first Then
                extents.MinX = pnt.Lng
                extents.MinY = pnt.Lat
                extents.MaxX = pnt.Lng
                extents.MaxY = pnt.Lat
                first = False
            Else
                extents.MinX = Min(pnt.Lng, extents.MinX)
                extents.MinY = Min(pnt.Lat, extents.MinY)
                extents.MaxX = Max(pnt.Lng, extents.MaxX)
                extents.MaxY = Max(pnt.Lat, extents.MaxY)
            End If
        Next

        Return extents
    End Function

    ''' <summary>
    ''' Projects each vertex to UTM grid coordinates and applies the shoelace formula. The ring is
    ''' closed by repeating the first point if needed. The signed sum is halved, divided by 10000
    ''' (square metres to hectares when grid units are metres, as in UTM) and made positive so that
    ''' vertex order does not matter.
    ''' </summary>
    Public Function CalcSizeOfPolygon(ByVal polygon As GMapPolygon) As Double
        Dim points As List(Of PointLatLng) = polygon.Points
        Dim XY1 As Double
        Dim XY2 As Double
        Dim SumX As Double
        If points.Count = 0 Then
            Return 0
        Else


            Dim converter As New UTMConvert
            Dim boundary As New List(Of BoundaryPoint)

            For Each point As PointLatLng In points
                boundary.Add(New BoundaryPoint(point.Lat, point.Lng))
            Next

            If boundary.Count = 0 Then
                Return 0
            Else

                ' The zone is computed once, from the first vertex's longitude, before any point
                ' is converted.
                converter.Lon = boundary.First.Lng
                converter.CalcUTMZone()

                ' Closing the ring supplies the last-to-first edge that the pair loop below needs.
                If boundary.First.Lng <> boundary.Last.Lng Or boundary.First.Lat <> boundary.Last.Lat Then
                    boundary.Add(New BoundaryPoint(boundary.First.Lat, boundary.First.Lng))
                End If

                For Each point As BoundaryPoint In boundary
                    converter.Lon = point.Lng
                    converter.Lat = point.Lat
                    converter.LLtoUTM()
                    point.GridX = converter.UTMEasting
                    point.GridY = converter.UTMNorthing
                Next

                SumX = 0


                ' Worked example: a closed square (0,0), (100,0), (100,100), (0,100), (0,0) gives
                ' terms 0, 10000, 10000 and 0. The sum 20000 is halved to 10000 square metres,
                ' which is 1 after the division by 10000.
                For i = 0 To boundary.Count - 2
                    XY1 = boundary(i).GridX * boundary(i + 1).GridY
                    XY2 = boundary(i + 1).GridX * boundary(i).GridY
                    SumX = SumX + XY1 - XY2
                Next

                SumX = SumX / 2.0
                SumX = SumX / 10000
                ' A clockwise ring gives a negative sum, so the sign is dropped.
                If SumX < 0 Then SumX = SumX * -1
                Return SumX

            End If

        End If

    End Function

    Private Sub Map_OnMouseUp(ByVal sender As Object, ByVal eventArgs As MouseEventArgs)

        If eventArgs.Button = MouseButtons.Left Then
            ' Converts the click pixel to lat/lng using the control's current view.
            Dim latLng As PointLatLng = Map.FromLocalToLatLng(eventArgs.X, eventArgs.Y)
            Dim mousePoint As GPoint = New GPoint(eventArgs.X, eventArgs.Y)

            Dim utmPoint As UTMPosition = New UTMPosition
            ' Longitude is passed before latitude, the order this call takes.
            GPSHelper.ConvertGPSToMap(latLng.Lng, latLng.Lat, utmPoint.Easting, utmPoint.Northing)

            RaiseEvent MapClickEvent(mousePoint, latLng, utmPoint)
        End If
    End Sub

    Public Sub AddSingleMarker(ByVal point As PointLatLng, ByVal markerID As String)

        ' Removes any overlay whose id starts with markerID, and resets the running extents, so
        ' repeated calls leave one marker per id.
        ClearOverlays(markerID)

        ' The image is loaded from the program folder on each call. A missing file makes the
        ' Bitmap constructor throw.
        Dim image As Bitmap = New Bitmap(FileHelper.ProgramFolder + "spot2.png")
        Dim marker As GMarkerGoogle = New GMarkerGoogle(point, image)
        ' Shifts the image 4 pixels left and up from the point's screen position.
        marker.Offset = New System.Drawing.Point(-4, -4)
        marker.IsHitTestVisible = True
        Dim overlay As GMapOverlay = New GMapOverlay(markerID)
        overlay.Markers.Add(marker)

        Me.Map.Overlays.Add(overlay)

        Refresh()

    End Sub

    ''' <summary>
    ''' Reassigning the current position and bumping the zoom up and back down makes the control
    ''' redraw its overlays without changing what is shown.
    ''' </summary>
    Public Sub Refresh()
        Me.Map.Position = New PointLatLng(Me.Map.Position.Lat, Me.Map.Position.Lng)
        Me.Map.Zoom += 1
        Me.Map.Zoom -= 1
    End Sub

    ''' <summary>
    ''' Downloads the boundary only when no local copy exists. The answer comes from the shared
    ''' CustomerData.CurrentBoundary, not from either helper's return value, so it reflects whatever
    ''' boundary that state holds afterwards.
    ''' </summary>
    Public Function fieldHasBoundary(ByVal fieldGuid As String) As Boolean

        If Not BoundaryHelper.CheckForLocalBoundary(fieldGuid) Then
            BBCoreWSHelper.DownloadBoundaryForField(fieldGuid)
        End If

        If CustomerData.CurrentBoundary.Count > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Sub AddFieldBoundary(ByVal fieldguid As String, ByVal reposition As Boolean, ByVal clickable As Boolean, ByVal fillcolor As Color, ByVal linecolor As Color, ByVal linewidth As Integer)

        Dim fieldExists As Boolean = fieldHasBoundary(fieldguid)

        Dim extentsOfField As MapExtents = New MapExtents

        If fieldExists Then
            ' The "Boundary|" prefix lets ClearOverlays("Boundary") or ClearOverlays("Boundary|" +
            ' guid) find this overlay later.
            Dim overlay As GMapOverlay = New GMapOverlay("Boundary|" + fieldguid)

            ' The polygon's points come from CustomerData, filled by fieldHasBoundary above, not
            ' from the fieldguid argument directly.
            Dim polygon As GMapPolygon = New GMapPolygon(CustomerData.GetBoundaryAsLatLng, fieldguid)
            polygon.Fill = New SolidBrush(fillcolor)
            polygon.Stroke = New Pen(linecolor, linewidth)
            polygon.IsHitTestVisible = clickable
            overlay.Polygons.Add(polygon)

            ' Inserting at index 0 puts the boundary first in the overlay list, beneath overlays
            ' added later with Add.
            Me.Map.Overlays.Insert(0, overlay)


            If reposition Then
                ' Recentres only when the stored extents can be read. CurrentCenterY is used as
                ' latitude and CurrentCenterX as longitude. The running extents are not widened by
                ' this method.
                If BoundaryHelper.ReadExtents(fieldguid) Then

                    CustomerData.CalcCurrentCenter()

                    Me.Map.Position = New PointLatLng(CustomerData.CurrentCenterY, CustomerData.CurrentCenterX)
                End If
            End If

        End If

    End Sub
    Public Sub AddFieldBoundaryForBoundaryReport(ByVal fieldguid As String, ByVal reposition As Boolean, ByVal clickable As Boolean, ByVal fillcolor As Color, ByVal linecolor As Color, ByVal linewidth As Integer, ByVal index As Integer)

        Dim fieldExists As Boolean = fieldHasBoundary(fieldguid)

        Dim extentsOfField As MapExtents = New MapExtents

        If fieldExists Then
            Dim overlay As GMapOverlay = New GMapOverlay("Boundary|" + fieldguid)

            Dim polygon As GMapPolygon = New GMapPolygon(CustomerData.GetBoundaryAsLatLng, fieldguid)
            polygon.Fill = New SolidBrush(fillcolor)
            polygon.Stroke = New Pen(linecolor, linewidth)
            polygon.IsHitTestVisible = clickable
            overlay.Polygons.Add(polygon)

            Me.Map.Overlays.Insert(0, overlay)

            ' The index label sits at a point chosen by the NetTopologySuite overload below. Its Y
            ' is latitude and its X is longitude.
            Dim center As NetTopologySuite.Geometries.Point = FindCenterOfMapPolygon(polygon)

            Dim markeroverlay As GMapOverlay = New GMapOverlay
            Dim marker As GMarkerGoogle = New GMarkerGoogle(New GMap.NET.PointLatLng(center.Coordinate.Y, center.Coordinate.X), GMarkerGoogleType.red_pushpin)
            marker.Tag = index.ToString
            marker.ToolTipText = index.ToString
            ' Keeps the index tooltip visible without hovering, so each field's number shows on
            ' the report map.
            marker.ToolTipMode = MarkerTooltipMode.Always
            markeroverlay.Markers.Add(marker)
            ' Added at the end of the list, so the marker draws above the boundary inserted at
            ' index 0. This overlay is created without the "Boundary|" id.
            Me.Map.Overlays.Add(markeroverlay)

            If reposition Then
                If BoundaryHelper.ReadExtents(fieldguid) Then

                    CustomerData.CalcCurrentCenter()

                    Me.Map.Position = New PointLatLng(CustomerData.CurrentCenterY, CustomerData.CurrentCenterX)
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Centre of the bounding box, not of the shape. For example, longitudes -3.0 to -2.0 give
    ''' centerX = -3.0 + 1.0 / 2 = -2.5.
    ''' </summary>
    Private Shared Sub FindCenterOfMapPolygon(ByVal polygon As GMapPolygon, ByRef centerX As Double, ByRef centerY As Double)
        Dim minx, miny, maxx, maxy As Double
        FindMinMaxOfMapPolygon(polygon, minx, miny, maxx, maxy)

        centerX = minx + (maxx - minx) / 2
        centerY = miny + (maxy - miny) / 2
    End Sub


    ''' <summary>
    ''' Builds a NetTopologySuite ring from the points (X = longitude, Y = latitude) and returns the
    ''' polygon centroid when it falls inside the shape. A concave outline such as a C shape can put
    ''' the centroid outside, and then the ring's own InteriorPoint is returned instead. An empty
    ''' point list makes First throw.
    ''' </summary>
    Private Shared Function FindCenterOfMapPolygon(ByVal polygon As GMapPolygon) As NetTopologySuite.Geometries.Point
        Dim coordinates As New List(Of Coordinate)

        For Each point As PointLatLng In polygon.Points
            Dim newCoord As New Coordinate(point.Lng, point.Lat)
            coordinates.Add(newCoord)
        Next
        'check and make sure first and last point are the same
        If Not (coordinates.First.X = coordinates.Last.X AndAlso coordinates.First.Y = coordinates.Last.Y) Then
            ' A LinearRing must start and end on the same coordinate, or its constructor throws.
            coordinates.Add(coordinates.First)
        End If
        Dim lineRing As LinearRing = New LinearRing(coordinates.ToArray())
        Dim pt As NetTopologySuite.Geometries.Point = lineRing.InteriorPoint

        Dim pg As Polygon = New Polygon(lineRing)
        Dim pt1 As NetTopologySuite.Geometries.Point = pg.Centroid

        'if we cant find a good area inside boundary use interior point method
        If Not pg.Contains(pt1) Then
            Return pt
        Else
            'otherwise use the better area method
            Return pt1
        End If
    End Function

    ''' <summary>
    ''' The first point seeds all four outputs. With no points the ByRef arguments keep whatever
    ''' values the caller passed in.
    ''' </summary>
    Private Shared Sub FindMinMaxOfMapPolygon(ByVal polygon As GMapPolygon, ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double)

        For i = 0 To polygon.Points.Count - 1
            If i = 0 Then
                minx = polygon.Points(i).Lng
                miny = polygon.Points(i).Lat
                maxx = polygon.Points(i).Lng
                maxy = polygon.Points(i).Lat
            Else
                minx = Min(polygon.Points(i).Lng, minx)
                miny = Min(polygon.Points(i).Lat, miny)
                maxx = Max(polygon.Points(i).Lng, maxx)
                maxy = Max(polygon.Points(i).Lat, maxy)
            End If
        Next


    End Sub

    ''' <summary>
    ''' Makes sure the file is present locally, then reads the header and all points. The returned
    ''' extents come from the file header, not from the points drawn. If the file is missing or
    ''' fails to load, a fresh MapExtents is returned and nothing is drawn.
    ''' </summary>
    Public Function AddBoundaryMap(ByVal filename As String, ByVal transparentFill As Boolean) As MapExtents

        Dim fileExists As Boolean = WebSync.CheckLocalFileAndDownload(filename, False)
        Dim extentsOfMap As MapExtents = New MapExtents

        If fileExists Then
            ' Uses the plain "Boundary" id, which ClearOverlays("Boundary") also removes.
            Dim overlay As GMapOverlay = New GMapOverlay("Boundary")

            Dim pwXML As New PWXML
            If pwXML.LoadXMLFile(FileHelper.LocalStorage + filename) = True Then
                pwXML.ReadXMLHeaderRecord()
                pwXML.ReadWholeJob()
                Dim boundarypoints As List(Of PointLatLng) = New List(Of PointLatLng)
                For i As Long = 0 To pwXML.PWXMLPointCount - 1
                    boundarypoints.Add(New PointLatLng(pwXML.PWXMLPoints(i).Latitude,
                                        pwXML.PWXMLPoints(i).Longitude))
                Next

                Dim polygon As GMapPolygon = New GMapPolygon(boundarypoints, "Boundary")

                If transparentFill Then
                    polygon.Fill = New SolidBrush(Color.Transparent)
                Else
                    polygon.Fill = New SolidBrush(Color.LightGray)
                End If

                polygon.Stroke = New Pen(Color.Blue, 5)
                ' Not hit-testable, so clicks pass through to polygons underneath.
                polygon.IsHitTestVisible = False
                overlay.Polygons.Add(polygon)

                Me.Map.Overlays.Insert(0, overlay)
                extentsOfMap = New MapExtents(pwXML.PWXMLHeader.MinX, pwXML.PWXMLHeader.MinY, pwXML.PWXMLHeader.MaxX, pwXML.PWXMLHeader.MaxY)

                ' Widens the shared box with this file's header extents.
                extentsCheck(extentsOfMap)

            End If
        End If

        Return extentsOfMap

    End Function

    ''' <summary>
    ''' Follows the same load path as AddBoundaryMap, but the caller chooses fill, edge colour and
    ''' edge thickness.
    ''' </summary>
    Public Function AddCarbonMap(ByVal filename As String, ByVal fillColour As Color, ByVal edgeColour As Color, edgeThickness As Integer) As MapExtents

        Dim fileExists As Boolean = WebSync.CheckLocalFileAndDownload(filename, False)
        Dim extentsOfMap As MapExtents = New MapExtents

        If fileExists Then
            Dim overlay As GMapOverlay = New GMapOverlay("Boundary")

            Dim pwXML As New PWXML
            If pwXML.LoadXMLFile(FileHelper.LocalStorage + filename) = True Then
                pwXML.ReadXMLHeaderRecord()
                pwXML.ReadWholeJob()
                Dim boundarypoints As List(Of PointLatLng) = New List(Of PointLatLng)
                For i As Long = 0 To pwXML.PWXMLPointCount - 1
                    boundarypoints.Add(New PointLatLng(pwXML.PWXMLPoints(i).Latitude,
                                        pwXML.PWXMLPoints(i).Longitude))
                Next

                Dim polygon As GMapPolygon = New GMapPolygon(boundarypoints, "Boundary")
                polygon.Fill = New SolidBrush(fillColour)
                polygon.Stroke = New Pen(edgeColour, edgeThickness)
                polygon.IsHitTestVisible = False
                overlay.Polygons.Add(polygon)

                Me.Map.Overlays.Insert(0, overlay)
                extentsOfMap = New MapExtents(pwXML.PWXMLHeader.MinX, pwXML.PWXMLHeader.MinY, pwXML.PWXMLHeader.MaxX, pwXML.PWXMLHeader.MaxY)

                extentsCheck(extentsOfMap)

            End If
        End If

        Return extentsOfMap

    End Function

    ''' <summary>
    ''' Each contour polygon in the file becomes a clickable polygon in one "ContourMaps" overlay,
    ''' filled with that polygon's own colour.
    ''' </summary>
    Public Function AddContourMap(ByVal filename As String) As MapExtents
        Dim fileExists As Boolean = WebSync.CheckLocalFileAndDownload(filename, False)
        Dim extentsOfMap As MapExtents = New MapExtents

        If fileExists Then
            Dim overlay As GMapOverlay = New GMapOverlay("ContourMaps")

            Dim pwXML As New PWXML
            If pwXML.LoadXMLFile(FileHelper.LocalStorage + filename) = True Then
                pwXML.ReadXMLHeaderRecord()
                pwXML.ReadContourMapJob()
                For i = 0 To pwXML.PWXMLContourMap.PolygonCount - 1
                    Dim boundarypoints As List(Of PointLatLng) = New List(Of PointLatLng)
                    For j As Long = 0 To pwXML.PWXMLContourMap.Polygons(i).PointCount - 1
                        boundarypoints.Add(New PointLatLng(pwXML.PWXMLContourMap.Polygons(i).Points(j).Latitude,
                                            pwXML.PWXMLContourMap.Polygons(i).Points(j).Longitude))
                    Next
                    ' Prefixes "ff" as an opaque alpha byte and parses the result as hex. For
                    ' example, "ff" + "00ff00" gives 0xFF00FF00, which Convert.ToInt32 reads as
                    ' -16711936 and FromArgb turns into opaque green. A string that is not hex
                    ' makes Convert throw.
                    Dim fillcolour As Color = Color.FromArgb(Convert.ToInt32("ff" + MapHelper.CorrectColorString(pwXML.PWXMLContourMap.Polygons(i).Colour), 16))
                    Dim fillbrush As New SolidBrush(fillcolour)

                    Dim polygon As GMapPolygon = New GMapPolygon(boundarypoints, "")
                    polygon.Fill = New SolidBrush(fillcolour)
                    polygon.Stroke = New Pen(Color.Black, 1)
                    polygon.IsHitTestVisible = True
                    overlay.Polygons.Add(polygon)
                Next

                Me.Map.Overlays.Insert(0, overlay)
                extentsOfMap = New MapExtents(pwXML.PWXMLHeader.MinX, pwXML.PWXMLHeader.MinY, pwXML.PWXMLHeader.MaxX, pwXML.PWXMLHeader.MaxY)

                extentsCheck(extentsOfMap)

            End If
        End If

        Return extentsOfMap

    End Function

    ''' <summary>
    ''' Follows the same load path as AddContourMap for VRT polygons. Unlike the contour path, the
    ''' colour string is not passed through MapHelper.CorrectColorString before the "ff" alpha
    ''' prefix is added.
    ''' </summary>
    Public Function AddVRTMap(ByVal filename As String, ByVal drawGridLines As Boolean) As MapExtents

        Dim fileExists As Boolean = WebSync.CheckLocalFileAndDownload(filename, False)
        Dim extentsOfMap As MapExtents = New MapExtents

        If fileExists Then
            Dim overlay As GMapOverlay = New GMapOverlay("VRTMaps")

            Dim pwXML As New PWXML
            If pwXML.LoadXMLFile(FileHelper.LocalStorage + filename) = True Then
                pwXML.ReadXMLHeaderRecord()
                pwXML.ReadVRTPolyJob()
                For i As Integer = 0 To pwXML.PWXMLPolyVRTPolygonsCount - 1
                    Dim boundarypoints As List(Of PointLatLng) = New List(Of PointLatLng)
                    For j As Integer = 0 To pwXML.PWXMLPolyVRTPolygons(i).PointsCount - 1
                        boundarypoints.Add(New PointLatLng(pwXML.PWXMLPolyVRTPolygons(i).Points(j).Latitude,
                                            pwXML.PWXMLPolyVRTPolygons(i).Points(j).Longitude))
                    Next
                    Dim fillcolour As Color = Color.FromArgb(Convert.ToInt32("ff" + pwXML.PWXMLPolyVRTPolygons(i).Colour, 16))
                    Dim fillbrush As New SolidBrush(fillcolour)

                    Dim polygon As GMapPolygon = New GMapPolygon(boundarypoints, "")
                    polygon.Fill = New SolidBrush(fillcolour)
                    ' Without grid lines, each edge is drawn in the fill colour, so neighbouring
                    ' cells blend without visible borders.
                    If drawGridLines Then
                        polygon.Stroke = New Pen(Color.Black, 1)
                    Else
                        polygon.Stroke = New Pen(fillcolour, 1)
                    End If
                    polygon.IsHitTestVisible = True
                    overlay.Polygons.Add(polygon)
                Next

                Me.Map.Overlays.Insert(0, overlay)
                extentsOfMap = New MapExtents(pwXML.PWXMLHeader.MinX, pwXML.PWXMLHeader.MinY, pwXML.PWXMLHeader.MaxX, pwXML.PWXMLHeader.MaxY)

                extentsCheck(extentsOfMap)
            End If

        End If

        Return extentsOfMap

    End Function

    ''' <summary>
    ''' Reads the file from the path as given, with no local download step. Each shape record
    ''' becomes one or more unfilled black outlines, and the extents come from the shape-file
    ''' header.
    ''' </summary>
    Public Function AddShapeFile(ByVal shapeFilename As String) As MapExtents

        Dim extentsOfMap As New MapExtents
        Dim overlay As GMapOverlay = New GMapOverlay("ShapeFile")
        Dim shapefile As New PWShape
        Dim breakFromAll As Boolean = False

        shapefile.ReadShapeFile(shapeFilename)

        For x = 0 To shapefile.PWShapePolygons.Count - 1

            Dim boundarypoints As List(Of PointLatLng) = New List(Of PointLatLng)
            breakFromAll = False

            ' Shape-file X is longitude and Y is latitude, hence the swap into PointLatLng.
            For i = 0 To shapefile.PWShapePolygons(x).PWShapePoints.Count - 1
                boundarypoints.Add(New PointLatLng(shapefile.PWShapePolygons(x).PWShapePoints(i).PWShapeY,
                                    shapefile.PWShapePolygons(x).PWShapePoints(i).PWShapeX))
                ' For a record with several parts, reaching an index equal to a part value minus
                ' one closes the points gathered so far into their own polygon and starts a new
                ' list. For example, with 8 points and a part value of 5, points 0 to 4 form one
                ' polygon at i = 4 and points 5 to 7 form the polygon added after the loop.
                If shapefile.PWShapePolygons(x).PWShapeParts.Count > 1 Then
                    For Each part In shapefile.PWShapePolygons(x).PWShapeParts
                        If i = part - 1 Then
                            Dim partPolygon As GMapPolygon = New GMapPolygon(boundarypoints, "")
                            partPolygon.Fill = New SolidBrush(Color.Transparent)
                            partPolygon.Stroke = New Pen(Color.Black, 1)
                            partPolygon.IsHitTestVisible = False
                            overlay.Polygons.Add(partPolygon)
                            boundarypoints = New List(Of PointLatLng)
                            breakFromAll = True
                        End If
                    Next
                    If breakFromAll Then
                        ' Continue For here continues the inner point loop over i, not the outer
                        ' loop over records.
                        Continue For
                    End If
                End If
            Next


            ' Takes the record's remaining points, or all of them when it has a single part.
            Dim polygon As GMapPolygon = New GMapPolygon(boundarypoints, "")
            polygon.Fill = New SolidBrush(Color.Transparent)
            polygon.Stroke = New Pen(Color.Black, 1)
            polygon.IsHitTestVisible = False
            overlay.Polygons.Add(polygon)
        Next

        Me.Map.Overlays.Insert(0, overlay)
        extentsOfMap = New MapExtents(shapefile.PWShapeHeader.PWShapeMinX, shapefile.PWShapeHeader.PWShapeMinY, shapefile.PWShapeHeader.PWShapeMaxX, shapefile.PWShapeHeader.PWShapeMaxY)

        extentsCheck(extentsOfMap)

        Return extentsOfMap

    End Function

    ''' <summary>
    ''' Loads the file into the shared CSVData, then draws it as a boundary or as points according
    ''' to csvType. Any other type loads the data but draws nothing and returns a fresh MapExtents.
    ''' </summary>
    Public Function AddCSVFile(ByVal csvFilename As String, ByVal csvType As CSVFileType, ByVal csvtemplate As CSVImportTemplate) As MapExtents
        Dim extentsOfMap As New MapExtents

        CSVData.ImportCSVDataWithOptions(csvFilename, csvtemplate.FirstRowAsHeader)

        If csvType = CSVFileType.Boundary Then
            extentsOfMap = AddCSVBoundary(csvtemplate)
        End If

        If csvType = CSVFileType.SamplePoints Or csvType = CSVFileType.ECPointValues Or
            csvType = CSVFileType.PKPoints Or csvType = CSVFileType.pHPoints Or
            csvType = CSVFileType.EMIPointValues Or csvType = CSVFileType.YieldValues Then

            extentsOfMap = AddCSVPoints(csvtemplate)
        End If

        Return extentsOfMap
    End Function

    Private Function AddCSVBoundary(ByVal csvtemplate As CSVImportTemplate) As MapExtents
        Dim overlay As GMapOverlay = New GMapOverlay("CSVFile")
        Dim extentsOfMap As New MapExtents
        Dim first As Boolean = True
        Dim minX As Double
        Dim minY As Double
        Dim maxX As Double
        Dim maxY As Double

        Dim boundarypoints As List(Of PointLatLng) = New List(Of PointLatLng)
        For Each row As CSVRowString In CSVData.CSVDataString
            If csvtemplate.LatitudeColumn < row.Values.Count And csvtemplate.LongitudeColumn < row.Values.Count Then
                Dim point As PointLatLng
                point = New PointLatLng
                point.Lng = Convert.ToDouble(row.Values(csvtemplate.LongitudeColumn))
                point.Lat = Convert.ToDouble(row.Values(csvtemplate.LatitudeColumn))
                boundarypoints.Add(point)

                If first Then
                    minX = point.Lng
                    minY = point.Lat
                    maxX = point.Lng
                    maxY = point.Lat
                    first = False
                Else
                    minX = Math.Min(point.Lng, minX)
                    minY = Math.Min(point.Lat, minY)
                    maxX = Math.Max(point.Lng, maxX)
                    maxY = Math.Max(point.Lat, maxY)
                End If
            End If
        Next


        Dim polygon As GMapPolygon = New GMapPolygon(boundarypoints, "")
        ' Alpha 128 gives a half-transparent white fill.
        polygon.Fill = New SolidBrush(Color.FromArgb(128, 255, 255, 255))
        polygon.Stroke = New Pen(Color.Blue, 3)
        polygon.IsHitTestVisible = False
        overlay.Polygons.Add(polygon)

        Me.Map.Overlays.Insert(0, overlay)

        extentsOfMap = New MapExtents(minX, minY, maxX, maxY)

        extentsCheck(extentsOfMap)

        Return extentsOfMap
    End Function

    ''' <summary>
    ''' One marker per qualifying row, all in a single "CSVFile" overlay added on top of existing
    ''' overlays. The first row with a non-numeric coordinate ends the import: the fresh extents are
    ''' returned, and no markers from this call are added to the map.
    ''' </summary>
    Private Function AddCSVPoints(ByVal csvtemplate As CSVImportTemplate) As MapExtents
        Dim overlay As GMapOverlay = New GMapOverlay("CSVFile")
        Dim extentsOfMap As New MapExtents
        Dim first As Boolean = True
        Dim minX As Double
        Dim minY As Double
        Dim maxX As Double
        Dim maxY As Double

        Dim image As Bitmap = New Bitmap(FileHelper.ProgramFolder + "spot2.png")
        Dim boundarypoints As List(Of PointLatLng) = New List(Of PointLatLng)
        For Each row As CSVRowString In CSVData.CSVDataString
            If csvtemplate.LatitudeColumn < row.Values.Count And csvtemplate.LongitudeColumn < row.Values.Count Then
                Dim point As PointLatLng
                point = New PointLatLng
                If Not IsNumeric(row.Values(csvtemplate.LongitudeColumn)) Or Not IsNumeric(row.Values(csvtemplate.LatitudeColumn)) Then
                    Return extentsOfMap
                End If
                point.Lng = Convert.ToDouble(row.Values(csvtemplate.LongitudeColumn))
                point.Lat = Convert.ToDouble(row.Values(csvtemplate.LatitudeColumn))

                Dim marker As GMarkerGoogle = New GMarkerGoogle(point, image)
                marker.Offset = New System.Drawing.Point(-4, -4)
                marker.IsHitTestVisible = True
                overlay.Markers.Add(marker)

                If first Then
                    minX = point.Lng
                    minY = point.Lat
                    maxX = point.Lng
                    maxY = point.Lat
                    first = False
                Else
                    minX = Math.Min(point.Lng, minX)
                    minY = Math.Min(point.Lat, minY)
                    maxX = Math.Max(point.Lng, maxX)
                    maxY = Math.Max(point.Lat, maxY)
                End If
            End If
        Next

        Me.Map.Overlays.Add(overlay)

        extentsOfMap = New MapExtents(minX, minY, maxX, maxY)

        extentsCheck(extentsOfMap)

        Return extentsOfMap
    End Function

    ''' <summary>
    ''' Zeroes the values in place rather than replacing the object, so any reference already
    ''' returned by getExtents also sees the reset.
    ''' </summary>
    Private Sub ClearMapExtents()
        If Not Me.MapExtents Is Nothing Then
            Me.MapExtents.MinX = 0
            Me.MapExtents.MinY = 0
            Me.MapExtents.MaxX = 0
            Me.MapExtents.MaxY = 0
        End If
    End Sub

    ''' <summary>
    ''' A stored bound of exactly 0 counts as not yet set and is replaced by the incoming value.
    ''' Otherwise the wider of the two wins. For example, a stored MinX of 0 and an incoming -2.5
    ''' give -2.5, and a stored -3.0 and an incoming -2.5 give -3.0.
    ''' </summary>
    Friend Sub extentsCheck(extentsOfField As MapExtents)
        If Not Me.MapExtents Is Nothing Then
            Dim minX As Double = If(Me.MapExtents.MinX = 0, extentsOfField.MinX, Min(Me.MapExtents.MinX, extentsOfField.MinX))
            Dim minY As Double = If(Me.MapExtents.MinY = 0, extentsOfField.MinY, Min(Me.MapExtents.MinY, extentsOfField.MinY))
            Dim maxX As Double = If(Me.MapExtents.MaxX = 0, extentsOfField.MaxX, Max(Me.MapExtents.MaxX, extentsOfField.MaxX))
            Dim maxY As Double = If(Me.MapExtents.MaxY = 0, extentsOfField.MaxY, Max(Me.MapExtents.MaxY, extentsOfField.MaxY))

            ' Replaces the object, so a reference obtained earlier from getExtents does not see
            ' this widening.
            Me.MapExtents = New MapExtents(minX, minY, maxX, maxY)

        End If
    End Sub

    ''' <summary>
    ''' Returns the live shared object, not a copy. It is Nothing before Init.
    ''' </summary>
    Public Function getExtents() As MapExtents
        Return Me.MapExtents
    End Function
End Class
