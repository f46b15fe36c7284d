''' <summary>
''' The zone map being edited: its polygons and their points, numbered from 1 (element 0 of each
''' array is unused), and the edits on them.
''' </summary>
Partial Public Class ZoneMapHelper

    ''' <summary>
    ''' What a click on the map does while a zone map is edited. None and Disabled are the same
    ''' state: no edit is running, so a new one may start.
    ''' </summary>
    Public Enum EditZoneMapMode
        None
        Disabled = None
        Searching
        SplitFirstPoint
        SplitInsidePoints
        Add
        EditPolygon
    End Enum

    ''' <summary>
    ''' One zone. PolyPoints runs from 1 to PolyPointCount; a closed outline repeats its first point
    ''' last.
    ''' </summary>
    Public Structure Polygon
        Public PolyPoints() As ZoneMapPoint
        Public PolyPointCount As Long
        Public Island As Boolean
    End Structure

    ''' <summary>
    ''' A zone corner: gridx and gridy in UTM metres, gpsx longitude and gpsy latitude.
    ''' </summary>
    Public Structure ZoneMapPoint
        Public gridx As Double
        Public gridy As Double
        Public gpsx As Double
        Public gpsy As Double
    End Structure

    Public Shared Sub AddPointToPolygon(ByVal polygonnumber As Long, ByVal gridx As Double, ByVal gridy As Double, ByVal gpsx As Double, ByVal gpsy As Double)
        InsertPointIntoPolygon(gridx, gridy, gpsx, gpsy, polygonnumber, Polygons(CInt(polygonnumber)).PolyPointCount)
    End Sub

    ''' <summary>
    ''' Puts a point in just after point afterpoint, so it becomes point afterpoint + 1 and every
    ''' later point moves up one.
    ''' </summary>
    Public Shared Sub InsertPointIntoPolygon(ByVal gridx As Double, ByVal gridy As Double, ByVal gpsx As Double, ByVal gpsy As Double, ByVal polygonnumber As Long, ByVal afterpoint As Long)
        Dim p As Integer = CInt(polygonnumber)
        Polygons(p).PolyPointCount += 1
        ReDim Preserve Polygons(p).PolyPoints(CInt(Polygons(p).PolyPointCount))
        For i As Long = Polygons(p).PolyPointCount To afterpoint + 2 Step -1
            Polygons(p).PolyPoints(CInt(i)) = Polygons(p).PolyPoints(CInt(i - 1))
        Next
        Polygons(p).PolyPoints(CInt(afterpoint + 1)) = New ZoneMapPoint With {.gridx = gridx, .gridy = gridy, .gpsx = gpsx, .gpsy = gpsy}
    End Sub

    ''' <summary>
    ''' Whether a grid position lies inside the current polygon.
    ''' </summary>
    Public Shared Function InPoly(ByVal gridx As Double, ByVal gridy As Double) As Boolean
        Return InPoly(gridx, gridy, CurrentPolygon)
    End Function

    Public Shared Function InPoly(ByVal gridx As Double, ByVal gridy As Double, ByVal polygonnumber As Long) As Boolean
        Dim ring As IEnumerable(Of ZoneMapPoint) = Corners(polygonnumber)
        Return ZonePolygon.InRing(gridx, gridy, ring.Select(Function(c) c.gridx).ToList(), ring.Select(Function(c) c.gridy).ToList())
    End Function

    ''' <summary>
    ''' Points 1 to PolyPointCount of a polygon.
    ''' </summary>
    Private Shared Function Corners(ByVal polygonnumber As Long) As IEnumerable(Of ZoneMapPoint)
        Dim polygon As Polygon = Polygons(CInt(polygonnumber))
        If polygon.PolyPoints Is Nothing Then Return New ZoneMapPoint() {}
        Return polygon.PolyPoints.Skip(1).Take(CInt(polygon.PolyPointCount))
    End Function

    ''' <summary>
    ''' Finds the place on the current polygon's edge nearest a grid position: NearestPointX and
    ''' NearestPointY, its distance, and NearestPointDownStream, the point the edge starts from, so
    ''' a point put in after it lies on that edge. When no edge is within searchRadiusInM the
    ''' nearest point is 0, 0.
    ''' </summary>
    Public Shared Sub FindNearestDownstreamPointNew(ByVal gridx As Double, ByVal gridy As Double)
        NearestPointX = 0
        NearestPointY = 0
        NearestPointDistance = searchRadiusInM
        Dim points() As ZoneMapPoint = Polygons(CInt(CurrentPolygon)).PolyPoints
        Dim count As Long = Polygons(CInt(CurrentPolygon)).PolyPointCount
        ' An open outline also has the edge from its last point back to the first.
        Dim closed As Boolean = points(1).gridx = points(CInt(count)).gridx And points(1).gridy = points(CInt(count)).gridy
        Dim lastEdge As Long = If(closed, count - 1, count)
        For i As Long = 1 To lastEdge
            Dim a As ZoneMapPoint = points(CInt(i))
            Dim b As ZoneMapPoint = points(CInt(If(i = count, 1, i + 1)))
            Dim dx As Double = b.gridx - a.gridx
            Dim dy As Double = b.gridy - a.gridy
            Dim along As Double = 0
            If dx <> 0 Or dy <> 0 Then along = Math.Max(0, Math.Min(1, ((gridx - a.gridx) * dx + (gridy - a.gridy) * dy) / (dx * dx + dy * dy)))
            Dim x As Double = a.gridx + along * dx
            Dim y As Double = a.gridy + along * dy
            Dim distance As Double = CalcDistance(gridx, gridy, x, y)
            If distance <= NearestPointDistance Then
                NearestPointDistance = distance
                NearestPointX = x
                NearestPointY = y
                NearestPointDownStream = i
            End If
        Next
    End Sub

    ''' <summary>
    ''' Moves a point of a polygon to a new position, and its marker and outline on the map. The
    ''' first and last point of a closed outline are one corner, so they move together.
    ''' </summary>
    Public Shared Sub MovePoint(ByVal polygonnumber As Long, ByVal pointnumber As Long, ByVal gpsx As Double, ByVal gpsy As Double)
        Dim p As Integer = CInt(polygonnumber)
        Dim count As Long = Polygons(p).PolyPointCount
        Dim closed As Boolean = Polygons(p).PolyPoints(1).gpsx = Polygons(p).PolyPoints(CInt(count)).gpsx And Polygons(p).PolyPoints(1).gpsy = Polygons(p).PolyPoints(CInt(count)).gpsy
        Dim moved As New ZoneMapPoint With {.gpsx = gpsx, .gpsy = gpsy}
        GPSHelper.ConvertGPSToMap(gpsx, gpsy, moved.gridx, moved.gridy)

        Polygons(p).PolyPoints(CInt(pointnumber)) = moved
        ' Markers are numbered from 0 in point order, and overlay polygon N - 1 is polygon N.
        MapHelper.MoveMarkerForZoneMap(p - 1, CInt(pointnumber - 1), gpsx, gpsy)
        If closed And count > 1 And (pointnumber = 1 Or pointnumber = count) Then
            Dim linked As Long = If(pointnumber = 1, count, 1)
            Polygons(p).PolyPoints(CInt(linked)) = moved
            MapHelper.MoveLinkedPolygonPoint(p - 1, CInt(linked - 1), gpsx, gpsy)
        End If
        MapHelper.Refresh(MapHelper.MainMap)
    End Sub

End Class
