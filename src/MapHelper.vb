' Keeps four shared GMap.NET controls (a main map, a print map, a job map and a surface map) and
' builds, edits, clears and zooms the overlays drawn on them. Job files are loaded through PWXML
' and turned into overlays of polygons and markers, and each overlay carries an Id string such as
' "Boundary", "EditBoundary", "JobOverlay" or "Tracking". The clear and edit methods find overlays
' again only by that Id, so the methods that add an overlay and the ones that change or remove it
' must use the same string. Edit overlays keep marker i and polygon point i in step, and the
' Update…FromMarkers methods write marker positions back to the local job file. Trails are drawn
' as one small polygon per pair of consecutive points, built by BuildTrailLine and coloured by the
' shared ColourMapBy mode, with ShowAllPoints and FilterMapByDistance choosing which pairs appear.
' SetupMap must run before the controls are used, and most methods that change overlays reassign
' the map position afterwards to make it redraw.
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.MapProviders
Imports Patchwork.Libraries.PWXML.Win32
Imports Patchwork.Libraries.UTMConversion

''' <summary>
''' Every member is Shared, so all callers work on the same four map controls and the same mode
''' fields, and there is no per-instance state to create or pass around.
''' </summary>
Public Class MapHelper
    ''' <summary>
    ''' Centre of the job last opened for editing. The three Add…ForEdit loaders write it as the
    ''' midpoint of the job header extents, and the zone-map loader also moves the main map to it.
    ''' </summary>
    Public Shared LastCenterX As Double
    Public Shared LastCenterY As Double
    ''' <summary>
    ''' Main interactive map. Most overlays are added here, and the clear, edit, rotated-grid and
    ''' tracking methods search only this control's overlay list.
    ''' </summary>
    Public Shared MainMap As New GMapControl
    ''' <summary>
    ''' Copy of the boundaries used for the boundary report. AddFieldBoundaryOverlay adds a second
    ''' "Boundary" overlay here for each field, PrintBoundaryMap renders it to an image, and several
    ''' clear methods empty it completely.
    ''' </summary>
    Public Shared PrintMap As New GMapControl
    ''' <summary>
    ''' Job viewer map, filled by AddFileToMapForJob and by the master-record and scout loaders, and
    ''' zoomed by ZoomToMinMaxForJob.
    ''' </summary>
    Public Shared JobMap As New GMapControl
    ''' <summary>
    ''' Map for the surface grid. AddSurfaceMapGridPoints puts its markers here and
    ''' ClearBoundaryOverlaysFromSurfaceMap removes boundaries from it.
    ''' </summary>
    Public Shared SurfaceMap As New GMapControl
    ''' <summary>
    ''' Declared as Object and tested with "= True". Any value that compares equal to True turns on
    ''' the jump-distance filter in the as-applied drawing methods.
    ''' </summary>
    Public Shared FilterMapByDistance As Object = False
    ''' <summary>
    ''' When it compares equal to True, the job-map trail loaders draw every pair of points with a
    ''' non-zero position, ignoring both the switch-state rule and the distance filter.
    ''' </summary>
    Public Shared ShowAllPoints As Object = False
    ''' <summary>
    ''' Chooses how the job-map trail loaders colour each segment. AddPWXMLAsAppliedMap on the main
    ''' map does not read it and always colours by rate.
    ''' </summary>
    Public Shared ColourMapBy As ColourMapMode = ColourMapMode.TARGET_ACTUAL_RATE
    ''' <summary>
    ''' Must run once before the maps are shown. It sets the global tile access mode and gives each
    ''' of the four controls its provider, zoom range and drag behaviour.
    ''' </summary>
    Public Shared Sub SetupMap()
        ' With caching on, tiles come from the server and are kept in the cache. With it off, only
        ' the server is used and tiles already in memory are dropped, so none are reused.
        If Settings.CacheMaps = True Then
            GMaps.Instance.Mode = AccessMode.ServerAndCache
        Else
            GMaps.Instance.Mode = AccessMode.ServerOnly
            GMaps.Instance.MemoryCache.Clear()
        End If

        MainMap.MapProvider = BingHybridMapProvider.Instance
        ' Fixed starting view for the main map and the surface map. The print map and job map get
        ' their position later, either copied from the main map or taken from loaded extents.
        MainMap.Position = New PointLatLng(51.722, -2.916)
        ' Only the main map can zoom out to level 1; the other three stop at 3. All four start at
        ' zoom 14 and allow up to 20.
        MainMap.MinZoom = 1
        MainMap.MaxZoom = 20
        MainMap.Zoom = 14
        MainMap.ShowCenter = False
        MainMap.CanDragMap = True
        ' Dragging the view uses the right button, which leaves the left button free for clicking
        ' and dragging markers and polygons during edits.
        MainMap.DragButton = Windows.Forms.MouseButtons.Right

        PrintMap.MapProvider = BingHybridMapProvider.Instance
        PrintMap.MinZoom = 3
        PrintMap.MaxZoom = 20
        PrintMap.Zoom = 14
        PrintMap.ShowCenter = False
        ' The user never drags the print map. PrintBoundaryMap positions it by copying the main
        ' map's position and zoom.
        PrintMap.CanDragMap = False
        PrintMap.DragButton = Windows.Forms.MouseButtons.Right

        JobMap.MapProvider = BingHybridMapProvider.Instance
        JobMap.MinZoom = 3
        JobMap.MaxZoom = 20
        JobMap.Zoom = 14
        JobMap.ShowCenter = False
        JobMap.CanDragMap = True
        JobMap.DragButton = Windows.Forms.MouseButtons.Right

        SurfaceMap.MapProvider = BingHybridMapProvider.Instance
        SurfaceMap.Position = New PointLatLng(51.722, -2.916)
        SurfaceMap.MinZoom = 3
        SurfaceMap.MaxZoom = 20
        SurfaceMap.Zoom = 14
        SurfaceMap.ShowCenter = False
        SurfaceMap.CanDragMap = True
        SurfaceMap.DragButton = Windows.Forms.MouseButtons.Right

    End Sub
    ''' <summary>
    ''' Renders the print map's boundaries to map.png in the data folder and fills the boundary
    ''' report. Each "Boundary" overlay is numbered by its overlay index plus one, and that number
    ''' appears both on a red marker at the polygon's box centre and as FieldNumber in the report
    ''' list, so the picture and the table match. Each FieldSize comes from CalcSizeOfPolygon and is
    ''' added to BoundaryTotalSize. The total is reset here, but BoundaryFieldList is only appended
    ''' to, so a caller that reuses the report must empty that list itself.
    ''' </summary>
    Public Shared Sub PrintBoundaryMap(ByVal CustomerGuid As String, ByVal FarmGuid As String)


        ' The print map is made square, with each side 90 percent of the main map's larger side.
        ' For example, a 1000 by 600 main map gives a 900 by 900 print map. Copying position and
        ' zoom makes it show the same area.
        PrintMap.Width = CInt(Math.Max(MainMap.Width, MainMap.Height) * 0.9)
        PrintMap.Height = CInt(Math.Max(MainMap.Width, MainMap.Height) * 0.9)
        PrintMap.Position = MainMap.Position
        PrintMap.Zoom = MainMap.Zoom

        'add tiny wait to let tiles to load
        For loop_t1 As Integer = 0 To 1000
            ' Each DoEvents call lets the form handle pending messages, so these 1001 passes give
            ' the control time to fetch and paint tiles before DrawToBitmap captures it. The wait
            ' is a fixed number of passes, not a check that loading has finished.
            Application.DoEvents()
        Next

        ' The numbered markers go into one separate overlay. It is added after the loop, so it is
        ' drawn on top of every boundary.
        Dim boundaryMapOverlay As New GMapOverlay
        frmBoundaryReport.BoundaryTotalSize = 0

        ' Only overlays whose Id is exactly "Boundary" count. These are the print copies made by
        ' AddFieldBoundaryOverlay, and each holds one polygon whose Name is the field guid.
        For index As Integer = 0 To PrintMap.Overlays.Count - 1
            If PrintMap.Overlays(index).Id = "Boundary" Then
                Dim BoundaryGuid As String = PrintMap.Overlays(index).Polygons(0).Name
                ' The customer and farm indexes come from the guids passed in, while the field
                ' index is looked up from the polygon's guid. When that field is not found (-1),
                ' the field is left out of the report but still gets a numbered marker.
                Dim CustomerIndex As Long = CustomerData.GetCustomerIndexFromGuid(CustomerGuid)
                Dim FarmIndex As Long = CustomerData.GetFarmIndexFromGuid(CustomerGuid, FarmGuid)
                frmBoundaryReport.BoundaryFarmName = CustomerData.Customers(CustomerIndex).Farms(FarmIndex).Name

                Dim FieldIndex As Long = CustomerData.GetFieldIndexFromGuid(BoundaryGuid)

                If FieldIndex <> -1 Then
                    Dim boundaryReportField As New BoundaryReportField
                    boundaryReportField.FieldNumber = index + 1
                    boundaryReportField.FieldName = CustomerData.Customers(CustomerIndex).Farms(FarmIndex).Fields(FieldIndex).Name
                    boundaryReportField.FieldSize = CalcSizeOfPolygon(PrintMap.Overlays(index).Polygons(0))
                    frmBoundaryReport.BoundaryTotalSize += boundaryReportField.FieldSize
                    frmBoundaryReport.BoundaryFieldList.Add(boundaryReportField)
                End If

                Dim centerX As Double
                Dim centerY As Double
                ' The marker goes at the middle of the polygon's bounding box, not at its area
                ' centroid, so for an L-shaped field it can fall outside the field itself.
                FindCenterOfMapPolygon(PrintMap.Overlays(index).Polygons(0), centerX, centerY)
                ' PointLatLng takes latitude first, so centerY (latitude) is passed before centerX
                ' (longitude).
                Dim marker As New GMarkerGoogle(New PointLatLng(centerY, centerX), GMarkerGoogleType.red_big_stop)
                marker.Tag = index.ToString() + 1
                ' The tooltip shows the same 1-based number as FieldNumber, so overlay index 0
                ' shows "1".
                marker.ToolTipText = CStr(CType(index.ToString(), Double) + 1)
                ' Always mode keeps the number drawn without hovering, which is needed for it to
                ' appear in the captured image.
                marker.ToolTipMode = MarkerTooltipMode.Always
                boundaryMapOverlay.Markers.Add(marker)

            End If
        Next

        PrintMap.Overlays.Add(boundaryMapOverlay)
        ' Asks the control to redraw with the marker overlay before its surface is copied into the
        ' bitmap.
        PrintMap.Update()


        ' The bitmap is the same size as the control, so DrawToBitmap copies the whole visible map
        ' area into it.
        Dim bm As New Bitmap(PrintMap.Width, PrintMap.Height)
        Dim r As New Rectangle(0, 0, PrintMap.Width, PrintMap.Height)
        PrintMap.DrawToBitmap(bm, r)

        ' Any old map.png is deleted first so the save writes a fresh file. A failure while
        ' deleting or saving is caught and ignored, which leaves no image and reports no error to
        ' the caller.
        Try
            FileHelper.DeleteFile(FileHelper.DataFolder + "map.png")
            bm.Save(FileHelper.DataFolder + "map.png")
        Catch ex As Exception

        End Try
        ' The bitmap is disposed whether or not the save worked, because the exception was already
        ' handled above.
        bm.Dispose()

    End Sub

    ''' <summary>
    ''' Gives the centre of the polygon's bounding box, with X as longitude and Y as latitude. For
    ''' example, longitudes -3.0 to -2.8 and latitudes 51.70 to 51.74 give the centre (-2.9, 51.72).
    ''' </summary>
    Private Shared Sub FindCenterOfMapPolygon(ByVal polygon As GMapPolygon, ByRef centerX As Double, ByRef centerY As Double)
        Dim minx As Double
        Dim miny As Double
        Dim maxx As Double
        Dim maxy As Double
        FindMinMaxOfMapPolygon(polygon, minx, miny, maxx, maxy)
        centerX = minx + ((maxx - minx) / 2)
        centerY = miny + ((maxy - miny) / 2)
    End Sub

    ''' <summary>
    ''' Does the same midpoint calculation as FindCenterOfMapPolygon, but over the combined box of
    ''' every "Boundary" overlay on the print map.
    ''' </summary>
    Private Shared Sub FindCenterOfPrintMap(ByRef centerX As Double, ByRef centerY As Double)
        Dim minx As Double
        Dim miny As Double
        Dim maxx As Double
        Dim maxy As Double
        FindMinMaxOfAllBoundaryInPrintMap(minx, miny, maxx, maxy)
        centerX = minx + ((maxx - minx) / 2)
        centerY = miny + ((maxy - miny) / 2)
    End Sub

    ''' <summary>
    ''' Merges the bounding boxes of all "Boundary" overlays on the print map into one box. The
    ''' outputs are seeded by the boundary overlay at index 0 and widened with Min and Max by each
    ''' later one, so the result assumes a boundary overlay is first in the list.
    ''' </summary>
    Private Shared Sub FindMinMaxOfAllBoundaryInPrintMap(ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double)
        Dim localminx As Double
        Dim localminy As Double
        Dim localmaxx As Double
        Dim localmaxy As Double

        For index As Integer = 0 To PrintMap.Overlays.Count - 1
            If PrintMap.Overlays(index).Id = "Boundary" Then
                FindMinMaxOfMapPolygon(PrintMap.Overlays(index).Polygons(0), localminx, localminy, localmaxx, localmaxy)
                If index = 0 Then
                    minx = localminx
                    miny = localminy
                    maxx = localmaxx
                    maxy = localmaxy
                Else
                    minx = Math.Min(localminx, minx)
                    miny = Math.Min(localminy, miny)
                    maxx = Math.Max(localmaxx, maxx)
                    maxy = Math.Max(localmaxy, maxy)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds the same combined box as FindMinMaxOfAllBoundaryInPrintMap, but returns it as a
    ''' RectLatLng. The rectangle is made from the minimum latitude and longitude, with the
    ''' longitude span as its width and the latitude span as its height.
    ''' </summary>
    Private Shared Function FindMinMaxOfAllBoundaryInPrintMapAsRect() As RectLatLng

        Dim minx As Double
        Dim miny As Double
        Dim maxx As Double
        Dim maxy As Double
        Dim localminx As Double
        Dim localminy As Double
        Dim localmaxx As Double
        Dim localmaxy As Double

        For index As Integer = 0 To PrintMap.Overlays.Count - 1
            If PrintMap.Overlays(index).Id = "Boundary" Then
                FindMinMaxOfMapPolygon(PrintMap.Overlays(index).Polygons(0), localminx, localminy, localmaxx, localmaxy)
                If index = 0 Then
                    minx = localminx
                    miny = localminy
                    maxx = localmaxx
                    maxy = localmaxy
                Else
                    minx = Math.Min(localminx, minx)
                    miny = Math.Min(localminy, miny)
                    maxx = Math.Max(localmaxx, maxx)
                    maxy = Math.Max(localmaxy, maxy)
                End If
            End If
        Next

        Return New RectLatLng(miny,
                              minx,
                              maxx - minx,
                              maxy - miny)

    End Function

    ''' <summary>
    ''' Scans the polygon's points once. The first point seeds all four bounds, and each later point
    ''' can only widen them. X is longitude and Y is latitude, and with no points the ByRef outputs
    ''' keep the values they came in with.
    ''' </summary>
    Private Shared Sub FindMinMaxOfMapPolygon(ByVal polygon As GMapPolygon, ByRef minx As Double, ByRef miny As Double, ByRef maxx As Double, ByRef maxy As Double)
        For index As Integer = 0 To polygon.Points.Count - 1
            If index = 0 Then
                minx = polygon.Points(index).Lng
                miny = polygon.Points(index).Lat
                maxx = polygon.Points(index).Lng
                maxy = polygon.Points(index).Lat
            Else
                minx = Math.Min(polygon.Points(index).Lng, minx)
                miny = Math.Min(polygon.Points(index).Lat, miny)
                maxx = Math.Max(polygon.Points(index).Lng, maxx)
                maxy = Math.Max(polygon.Points(index).Lat, maxy)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the polygon's area in hectares, or -1 when it has no points. The points are
    ''' projected to UTM easting and northing in metres, the ring is closed if needed, and the
    ''' cross-sum (shoelace) formula gives square metres, which are divided by 10,000. Example: a
    ''' 100 m square traced (0,0),(100,0),(100,100),(0,100),(0,0) gives cross terms 0 + 10000 +
    ''' 10000 + 0 = 20000. Halving that gives 10,000 m², which is 1 hectare.
    ''' </summary>
    Public Shared Function CalcSizeOfPolygon(ByVal polygon As GMapPolygon) As Double

        Dim NewUTM As New UTMConvert
        Dim thepoints As New List(Of BoundaryPoint)
        If polygon.Points.Count = 0 Then
            Return -1
        End If

        For index As Integer = 0 To polygon.Points.Count - 1
            Dim TmpPoint As New BoundaryPoint(polygon.Points(index).Lat, polygon.Points(index).Lng)
            thepoints.Add(TmpPoint)
        Next

        ' The UTM zone is set here from the first point's longitude, before the conversion loop.
        ' After this, the loop changes only Lat and Lon.
        NewUTM.Lon = thepoints(0).Lng
        NewUTM.CalcUTMZone()

        ' When the ring is open, the first point is appended again. This makes the cross-sum
        ' include the closing edge from the last point back to the first; without it, that edge's
        ' term would be missing from the area.
        If (thepoints(0).Lng <> thepoints(thepoints.Count - 1).Lng) Or (thepoints(0).Lat <> thepoints(thepoints.Count - 1).Lat) Then
            'Boundary is open first and last point are not the same
            thepoints.Add(New BoundaryPoint(thepoints(0).Lat, thepoints(0).Lng))
        End If

        For index As Integer = 0 To thepoints.Count - 1
            NewUTM.Lon = thepoints(index).Lng
            NewUTM.Lat = thepoints(index).Lat
            NewUTM.LLtoUTM()
            thepoints(index).GridX = NewUTM.UTMEasting ' easting
            thepoints(index).GridY = NewUTM.UTMNorthing ' northing
        Next

        'calculate boundary area - CrossSum method
        Dim ars As Double = 0
        Dim tmp1 As Double
        Dim tmp2 As Double

        ' The loop stops at Count - 2 because each step pairs point i with point i+1. The closing
        ' point added above supplies the last edge.
        For index As Integer = 0 To thepoints.Count - 2

            tmp1 = (thepoints(index).GridX * thepoints(index + 1).GridY)
            tmp2 = (thepoints(index + 1).GridX * thepoints(index).GridY)
            ars = ars + (tmp1 - tmp2)

        Next
        ' Halving the cross-sum gives square metres, and dividing by 10,000 turns that into
        ' hectares.
        ars = ars / 2 / 10000

        ' The sign of the cross-sum depends only on whether the points run clockwise or
        ' anticlockwise. Taking the absolute value makes both directions give the same area.
        If ars < 0 Then ars = ars * -1

        Return ars

    End Function


    ''' <summary>
    ''' Reassigns the control's current position to itself. This class uses that as its way to make
    ''' a map redraw after its overlays change, and many methods repeat the same statement inline.
    ''' </summary>
    Public Shared Sub Refresh(ByVal map As GMapControl)
        map.Position = New PointLatLng(map.Position.Lat, map.Position.Lng)
    End Sub

    ''' <summary>
    ''' Removes every overlay from the main map. It walks from the last index down so that each
    ''' RemoveAt leaves the indexes still to be visited unchanged.
    ''' </summary>
    Public Shared Sub ClearAllOverlays()
        If MainMap.Overlays.Count > 0 Then
            For index As Integer = MainMap.Overlays.Count - 1 To 0 Step -1
                MainMap.Overlays.RemoveAt(index)
            Next
        End If

        Refresh(MainMap)

    End Sub
    ''' <summary>
    ''' Removes the main-map overlay at the given index. The value -1, which FindLayerByName returns
    ''' when nothing matches, is ignored.
    ''' </summary>
    Public Shared Sub ClearSelectedOverlay(ByVal overlayIndex As Short)

        If Not overlayIndex = -1 Then
            MainMap.Overlays.RemoveAt(overlayIndex)
            Refresh(MainMap)
        End If

    End Sub
    ''' <summary>
    ''' Removes every main-map overlay whose Id starts with "Boundary". That covers both the plain
    ''' "Boundary" Id and the "Boundary|guid" Ids from AddFieldBoundaryOverlay. It then empties the
    ''' print map, so the boundary copies and numbered markers there go too.
    ''' </summary>
    Public Shared Sub ClearBoundaryOverlays()

        If MainMap.Overlays.Count > 0 Then
            For index As Integer = MainMap.Overlays.Count - 1 To 0 Step -1
                If Left(MainMap.Overlays(index).Id, 8) = "Boundary" Then
                    MainMap.Overlays.RemoveAt(index)
                End If
            Next
        End If

        PrintMap.Overlays.Clear()

    End Sub
    ''' <summary>
    ''' Removes "PointJob" overlays from the main map. Like the boundary and zone-map clears, it
    ''' also empties the whole print map.
    ''' </summary>
    Public Shared Sub ClearPointJobOverlays()

        If MainMap.Overlays.Count > 0 Then
            For index As Integer = MainMap.Overlays.Count - 1 To 0 Step -1
                If MainMap.Overlays(index).Id = "PointJob" Then
                    MainMap.Overlays.RemoveAt(index)
                End If
            Next
        End If

        PrintMap.Overlays.Clear()

    End Sub

    ''' <summary>
    ''' Removes the read-only "ZoneMap" overlays made by AddPWXMLZoneMap from the main map, then
    ''' empties the print map.
    ''' </summary>
    Public Shared Sub ClearZoneMapOverlays()

        If MainMap.Overlays.Count > 0 Then
            For index As Integer = MainMap.Overlays.Count - 1 To 0 Step -1
                If MainMap.Overlays(index).Id = "ZoneMap" Then
                    MainMap.Overlays.RemoveAt(index)
                End If
            Next
        End If

        PrintMap.Overlays.Clear()

    End Sub

    ''' <summary>
    ''' Works on the surface map and matches only the exact Id "Boundary", so any overlay there
    ''' whose Id merely starts with "Boundary" is kept.
    ''' </summary>
    Public Shared Sub ClearBoundaryOverlaysFromSurfaceMap()

        If SurfaceMap.Overlays.Count > 0 Then
            For index As Integer = SurfaceMap.Overlays.Count - 1 To 0 Step -1
                If SurfaceMap.Overlays(index).Id = "Boundary" Then
                    SurfaceMap.Overlays.RemoveAt(index)
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Removes the boundary edit overlay built by AddFieldBoundaryOverlayFromLocalJobFileForEdit.
    ''' The print map is left alone and no redraw is triggered.
    ''' </summary>
    Public Shared Sub ClearEditBoundaryOverlay()

        If MainMap.Overlays.Count > 0 Then
            For index As Integer = MainMap.Overlays.Count - 1 To 0 Step -1
                If MainMap.Overlays(index).Id = "EditBoundary" Then
                    MainMap.Overlays.RemoveAt(index)
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Removes the point-job edit overlay without forcing a redraw, so callers that need the map
    ''' updated straight away must trigger one.
    ''' </summary>
    Public Shared Sub ClearEditPointJobOverlay()

        If MainMap.Overlays.Count > 0 Then
            For index As Integer = MainMap.Overlays.Count - 1 To 0 Step -1
                If MainMap.Overlays(index).Id = "EditPointJob" Then
                    MainMap.Overlays.RemoveAt(index)
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Removes the zone-map edit overlay, including any split or edit markers that were added to
    ''' it.
    ''' </summary>
    Public Shared Sub ClearEditZoneMapOverlay()

        If MainMap.Overlays.Count > 0 Then
            For index As Integer = MainMap.Overlays.Count - 1 To 0 Step -1
                If MainMap.Overlays(index).Id = "EditZoneMap" Then
                    MainMap.Overlays.RemoveAt(index)
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Removes the markers of a boundary being drawn. UpdateNewBoundary calls this before it
    ''' rebuilds them.
    ''' </summary>
    Public Shared Sub ClearNewBoundaryOverlay()

        If MainMap.Overlays.Count > 0 Then
            For index As Integer = MainMap.Overlays.Count - 1 To 0 Step -1
                If MainMap.Overlays(index).Id = "NewBoundary" Then
                    MainMap.Overlays.RemoveAt(index)
                End If
            Next
        End If

    End Sub
    ''' <summary>
    ''' Clears everything a loaded job can leave on the main map: "JobOverlay", "PointJob",
    ''' "ZoneMap" and every Id starting with "Boundary". Edit overlays, tracking and rotated-grid
    ''' layers stay.
    ''' </summary>
    Public Shared Sub ClearSingleJobOverlay()

        If MainMap.Overlays.Count > 0 Then
            For index As Integer = MainMap.Overlays.Count - 1 To 0 Step -1
                If MainMap.Overlays(index).Id = "JobOverlay" Or MainMap.Overlays(index).Id = "PointJob" Or Left(MainMap.Overlays(index).Id, 8) = "Boundary" Or MainMap.Overlays(index).Id = "ZoneMap" Then
                    MainMap.Overlays.RemoveAt(index)
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Job-map counterpart that removes only "JobOverlay" layers. A point job loaded onto the job
    ''' map uses the Id "PointJob", so it stays.
    ''' </summary>
    Public Shared Sub ClearSingleJobOverlayForJob()

        If JobMap.Overlays.Count > 0 Then
            For index As Integer = JobMap.Overlays.Count - 1 To 0 Step -1
                If JobMap.Overlays(index).Id = "JobOverlay" Then
                    JobMap.Overlays.RemoveAt(index)
                End If
            Next
        End If

    End Sub


    ''' <summary>
    ''' Removes the rotated-grid line, its sample markers and its zone polygons, then forces a
    ''' redraw.
    ''' </summary>
    Public Shared Sub ClearRotatedGridOverlay()

        If MainMap.Overlays.Count > 0 Then
            For index As Integer = MainMap.Overlays.Count - 1 To 0 Step -1
                If MainMap.Overlays(index).Id = "RotatedGrid" Or MainMap.Overlays(index).Id = "RotatedGridSamples" Or MainMap.Overlays(index).Id = "RotatedGridZoneMap" Then
                    MainMap.Overlays.RemoveAt(index)
                End If
            Next
        End If

        Refresh(MainMap)

    End Sub

    ''' <summary>
    ''' Loads a boundary job file, fetching it first if it is not local, into an "EditBoundary"
    ''' overlay. The overlay has one hit-testable marker per point and an outline polygon. Marker i
    ''' and polygon point i come from the same file point, and UpdateBoundaryPoint and
    ''' UpdateLocalFieldBoundaryFileFromMarkers rely on that index match. Nothing is added if the
    ''' file check or the load fails.
    ''' </summary>
    Public Shared Sub AddFieldBoundaryOverlayFromLocalJobFileForEdit(ByVal XMLFilename As String)

        If WebSync.CheckLocalFileAndDownload(XMLFilename, False) Then

            Dim JobToEdit As New PWXML()

            If JobToEdit.LoadXMLFile(FileHelper.LocalStorage + XMLFilename) Then

                JobToEdit.ReadBoundaryJob()
                ' The centre is the midpoint of the header extents; for example, MinX 2.0 and MaxX
                ' 4.0 give 3.0. It is stored in LastCenterX and LastCenterY and used below to move
                ' the map.
                Dim centerX As Double = ((JobToEdit.PWXMLHeader.MaxX - JobToEdit.PWXMLHeader.MinX) / 2) + JobToEdit.PWXMLHeader.MinX
                Dim centerY As Double = ((JobToEdit.PWXMLHeader.MaxY - JobToEdit.PWXMLHeader.MinY) / 2) + JobToEdit.PWXMLHeader.MinY
                LastCenterX = centerX
                LastCenterY = centerY


                Dim boundaryMapOverlay As New GMapOverlay("EditBoundary")

                ' One bitmap is loaded once and shared by every marker in this overlay.
                Dim ImageToUse As New Bitmap(FileHelper.ProgramFolder + "spot2.png")

                Dim Points As New List(Of PointLatLng)

                For index As Long = 0 To JobToEdit.PWXMLPointCount - 1
                    Dim marker As New GMarkerGoogle(New PointLatLng(JobToEdit.PWXMLPoints(index).Latitude, JobToEdit.PWXMLPoints(index).Longitude), ImageToUse)
                    ' Shifts each marker image 4 pixels left and 4 pixels up from its point.
                    marker.Offset = New Point(-4, -4)
                    ' Tag holds the point's 0-based index as text, which tells which file point a
                    ' clicked marker stands for.
                    marker.Tag = index.ToString()
                    ' The markers accept hits so they can be picked and dragged while editing.
                    marker.IsHitTestVisible = True
                    boundaryMapOverlay.Markers.Add(marker)
                    Points.Add(New PointLatLng(JobToEdit.PWXMLPoints(index).Latitude, JobToEdit.PWXMLPoints(index).Longitude))
                Next

                ' The polygon's Name is the file name. Its fill has alpha 0, so only the thin blue
                ' outline is visible.
                Dim BlackBoxPolygon As New GMapPolygon(Points, XMLFilename)
                BlackBoxPolygon.Stroke = New Pen(Color.Blue, 1)
                BlackBoxPolygon.Fill = New SolidBrush(Color.FromArgb(0, 0, 0, 0))
                boundaryMapOverlay.Polygons.Add(BlackBoxPolygon)
                MainMap.Overlays.Add(boundaryMapOverlay)

                ' PointLatLng takes latitude first, so the Y centre is passed before the X centre.
                MainMap.Position = New PointLatLng(centerY, centerX)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Builds an "EditPointJob" overlay with one hit-testable marker per point in the file, each
    ''' tagged with its 0-based index. The extents centre is stored in LastCenterX and LastCenterY,
    ''' but the view is not moved; the position is only reassigned to make the map redraw.
    ''' </summary>
    Public Shared Sub AddPointJobOverlayFromLocalJobFileForEdit(ByVal XMLFilename As String)

        If WebSync.CheckLocalFileAndDownload(XMLFilename, False) Then

            Dim JobToEdit As New PWXML()

            If JobToEdit.LoadXMLFile(FileHelper.LocalStorage + XMLFilename) Then

                JobToEdit.ReadPointJob()
                Dim centerX As Double = ((JobToEdit.PWXMLHeader.MaxX - JobToEdit.PWXMLHeader.MinX) / 2) + JobToEdit.PWXMLHeader.MinX
                Dim centerY As Double = ((JobToEdit.PWXMLHeader.MaxY - JobToEdit.PWXMLHeader.MinY) / 2) + JobToEdit.PWXMLHeader.MinY
                LastCenterX = centerX
                LastCenterY = centerY

                Dim boundaryMapOverlay As New GMapOverlay("EditPointJob")

                Dim ImageToUse As New Bitmap(FileHelper.ProgramFolder + "spot2.png")

                Dim Points As New List(Of PointLatLng)

                For index As Long = 0 To JobToEdit.PWXMLPointCount - 1
                    Dim marker As New GMarkerGoogle(New PointLatLng(JobToEdit.PWXMLPoints(index).Latitude, JobToEdit.PWXMLPoints(index).Longitude), ImageToUse)
                    marker.Offset = New Point(-4, -4)
                    marker.Tag = index.ToString()
                    marker.IsHitTestVisible = True
                    boundaryMapOverlay.Markers.Add(marker)

                Next

                MainMap.Overlays.Add(boundaryMapOverlay)

                MainMap.Position = New PointLatLng(MainMap.Position.Lat, MainMap.Position.Lng)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Loads a zone-map job into both the ZoneMapHelper polygon store and an "EditZoneMap" overlay,
    ''' with one map polygon per polyline in the same order. ZoneMapHelper is reset first, so the
    ''' store and the overlay start from the same empty state. Store polygon n (1-based) then
    ''' matches overlay polygon n-1.
    ''' </summary>
    Public Shared Sub AddZoneMapOverlayFromLocalJobFileForEdit(ByVal XMLFilename As String)

        If WebSync.CheckLocalFileAndDownload(XMLFilename, False) Then

            Dim JobToEdit As New PWXML()

            If JobToEdit.LoadXMLFile(FileHelper.LocalStorage + XMLFilename) Then

                JobToEdit.ReadWholeJob()
                Dim centerX As Double = ((JobToEdit.PWXMLHeader.MaxX - JobToEdit.PWXMLHeader.MinX) / 2) + JobToEdit.PWXMLHeader.MinX
                Dim centerY As Double = ((JobToEdit.PWXMLHeader.MaxY - JobToEdit.PWXMLHeader.MinY) / 2) + JobToEdit.PWXMLHeader.MinY
                LastCenterX = centerX
                LastCenterY = centerY

                Dim boundaryMapOverlay As New GMapOverlay("EditZoneMap")

                ZoneMapHelper.ResetAllPolygons()

                For index As Long = 0 To JobToEdit.PWXMLPolyLineCount - 1

                    ' The island flag is stored as text, and only the exact string "True" marks a
                    ' polygon as an island.
                    If JobToEdit.PWXMLPolyLine(CInt(index)).Island = "True" Then
                        ZoneMapHelper.AddNewPolygon(True)
                    Else
                        ZoneMapHelper.AddNewPolygon(False)
                    End If

                    Dim Points As New List(Of PointLatLng)

                    For index2 As Long = 0 To JobToEdit.PWXMLPolyLine(CInt(index)).NumPoints - 1
                        Points.Add(New PointLatLng(JobToEdit.PWXMLPolyLine(CInt(index)).Points(CInt(index2)).Latitude, JobToEdit.PWXMLPolyLine(CInt(index)).Points(CInt(index2)).Longitude))
                        ' ConvertGPSToMap writes the grid position into the point's GridX and
                        ' GridY. Those grid values are then passed, together with the GPS values,
                        ' to the polygon just created, using PolygonsCount as its 1-based number.
                        GPSHelper.ConvertGPSToMap(JobToEdit.PWXMLPolyLine(CInt(index)).Points(CInt(index2)).Longitude, JobToEdit.PWXMLPolyLine(CInt(index)).Points(CInt(index2)).Latitude, JobToEdit.PWXMLPolyLine(CInt(index)).Points(CInt(index2)).GridX, JobToEdit.PWXMLPolyLine(CInt(index)).Points(CInt(index2)).GridY)
                        ZoneMapHelper.AddPointToPolygon(ZoneMapHelper.PolygonsCount, JobToEdit.PWXMLPolyLine(CInt(index)).Points(CInt(index2)).GridX, JobToEdit.PWXMLPolyLine(CInt(index)).Points(CInt(index2)).GridY, JobToEdit.PWXMLPolyLine(CInt(index)).Points(CInt(index2)).Longitude, JobToEdit.PWXMLPolyLine(CInt(index)).Points(CInt(index2)).Latitude)
                    Next

                    Dim Polygon As New GMapPolygon(Points, XMLFilename)
                    Polygon.Fill = New SolidBrush(Color.FromArgb(0, 0, 0, 0))
                    ' CurrentPolygon is 1-based while index is 0-based, so a CurrentPolygon of 1
                    ' highlights the first polyline. The current polygon gets a red outline of
                    ' width 4 and the others a black outline of width 2; both fills have alpha 0.
                    If ZoneMapHelper.CurrentPolygon - 1 = index Then
                        Polygon.Stroke = New Pen(Color.Red, 4)
                    Else
                        Polygon.Stroke = New Pen(Color.Black, 2)
                        Polygon.Fill = New SolidBrush(Color.FromArgb(0, 255, 255, 255))
                    End If

                    boundaryMapOverlay.Polygons.Add(Polygon)

                Next

                MainMap.Overlays.Add(boundaryMapOverlay)

                ' Moves the view to the centre that was stored above.
                MainMap.Position = New PointLatLng(LastCenterY, LastCenterX)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the "EditZoneMap" polygons from ZoneMapHelper's current data, which numbers both
    ''' polygons and points from 1. It only adds an overlay, so an existing "EditZoneMap" overlay
    ''' must first be removed with ClearEditZoneMapOverlay, or two will be present.
    ''' </summary>
    Public Shared Sub AddZoneMapOverlayFromLocalJobFileForEditFromPolygons()

        Dim boundaryMapOverlay As New GMapOverlay("EditZoneMap")
        Dim Points As List(Of PointLatLng)
        Dim Polygon As GMapPolygon

        For index As Long = 1 To ZoneMapHelper.PolygonsCount

            Points = New List(Of PointLatLng)

            For index2 As Long = 1 To ZoneMapHelper.Polygons(CInt(index)).PolyPointCount
                ' gpsy is the latitude and gpsx the longitude, which matches PointLatLng's (lat,
                ' lng) order.
                Points.Add(New PointLatLng(ZoneMapHelper.Polygons(CInt(index)).PolyPoints(CInt(index2)).gpsy, ZoneMapHelper.Polygons(CInt(index)).PolyPoints(CInt(index2)).gpsx))
            Next

            Polygon = New GMapPolygon(Points, "")
            Polygon.Fill = New SolidBrush(Color.FromArgb(0, 0, 0, 0))
            ' Here the 1-based index is compared with CurrentPolygon directly. The current polygon
            ' gets a red outline of width 3.
            If ZoneMapHelper.CurrentPolygon <> index Then
                Polygon.Stroke = New Pen(Color.Black, 2)
                Polygon.Fill = New SolidBrush(Color.FromArgb(0, 255, 255, 255))
            Else
                Polygon.Stroke = New Pen(Color.Red, 3)
            End If


            boundaryMapOverlay.Polygons.Add(Polygon)

        Next

        MainMap.Overlays.Add(boundaryMapOverlay)

        MainMap.Position = New PointLatLng(MainMap.Position.Lat, MainMap.Position.Lng)

    End Sub

    ''' <summary>
    ''' Adds a round marker at the given GPS position to each "EditZoneMap" overlay on the main map.
    ''' Its Tag is that overlay's index in the main map, not a point number.
    ''' </summary>
    Public Shared Sub AddMarkerToZoneMapForSplit(ByVal gpsx As Single, ByVal gpsy As Single)

        For index As Integer = 0 To MainMap.Overlays.Count - 1
            If MainMap.Overlays(index).Id = "EditZoneMap" Then

                Dim ImageToUse As New Bitmap(FileHelper.ProgramFolder + "spot2_round.png")
                ' The Single values widen to Double without loss, and latitude (gpsy) goes first.
                Dim marker As New GMarkerGoogle(New PointLatLng(CDbl(gpsy), CDbl(gpsx)), ImageToUse)
                marker.Offset = New Point(-4, -4)
                marker.Tag = index.ToString()
                marker.IsHitTestVisible = True
                MainMap.Overlays(index).Markers.Add(marker)

                MainMap.Position = New PointLatLng(MainMap.Position.Lat, MainMap.Position.Lng)

            End If
        Next

    End Sub

    ''' <summary>
    ''' Works like the split marker, but the Tag carries the caller's point id so the marker can be
    ''' matched back to a polygon point. No redraw is forced here.
    ''' </summary>
    Public Shared Sub AddMarkerToZoneMapForEdit(ByVal gpsx As Single, ByVal gpsy As Single, ByVal pointId As String)

        For index As Integer = 0 To MainMap.Overlays.Count - 1
            If MainMap.Overlays(index).Id = "EditZoneMap" Then

                Dim ImageToUse As New Bitmap(FileHelper.ProgramFolder + "spot2_round.png")
                Dim marker As New GMarkerGoogle(New PointLatLng(CDbl(gpsy), CDbl(gpsx)), ImageToUse)
                marker.Offset = New Point(-4, -4)
                marker.Tag = pointId
                marker.IsHitTestVisible = True
                MainMap.Overlays(index).Markers.Add(marker)

            End If
        Next

    End Sub

    ''' <summary>
    ''' Moves marker markerId and the same-numbered point of polygon polygonId together. This
    ''' requires the markers to be in the same order as that polygon's points. Both indexes are
    ''' 0-based list positions.
    ''' </summary>
    Public Shared Sub MoveMarkerForZoneMap(ByVal polygonId As Integer, ByVal markerId As Integer, ByVal gpsx As Single, ByVal gpsy As Single)

        For index As Integer = 0 To MainMap.Overlays.Count - 1
            If MainMap.Overlays(index).Id = "EditZoneMap" Then

                MainMap.Overlays(index).Markers(markerId).Position = New PointLatLng(CDbl(gpsy), CDbl(gpsx))
                MainMap.Overlays(index).Polygons(polygonId).Points(markerId) = New PointLatLng(CDbl(gpsy), CDbl(gpsx))

            End If
        Next

    End Sub
    ''' <summary>
    ''' Moves one polygon point that has no marker of its own. No redraw is triggered, so a later
    ''' call has to refresh the map.
    ''' </summary>
    Public Shared Sub MoveLinkedPolygonPoint(ByVal polygonId As Integer, ByVal pointId As Integer, ByVal gpsx As Single, ByVal gpsy As Single)

        For index As Integer = 0 To MainMap.Overlays.Count - 1
            If MainMap.Overlays(index).Id = "EditZoneMap" Then

                MainMap.Overlays(index).Polygons(polygonId).Points(pointId) = New PointLatLng(CDbl(gpsy), CDbl(gpsx))

            End If
        Next

    End Sub

    ''' <summary>
    ''' Empties the markers of the edit overlay but keeps its polygons.
    ''' </summary>
    Public Shared Sub ClearZoneMapMarkers()
        For Each item As GMapOverlay In MainMap.Overlays
            If item.Id = "EditZoneMap" Then
                item.Markers.Clear()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Removes the most recently added marker. Nothing happens when there are no markers.
    ''' </summary>
    Public Shared Sub UndoLastZoneMapMarker()
        For Each item As GMapOverlay In MainMap.Overlays
            If item.Id = "EditZoneMap" Then
                If item.Markers.Count > 0 Then
                    item.Markers.Remove(item.Markers.Last)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Recolours the edit polygons after the current polygon changes. It uses the same 1-based
    ''' CurrentPolygon test and the same styles as the loader, then forces a redraw.
    ''' </summary>
    Public Shared Sub UpdateEditZoneMapColours()

        For index As Integer = 0 To MainMap.Overlays.Count - 1
            If MainMap.Overlays(index).Id = "EditZoneMap" Then

                For index2 As Integer = 0 To MainMap.Overlays(index).Polygons.Count - 1
                    If index2 = ZoneMapHelper.CurrentPolygon - 1 Then
                        MainMap.Overlays(index).Polygons(index2).Stroke = New Pen(Color.Red, 4)
                        MainMap.Overlays(index).Polygons(index2).Fill = New SolidBrush(Color.FromArgb(0, 0, 0, 0))
                    Else
                        MainMap.Overlays(index).Polygons(index2).Stroke = New Pen(Color.Black, 2)
                        MainMap.Overlays(index).Polygons(index2).Fill = New SolidBrush(Color.FromArgb(0, 255, 255, 255))
                    End If

                Next

            End If
        Next

        MainMap.Position = New PointLatLng(MainMap.Position.Lat, MainMap.Position.Lng)

    End Sub

    ''' <summary>
    ''' Moves boundary point PointNumber (0-based) in the first "EditBoundary" overlay. The marker
    ''' and the polygon point are updated together so the outline follows the dragged marker.
    ''' </summary>
    Public Shared Sub UpdateBoundaryPoint(ByVal PointNumber As Long, ByVal Longitude As Double, ByVal Latitude As Double)

        For index As Integer = 0 To MainMap.Overlays.Count - 1
            If MainMap.Overlays(index).Id = "EditBoundary" Then

                MainMap.Overlays(index).Markers(CInt(PointNumber)).Position = New PointLatLng(Latitude, Longitude)
                MainMap.Overlays(index).Polygons(0).Points(CInt(PointNumber)) = New PointLatLng(Latitude, Longitude)
                MainMap.Position = New PointLatLng(MainMap.Position.Lat, MainMap.Position.Lng)

                Exit For
            End If
        Next

    End Sub
    ''' <summary>
    ''' Returns the index of the first main-map overlay whose Id equals name exactly, or -1 if none
    ''' does. The result is a Short, so CShort would throw on an index above 32767.
    ''' </summary>
    Public Shared Function FindLayerByName(ByVal name As String) As Short

        Dim result As Short = -1

        For index2 As Integer = 0 To MainMap.Overlays.Count - 1
            If MainMap.Overlays(index2).Id = name Then
                result = CShort(index2)
                Exit For
            End If
        Next

        Return result

    End Function
    ''' <summary>
    ''' Moves rotated-grid point PointNumber, which is 1-based: PointNumber 1 is marker 0. It
    ''' expects a "RotatedGrid" overlay to exist. The polygon point is moved only while the overlay
    ''' holds exactly one polygon, which is the line between the first two points.
    ''' </summary>
    Public Shared Sub UpdatePointInRotatedGrid(ByVal newPos As PointLatLng, ByVal PointNumber As Short)

        Dim tmpindex As Short = FindLayerByName("RotatedGrid")

        ' Guards the marker index: PointNumber 2 needs at least 2 markers before marker 1 is
        ' moved.
        If MainMap.Overlays(tmpindex).Markers.Count > PointNumber - 1 Then
            MainMap.Overlays(tmpindex).Markers(PointNumber - 1).Position = newPos
        End If

        If MainMap.Overlays(tmpindex).Polygons.Count = 1 Then
            MainMap.Overlays(tmpindex).Polygons(0).Points(PointNumber - 1) = newPos
        End If

        MainMap.Position = New PointLatLng(MainMap.Position.Lat, MainMap.Position.Lng)

    End Sub

    ''' <summary>
    ''' The first call creates the "RotatedGrid" overlay holding only this marker. Each later call
    ''' adds its marker and then a red line polygon from marker 0 to marker 1, so by the second call
    ''' both markers exist. The marker's tooltip shows PointNumber at all times.
    ''' </summary>
    Public Shared Sub AddPointToRotatedGrid(ByVal Longitude As Double, ByVal Latitude As Double, ByVal PointNumber As Short)

        Dim tmpindex As Short = FindLayerByName("RotatedGrid")

        Dim ImageToUse As New Bitmap(FileHelper.ProgramFolder + "spot2_round.png")
        Dim marker As New GMarkerGoogle(New PointLatLng(Latitude, Longitude), ImageToUse)
        marker.Offset = New Point(-4, -4)
        marker.Tag = PointNumber.ToString
        marker.IsHitTestVisible = True
        marker.ToolTipText = PointNumber.ToString
        marker.ToolTipMode = MarkerTooltipMode.Always

        If tmpindex = -1 Then
            Dim boundaryMapOverlay As New GMapOverlay("RotatedGrid")
            boundaryMapOverlay.Markers.Add(marker)
            MainMap.Overlays.Add(boundaryMapOverlay)
        Else
            MainMap.Overlays(CInt(tmpindex)).Markers.Add(marker)

            Dim Points As New List(Of PointLatLng)
            Points.Add(MainMap.Overlays(CInt(tmpindex)).Markers(0).Position)
            Points.Add(MainMap.Overlays(CInt(tmpindex)).Markers(1).Position)
            Dim BlackBoxPolygon As New GMapPolygon(Points, "line")
            BlackBoxPolygon.Stroke = New Pen(New SolidBrush(Color.Red), 3)
            MainMap.Overlays(CInt(tmpindex)).Polygons.Add(BlackBoxPolygon)
        End If

        MainMap.Position = New PointLatLng(MainMap.Position.Lat, MainMap.Position.Lng)

    End Sub
    ''' <summary>
    ''' Replaces the "RotatedGridSamples" overlay. The old one is removed, with the loop stopping at
    ''' the first match, and the new one is inserted at index 0 so the samples are drawn beneath
    ''' other layers. The markers are not hit-testable, so they do not take clicks meant for the
    ''' grid points. Each marker's Tag is the sample's text.
    ''' </summary>
    Public Shared Sub AddPointsRotatedGridSample(ByVal samplePoints As List(Of NewPointJobPoint))
        For index As Integer = 0 To MainMap.Overlays.Count - 1
            If MainMap.Overlays(index).Id = "RotatedGridSamples" Then
                MainMap.Overlays.RemoveAt(index)
                Exit For
            End If
        Next
        Dim mapOverlay As New GMapOverlay("RotatedGridSamples")
        For Each item As NewPointJobPoint In samplePoints
            ' item.y is the latitude and item.x the longitude.
            Dim marker As New GMarkerGoogle(New PointLatLng(item.y, item.x), GMarkerGoogleType.green_dot)
            marker.Tag = item.text
            marker.IsHitTestVisible = False
            mapOverlay.Markers.Add(marker)
        Next
        MainMap.Overlays.Insert(0, mapOverlay)
        MainMap.Position = New PointLatLng(MainMap.Position.Lat, MainMap.Position.Lng)
    End Sub
    ''' <summary>
    ''' Appends a marker to the point-job edit overlay. Its Tag is the marker count before adding,
    ''' which is its 0-based index. These added markers are not hit-testable, whereas the ones
    ''' created when the file was loaded are.
    ''' </summary>
    Public Shared Sub AddPointToPointJob(ByVal Longitude As Double, ByVal Latitude As Double)

        For index As Integer = 0 To MainMap.Overlays.Count - 1
            If MainMap.Overlays(index).Id = "EditPointJob" Then

                Dim ImageToUse As New Bitmap(FileHelper.ProgramFolder + "spot2.png")

                Dim marker As New GMarkerGoogle(New PointLatLng(Latitude, Longitude), ImageToUse)
                marker.Offset = New Point(-4, -4)
                marker.Tag = MainMap.Overlays(index).Markers.Count.ToString
                marker.IsHitTestVisible = False
                MainMap.Overlays(index).Markers.Add(marker)

            End If
        Next

        MainMap.Position = New PointLatLng(MainMap.Position.Lat, MainMap.Position.Lng)

    End Sub
    ''' <summary>
    ''' Moves marker PointNumber (0-based) of the point-job edit overlay. Point jobs have no
    ''' polygon, so only the marker changes.
    ''' </summary>
    Public Shared Sub UpdatePointJobPoint(ByVal PointNumber As Long, ByVal Longitude As Double, ByVal Latitude As Double)

        For index As Integer = 0 To MainMap.Overlays.Count - 1
            If MainMap.Overlays(index).Id = "EditPointJob" Then

                MainMap.Overlays(index).Markers(CInt(PointNumber)).Position = New PointLatLng(Latitude, Longitude)
                MainMap.Position = New PointLatLng(MainMap.Position.Lat, MainMap.Position.Lng)

                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Removes marker PointNumber from the point-job edit overlay. The markers after it move down
    ''' one index, and UpdateLocalPointJobFileFromMarkers numbers points by list position, so the
    ''' saved numbering has no gap.
    ''' </summary>
    Public Shared Sub DeletePointFromPointJob(ByVal PointNumber As Long, ByVal Longitude As Double, ByVal Latitude As Double)

        For index As Integer = 0 To MainMap.Overlays.Count - 1
            If MainMap.Overlays(index).Id = "EditPointJob" Then

                MainMap.Overlays(index).Markers.RemoveAt(CInt(PointNumber))
                MainMap.Position = New PointLatLng(MainMap.Position.Lat, MainMap.Position.Lng)

                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes edited boundary positions back to disk. The existing file is reloaded, and each of
    ''' its points takes the position of the marker with the same index, so there must be at least
    ''' as many markers as file points. The job is saved under a new name from
    ''' CreateXMLFileNameOnly, and the old file is then deleted. Returns the new file name and a
    ''' "lng,lat;lng,lat" string of the points; both are empty if there is no "EditBoundary" overlay
    ''' or the file fails to load.
    ''' </summary>
    Public Shared Function UpdateLocalFieldBoundaryFileFromMarkers(ByVal XMLFilename As String) As (String, String)

        Dim outputstring As String = ""
        Dim cloudpoints As String = ""

        For index As Integer = 0 To MainMap.Overlays.Count - 1
            If MainMap.Overlays(index).Id = "EditBoundary" Then

                Dim ChangedBoundary As New PWXML
                If ChangedBoundary.LoadXMLFile(FileHelper.LocalStorage + XMLFilename) Then
                    ChangedBoundary.ReadBoundaryJob()

                    For index2 As Long = 0 To ChangedBoundary.PWXMLPointCount - 1
                        ChangedBoundary.PWXMLPoints(CInt(index2)).Longitude = MainMap.Overlays(index).Markers(CInt(index2)).Position.Lng
                        ChangedBoundary.PWXMLPoints(CInt(index2)).Latitude = MainMap.Overlays(index).Markers(CInt(index2)).Position.Lat

                        ' A semicolon goes before every point except the first, giving for example
                        ' "-2.91,51.72;-2.90,51.73".
                        If index2 <> 0 Then cloudpoints = cloudpoints + ";"
                        ' InvariantCulture keeps a dot as the decimal separator whatever the
                        ' system locale, so the commas in the string only ever separate longitude
                        ' from latitude.
                        cloudpoints += ChangedBoundary.PWXMLPoints(CInt(index2)).Longitude.ToString(System.Globalization.CultureInfo.InvariantCulture) + "," + ChangedBoundary.PWXMLPoints(CInt(index2)).Latitude.ToString(System.Globalization.CultureInfo.InvariantCulture)

                    Next

                    ' outputstring is a bare file name; LocalStorage is added in front of it only
                    ' when writing.
                    outputstring = ChangedBoundary.CreateXMLFileNameOnly()
                    ChangedBoundary.WriteXMLDataToDisk(FileHelper.LocalStorage + outputstring, "BB Core", True, "WT3")
                    ChangedBoundary.ReleaseXMLFile()
                    ' The old file is deleted only after the new one has been written.
                    FileHelper.DeleteJobFile(FileHelper.LocalStorage + XMLFilename)

                End If

            End If
        Next

        Return (outputstring, cloudpoints)

    End Function

    ''' <summary>
    ''' Saves the point-job edit markers into the same file. Only the header record is read, not the
    ''' existing points. Each marker is then added as a point in list order, with zero for the other
    ''' numeric values and a 1-based label, so the first marker is saved as "1".
    ''' </summary>
    Public Shared Sub UpdateLocalPointJobFileFromMarkers(ByVal XMLFilename As String)

        For index As Integer = 0 To MainMap.Overlays.Count - 1
            If MainMap.Overlays(index).Id = "EditPointJob" Then

                Dim ChangedPointJob As New PWXML
                If ChangedPointJob.LoadXMLFile(FileHelper.LocalStorage + XMLFilename) Then
                    ChangedPointJob.ReadXMLHeaderRecord()

                    For index2 As Integer = 0 To MainMap.Overlays(index).Markers.Count - 1
                        ChangedPointJob.AddPointToJob(MainMap.Overlays(index).Markers(index2).Position.Lng, MainMap.Overlays(index).Markers(index2).Position.Lat, 0, 0, 0, 0, 0, 0, (index2 + 1).ToString)
                    Next

                    ' Writes back under the same file name, whereas the boundary save switches to
                    ' a newly created name.
                    ChangedPointJob.WriteXMLDataToDisk(FileHelper.LocalStorage + XMLFilename, "BB Core", True, "WT3")

                End If

            End If
        Next

    End Sub


    ''' <summary>
    ''' Read-only boundary loader for any map control. It makes one "Boundary" overlay with a
    ''' translucent red fill (alpha 50 of 255) and a blue outline, inserted at index 0 so it is
    ''' drawn under overlays added later. clickable sets whether the polygon takes mouse hits, and
    ''' the map is centred on the header extents.
    ''' </summary>
    Public Shared Sub AddFieldBoundaryOverlayFromLocalJobFile(ByVal XMLFilename As String, ByVal mapcontrol As GMapControl, ByVal clickable As Boolean)

        If WebSync.CheckLocalFileAndDownload(XMLFilename, False) Then

            Dim JobToLoad As New PWXML()

            If JobToLoad.LoadXMLFile(FileHelper.LocalStorage + XMLFilename) Then

                JobToLoad.ReadBoundaryJob()

                Dim Points As New List(Of PointLatLng)

                For index As Long = 0 To JobToLoad.PWXMLPointCount - 1
                    Points.Add(New PointLatLng(JobToLoad.PWXMLPoints(index).Latitude, JobToLoad.PWXMLPoints(index).Longitude))
                Next

                Dim centerX As Double = ((JobToLoad.PWXMLHeader.MaxX - JobToLoad.PWXMLHeader.MinX) / 2) + JobToLoad.PWXMLHeader.MinX
                Dim centerY As Double = ((JobToLoad.PWXMLHeader.MaxY - JobToLoad.PWXMLHeader.MinY) / 2) + JobToLoad.PWXMLHeader.MinY

                Dim mapOverlay As New GMapOverlay("Boundary")
                Dim BlackBoxPolygon As New GMapPolygon(Points, XMLFilename)
                BlackBoxPolygon.Fill = New SolidBrush(Color.FromArgb(50, 255, 0, 0))
                BlackBoxPolygon.Stroke = New Pen(Color.Blue, 1)
                BlackBoxPolygon.IsHitTestVisible = clickable
                mapOverlay.Polygons.Add(BlackBoxPolygon)
                mapcontrol.Overlays.Insert(0, mapOverlay)
                mapcontrol.Position = New PointLatLng(centerY, centerX)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Loads a point job from local storage, downloading it first when needed. It draws the job
    ''' with AddPWXMLPointJob and centres the given control on the header extents.
    ''' </summary>
    Public Shared Sub AddPointJobOverlayFromLocalJobFile(ByVal XMLFilename As String, ByVal mapcontrol As GMapControl, ByVal clickable As Boolean)

        If WebSync.CheckLocalFileAndDownload(XMLFilename, False) Then

            Dim JobToLoad As New PWXML()

            If JobToLoad.LoadXMLFile(FileHelper.LocalStorage + XMLFilename) Then

                JobToLoad.ReadPointJob()

                Dim centerX As Double = ((JobToLoad.PWXMLHeader.MaxX - JobToLoad.PWXMLHeader.MinX) / 2) + JobToLoad.PWXMLHeader.MinX
                Dim centerY As Double = ((JobToLoad.PWXMLHeader.MaxY - JobToLoad.PWXMLHeader.MinY) / 2) + JobToLoad.PWXMLHeader.MinY

                AddPWXMLPointJob(JobToLoad, mapcontrol)
                mapcontrol.Position = New PointLatLng(centerY, centerX)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Draws a field boundary from CustomerData.CurrentBoundary, which the local check or the
    ''' download is expected to fill for fieldguid. Two overlays are made. One goes on the given
    ''' control with the caller's colours and the Id "Boundary|" plus the guid, so several fields
    ''' can be told apart. The other is a fixed-style copy with the Id "Boundary" on the print map,
    ''' for PrintBoundaryMap. Nothing is drawn when CurrentBoundary is empty.
    ''' </summary>
    Public Shared Sub AddFieldBoundaryOverlay(ByVal fieldguid As String, ByVal reposition As Boolean, _
                                              ByVal control As GMapControl, ByVal clickable As Boolean, _
                                              ByVal fillcolor As Color, ByVal linecolor As Color, ByVal linewidth As Integer)

        If Not BoundaryHelper.CheckForLocalBoundary(fieldguid) Then
            BBCoreWSHelper.DownloadBoundaryForField(fieldguid)
        End If

        If CustomerData.CurrentBoundary.Count > 0 Then

            Dim newBoundaryMapOverlay As New GMapOverlay("Boundary|" + fieldguid)

            ' The polygon's Name is the field guid. PrintBoundaryMap reads it from the print copy
            ' to look up the field.
            Dim mapPolygon As New GMapPolygon(CustomerData.GetBoundaryAsLatLng(), fieldguid)
            mapPolygon.Fill = New SolidBrush(fillcolor)
            mapPolygon.Stroke = New Pen(linecolor, linewidth)
            mapPolygon.IsHitTestVisible = clickable

            newBoundaryMapOverlay.Polygons.Add(mapPolygon)
            ' Inserting at index 0 puts the boundary beneath jobs and markers added later.
            control.Overlays.Insert(0, newBoundaryMapOverlay)

            Dim printBoundaryMapOverlay As New GMapOverlay("Boundary")

            Dim printMapPolygon As New GMapPolygon(CustomerData.GetBoundaryAsLatLng(), fieldguid)
            ' The print copy always uses a red fill at alpha 90, a blue outline and no hit
            ' testing, whatever colours the caller passed.
            printMapPolygon.Fill = New SolidBrush(Color.FromArgb(90, 255, 0, 0))
            printMapPolygon.Stroke = New Pen(Color.Blue, 1)
            printMapPolygon.IsHitTestVisible = False

            printBoundaryMapOverlay.Polygons.Add(printMapPolygon)
            PrintMap.Overlays.Add(printBoundaryMapOverlay)

            ' The view moves only when the caller asks for it and ReadExtents succeeds; the centre
            ' comes from CustomerData.CalcCurrentCenter.
            If reposition Then
                If BoundaryHelper.ReadExtents(fieldguid) Then
                    CustomerData.CalcCurrentCenter()
                    control.Position = New PointLatLng(CustomerData.CurrentCenterY, CustomerData.CurrentCenterX)
                End If
            End If

        End If

    End Sub
    ''' <summary>
    ''' Removes every "Tracking" overlay. UpdateTrackingInfo uses that Id for both the device
    ''' markers and the selected device's trail, so both are removed together.
    ''' </summary>
    Public Shared Sub ClearTrackingOverlay()
        If MainMap.Overlays.Count > 0 Then
            For index As Integer = MainMap.Overlays.Count - 1 To 0 Step -1
                If MainMap.Overlays(index).Id = "Tracking" Then
                    MainMap.Overlays.RemoveAt(index)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Refreshes device positions, then rebuilds the tracking layer. If nothing is selected in the
    ''' list, the map zooms to fit all device markers. Otherwise the trail of the device at
    ''' SelectedDeviceIndex in CustomerData.Devices is drawn, and the map centres on the list's
    ''' selected device.
    ''' </summary>
    Public Shared Sub UpdateTrackingInfo(ByVal lstDevices As ListBox, ByVal SelectedDeviceIndex As Integer)

        BBCoreWSHelper.UpdateListOfDeviceLocations()
        ClearTrackingOverlay()

        Dim trackingOverlay As New GMapOverlay("Tracking")

        Dim loop_index As Integer
        Dim Age As Long

        For loop_index = 0 To CustomerData.Devices.Count - 1
            ' A device whose X or Y is 0 is treated as having no position and gets no marker.
            If CustomerData.Devices(loop_index).X <> 0 And CustomerData.Devices(loop_index).Y <> 0 Then
                ' Age is the number of whole minutes between the device's last update and now.
                Age = DateDiff(DateInterval.Minute, CustomerData.Devices(loop_index).LastUpdated, Global.Microsoft.VisualBasic.DateAndTime.Now)
                Dim marker As GMarkerGoogle
                ' The marker colour shows how old the last position is: under 60 minutes green,
                ' under 1440 minutes (24 hours) orange, and otherwise red. For example, a position
                ' 90 minutes old is orange.
                If Age < 60 Then
                    marker = New GMarkerGoogle(New PointLatLng(CustomerData.Devices(loop_index).Y, CustomerData.Devices(loop_index).X), GMarkerGoogleType.green_dot)
                ElseIf Age < 24 * 60 Then
                    marker = New GMarkerGoogle(New PointLatLng(CustomerData.Devices(loop_index).Y, CustomerData.Devices(loop_index).X), GMarkerGoogleType.orange_dot)
                Else
                    marker = New GMarkerGoogle(New PointLatLng(CustomerData.Devices(loop_index).Y, CustomerData.Devices(loop_index).X), GMarkerGoogleType.red_big_stop)
                End If
                ' Tag holds the device guid, so a clicked marker can be traced back to its device.
                marker.Tag = CustomerData.Devices(loop_index).Guid
                marker.ToolTipText = CustomerData.Devices(loop_index).Name
                marker.ToolTipMode = MarkerTooltipMode.Always
                trackingOverlay.Markers.Add(marker)
            End If
        Next

        Dim layerposition As Long = MainMap.Overlays.Count

        MainMap.Overlays.Add(trackingOverlay)

        If lstDevices.SelectedIndex = -1 Then
            MainMap.ZoomAndCenterMarkers("Tracking")
        Else
            If Not SelectedDeviceIndex = -1 Then
                Dim pathtrackingOverlay As New GMapOverlay("Tracking")
                Dim xpos2 As Double
                Dim ypos2 As Double
                Dim xpos1 As Double
                Dim ypos1 As Double
                Dim segcolor As Short
                segcolor = 128
                Dim newpoint As Boolean = True
                ' The trail is a string of "~"-separated entries, each split on "|", with X in
                ' field 0 and Y in field 1. Entries with fewer than 5 fields are skipped. Each
                ' valid entry after the first adds one strip from the previous valid entry, so n
                ' valid entries give n-1 strips.
                Dim lines() As String = CustomerData.Devices(CType(SelectedDeviceIndex, Integer)).PositionTrail.Split("~"c)
                If Linq.Enumerable.Count(lines) > 0 Then
                    For index As Integer = 0 To lines.Count - 1
                        Dim fields() As String = lines(index).Split("|"c)
                        If Linq.Enumerable.Count(fields) > 4 Then
                            xpos2 = Convert.ToDouble(fields(0))
                            ypos2 = Convert.ToDouble(fields(1))
                            If Not newpoint Then
                                ' The strip width is the device's ImplementWidth, and the colour
                                ' is green at alpha 128.
                                Dim polyline As New GMapPolygon(BuildTrailLine(xpos1, ypos1, xpos2, ypos2, CustomerData.Devices(CType(SelectedDeviceIndex, Integer)).ImplementWidth), "")
                                polyline.Fill = New SolidBrush(Color.FromArgb(segcolor, 0, 255, 0))
                                polyline.Stroke = New Pen(Color.FromArgb(segcolor, 0, 255, 0), 1)
                                polyline.IsHitTestVisible = True
                                pathtrackingOverlay.Polygons.Add(polyline)
                            End If
                            xpos1 = xpos2
                            ypos1 = ypos2
                            newpoint = False
                        End If
                    Next
                    ' The trail overlay is added even when no strip was built, in which case it is
                    ' empty.
                    MainMap.Overlays.Add(pathtrackingOverlay)
                End If
            End If
            ZoomToSelectedDevice(lstDevices)
        End If

    End Sub
    ''' <summary>
    ''' Centres the main map on the device selected in the list, found by its guid. A device with
    ''' either coordinate equal to 0 is skipped. The zoom jumps to 18 only if the map is below 12,
    ''' so a closer zoom the user chose is kept.
    ''' </summary>
    Public Shared Sub ZoomToSelectedDevice(ByVal lstDevices As ListBox)
        Dim loop_index = CustomerData.FindDeviceIndexByGuid(CType(lstDevices.SelectedItem, Device).Guid)

        If Not loop_index = -1 Then
            If Not CustomerData.Devices(CInt(loop_index)).Y = 0 And Not CustomerData.Devices(CInt(loop_index)).X = 0 Then
                MainMap.Position = New PointLatLng(CustomerData.Devices(CInt(loop_index)).Y, CustomerData.Devices(CInt(loop_index)).X)
                If MainMap.Zoom < 12 Then MainMap.Zoom = 18
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the file, recomputes the header extents from its points and zooms the main map to fit
    ''' them. RectLatLng is given the top-left corner (MaxY as latitude, MinX as longitude), then
    ''' the longitude span as width and the latitude span as height.
    ''' </summary>
    Public Shared Sub ZoomToMinMaxLayer(ByVal fullfilename As String)
        Dim ViewingLayer As New PWXML

        If ViewingLayer.LoadXMLFile(fullfilename) Then

            ViewingLayer.ReadWholeJob()
            ViewingLayer.CalMinMaxOfPoints()

            Dim zoomToLayer As New RectLatLng(ViewingLayer.PWXMLHeader.MaxY, ViewingLayer.PWXMLHeader.MinX, ViewingLayer.PWXMLHeader.MaxX - ViewingLayer.PWXMLHeader.MinX, ViewingLayer.PWXMLHeader.MaxY - ViewingLayer.PWXMLHeader.MinY)
            MainMap.SetZoomToFitRect(zoomToLayer)

        End If
    End Sub

    ''' <summary>
    ''' Zooms the main map to the given extents, using the same top-left and span layout as
    ''' ZoomToMinMaxLayer.
    ''' </summary>
    Public Shared Sub ZoomToMinMaxForMainMap(ByVal ext As MapExtents)
        If Not IsNothing(ext) Then
            ' An extent whose four bounds are all 0 is skipped rather than zooming to a single
            ' point at 0,0.
            If Not (ext.MinX = 0 And ext.MinY = 0 And ext.MaxX = 0 And ext.MaxY = 0) Then
                Dim zoomToLayer As New RectLatLng(ext.MaxY, ext.MinX, ext.MaxX - ext.MinX, ext.MaxY - ext.MinY)
                MainMap.SetZoomToFitRect(zoomToLayer)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Job-map version of the same zoom. Only Nothing is rejected here; all-zero extents are passed
    ''' through.
    ''' </summary>
    Public Shared Sub ZoomToMinMaxForJob(ByVal ext As MapExtents)
        If Not IsNothing(ext) Then
            Dim zoomToLayer As New RectLatLng(ext.MaxY, ext.MinX, ext.MaxX - ext.MinX, ext.MaxY - ext.MinY)
            JobMap.SetZoomToFitRect(zoomToLayer)
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the new-boundary marker overlay from NewBoundary's points, loading a fresh bitmap
    ''' for each marker. Stepping the zoom up one level and straight back makes the map redraw with
    ''' the new markers at the same scale.
    ''' </summary>
    Public Shared Sub UpdateNewBoundary()

        ClearNewBoundaryOverlay()

        Dim loop_index As Long
        Dim layerposition As Long = MainMap.Overlays.Count
        Dim boundaryMapOverlay As New GMapOverlay("NewBoundary")
        For loop_index = 0 To NewBoundary.GetNumPoints() - 1
            Dim ImageToUse As New Bitmap(FileHelper.ProgramFolder + "spot2.png")
            Dim marker As New GMarkerGoogle(NewBoundary.GetNewBoundaryPoint(loop_index), ImageToUse)
            marker.Offset = New Point(-4, -4)
            boundaryMapOverlay.Markers.Add(marker)
        Next

        MainMap.Overlays.Add(boundaryMapOverlay)

        Dim zoomlevel As Double = MainMap.Zoom
        MainMap.Zoom = zoomlevel + 1
        MainMap.Zoom = zoomlevel

    End Sub
    ''' <summary>
    ''' Adds a file to the main map when its name ends in "xml" in any case, for example "Job.XML".
    ''' Any other file returns Nothing.
    ''' </summary>
    Public Shared Function AddFileToMap(ByVal Filename As String) As MapExtents
        Dim result As MapExtents
        If LCase(Right(Filename, 3)) = "xml" Then
            result = AddPWXMLToMap(Filename)
        Else
            result = Nothing
        End If
        Return result
    End Function
    ''' <summary>
    ''' Same extension check, but the file goes to the job map.
    ''' </summary>
    Public Shared Function AddFileToMapForJob(ByVal Filename As String) As MapExtents
        Dim result As MapExtents
        If LCase(Right(Filename, 3)) = "xml" Then
            result = AddPWXMLToMapForJob(Filename)
        Else
            result = Nothing
        End If
        Return result
    End Function
    ''' <summary>
    ''' Loads a whole job and draws it on the main map according to its header OptypeId: 0 boundary,
    ''' 3 point job, 4 feature map (spot markers when FeatureType is "Spot", otherwise a trail), 6
    ''' zone map, 7 VRT, 8 point values, 9 contour, and above 14 as-applied. Other types draw
    ''' nothing. The header extents are returned whatever was drawn; a failed load returns a
    ''' MapExtents whose bounds were not set here.
    ''' </summary>
    Private Shared Function AddPWXMLToMap(ByVal Filename As String) As MapExtents
        Dim newJob As New PWXML()
        Dim ext As New MapExtents
        If newJob.LoadXMLFile(Filename) Then
            newJob.ReadWholeJob()
            ext.MinX = newJob.PWXMLHeader.MinX
            ext.MinY = newJob.PWXMLHeader.MinY
            ext.MaxX = newJob.PWXMLHeader.MaxX
            ext.MaxY = newJob.PWXMLHeader.MaxY

            If newJob.PWXMLHeader.OptypeId = 0 Then
                AddPWXMLBoundary(newJob, MainMap)
            End If
            If newJob.PWXMLHeader.OptypeId = 3 Then AddPWXMLPointJob(newJob, MainMap)
            If newJob.PWXMLHeader.OptypeId = 4 Then
                If newJob.PWXMLHeader.FeatureType = "Spot" Then
                    AddPWXMLFeatureSpotMap(newJob, MainMap)
                Else
                    AddPWXMLFeatureContinuousMap(newJob)
                End If
            End If
            If newJob.PWXMLHeader.OptypeId = 6 Then AddPWXMLZoneMap(newJob)

            If newJob.PWXMLHeader.OptypeId = 7 Then AddPWXMLVRTToMap(newJob)

            If newJob.PWXMLHeader.OptypeId = 8 Then AddPWXMLPointValues(newJob, MainMap)
            If newJob.PWXMLHeader.OptypeId = 9 Then AddPWXMLContourMap(newJob)
            If newJob.PWXMLHeader.OptypeId > 14 Then
                AddPWXMLAsAppliedMap(newJob)
            End If
        End If
        Return ext
    End Function
    ''' <summary>
    ''' Dispatches to the job map for types 3, 8 and above 14 only. Any other type, or a failed
    ''' load, returns Nothing, which ZoomToMinMaxForJob ignores.
    ''' </summary>
    Private Shared Function AddPWXMLToMapForJob(ByVal Filename As String) As MapExtents
        Dim newJob As New PWXML()
        If newJob.LoadXMLFile(Filename) Then
            newJob.ReadWholeJob()

            If newJob.PWXMLHeader.OptypeId = 3 Then
                Return AddPWXMLPointJob(newJob, JobMap)
            ElseIf newJob.PWXMLHeader.OptypeId = 8 Then
                Return AddPWXMLPointValues(newJob, JobMap)
            ElseIf newJob.PWXMLHeader.OptypeId > 14 Then
                Return AddPWXMLAsAppliedMapForJob(newJob)
            End If


        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Left-pads a hex colour string with zeros to six characters, so that an "ff" alpha prefix can
    ''' be added. For example, "ff00" becomes "00ff00". Strings of six or more characters are
    ''' returned unchanged.
    ''' </summary>
    Public Shared Function CorrectColorString(ByVal color As String) As String
        If color.Length < 6 Then
            Return StrDup(6 - color.Length, "0") + color
        Else
            Return color
        End If
    End Function
    ''' <summary>
    ''' Draws a boundary polygon filled with the colour from the first passthrough tag's hex value,
    ''' or transparent when there are no tags. A pen width of 0 and no hit testing make it a
    ''' background shape, and inserting at index 0 lets later layers draw over it.
    ''' </summary>
    Private Shared Function AddPWXMLBoundary(ByVal mypwxml As PWXML, ByVal thismap As GMapControl) As MapExtents
        Dim pointlist As New List(Of PointLatLng)
        For loop_point As Long = 0 To mypwxml.PWXMLPointCount - 1
            Dim newpoint As PointLatLng = New PointLatLng(mypwxml.PWXMLPoints(CInt(loop_point)).Latitude, mypwxml.PWXMLPoints(CInt(loop_point)).Longitude)
            pointlist.Add(newpoint)
        Next
        Dim boundarycolor As Color
        If mypwxml.PWXMLPassthroughTagCount > 0 Then
            boundarycolor = ColourHelper.HexStringToARGB(mypwxml.PWXMLPassthroughTags(0).PassThroughValue)
        Else
            boundarycolor = Color.Transparent
        End If
        Dim mapOverlay As New GMapOverlay("Boundary")
        Dim BlackBoxPolygon As New GMapPolygon(pointlist, "")
        BlackBoxPolygon.Fill = New SolidBrush(boundarycolor)
        BlackBoxPolygon.Stroke = New Pen(Color.Blue, 0)
        BlackBoxPolygon.IsHitTestVisible = False
        mapOverlay.Polygons.Add(BlackBoxPolygon)
        thismap.Overlays.Insert(0, mapOverlay)
        Return New MapExtents(mypwxml.PWXMLHeader.MinX, mypwxml.PWXMLHeader.MinY, mypwxml.PWXMLHeader.MaxX, mypwxml.PWXMLHeader.MaxY)
    End Function
    ''' <summary>
    ''' Adds one marker per point: blue when Completed is exactly "Yes", and green otherwise,
    ''' including when Completed is Nothing. Tag is the 0-based point index, and the point's Text is
    ''' always shown as a tooltip. Returns the header extents.
    ''' </summary>
    Private Shared Function AddPWXMLPointJob(ByVal mypwxml As PWXML, ByVal thismap As GMapControl) As MapExtents
        Dim mapOverlay As New GMapOverlay("PointJob")

        For loop_point As Long = 0 To mypwxml.PWXMLPointCount - 1

            Dim marker As GMarkerGoogle
            If Not IsNothing(mypwxml.PWXMLPoints(CInt(loop_point)).Completed) Then
                If mypwxml.PWXMLPoints(CInt(loop_point)).Completed = "Yes" Then
                    marker = New GMarkerGoogle(New PointLatLng(mypwxml.PWXMLPoints(CInt(loop_point)).Latitude, mypwxml.PWXMLPoints(CInt(loop_point)).Longitude), GMarkerGoogleType.blue_dot)
                Else
                    marker = New GMarkerGoogle(New PointLatLng(mypwxml.PWXMLPoints(CInt(loop_point)).Latitude, mypwxml.PWXMLPoints(CInt(loop_point)).Longitude), GMarkerGoogleType.green_dot)
                End If
            Else
                marker = New GMarkerGoogle(New PointLatLng(mypwxml.PWXMLPoints(CInt(loop_point)).Latitude, mypwxml.PWXMLPoints(CInt(loop_point)).Longitude), GMarkerGoogleType.green_dot)
            End If
            marker.Tag = loop_point.ToString
            marker.ToolTipText = mypwxml.PWXMLPoints(CInt(loop_point)).Text
            marker.ToolTipMode = MarkerTooltipMode.Always
            mapOverlay.Markers.Add(marker)

        Next

        thismap.Overlays.Add(mapOverlay)

        Return New MapExtents(mypwxml.PWXMLHeader.MinX, mypwxml.PWXMLHeader.MinY, mypwxml.PWXMLHeader.MaxX, mypwxml.PWXMLHeader.MaxY)

    End Function
    ''' <summary>
    ''' Feature spot maps follow the same marker rules as point jobs but use the "JobOverlay" Id.
    ''' ClearSingleJobOverlay therefore removes them, and ClearPointJobOverlays does not.
    ''' </summary>
    Private Shared Function AddPWXMLFeatureSpotMap(ByVal mypwxml As PWXML, ByVal thismap As GMapControl) As MapExtents
        Dim mapOverlay As New GMapOverlay("JobOverlay")

        For loop_point As Long = 0 To mypwxml.PWXMLPointCount - 1

            Dim marker As GMarkerGoogle
            If Not IsNothing(mypwxml.PWXMLPoints(CInt(loop_point)).Completed) Then
                If mypwxml.PWXMLPoints(CInt(loop_point)).Completed = "Yes" Then
                    marker = New GMarkerGoogle(New PointLatLng(mypwxml.PWXMLPoints(CInt(loop_point)).Latitude, mypwxml.PWXMLPoints(CInt(loop_point)).Longitude), GMarkerGoogleType.blue_dot)
                Else
                    marker = New GMarkerGoogle(New PointLatLng(mypwxml.PWXMLPoints(CInt(loop_point)).Latitude, mypwxml.PWXMLPoints(CInt(loop_point)).Longitude), GMarkerGoogleType.green_dot)
                End If
            Else
                marker = New GMarkerGoogle(New PointLatLng(mypwxml.PWXMLPoints(CInt(loop_point)).Latitude, mypwxml.PWXMLPoints(CInt(loop_point)).Longitude), GMarkerGoogleType.green_dot)
            End If
            marker.Tag = loop_point.ToString
            marker.ToolTipText = mypwxml.PWXMLPoints(CInt(loop_point)).Text
            marker.ToolTipMode = MarkerTooltipMode.Always
            mapOverlay.Markers.Add(marker)

        Next

        thismap.Overlays.Add(mapOverlay)

        Return New MapExtents(mypwxml.PWXMLHeader.MinX, mypwxml.PWXMLHeader.MinY, mypwxml.PWXMLHeader.MaxX, mypwxml.PWXMLHeader.MaxY)

    End Function
    ''' <summary>
    ''' Draws a continuous feature as a green strip of fixed width 2 for each pair of consecutive
    ''' points. Any pair where either point has a 0 latitude or longitude is skipped. A pair is
    ''' drawn when it is the first pair or when the previous point's switch status is not 1.
    ''' </summary>
    Private Shared Sub AddPWXMLFeatureContinuousMap(ByVal mypwxml As PWXML)
        Dim prevxpos As Double
        Dim prevypos As Double
        Dim xpos2 As Double
        Dim ypos2 As Double
        Dim prevswitchstate As Byte = 0
        Dim switchstate As Byte

        Dim mapOverlay As New GMapOverlay("JobOverlay")

        If mypwxml.PWXMLPointCount > 0 Then
            ' The loop runs to Count - 2 because each step also reads point i+1; a job with a
            ' single point draws nothing.
            For loop_point As Long = 0 To mypwxml.PWXMLPointCount - 2
                Dim segcolor As Short
                switchstate = mypwxml.PWXMLPoints(CInt(loop_point)).SwitchStatus
                If Not mypwxml.PWXMLPoints(CInt(loop_point)).Longitude = 0 And Not mypwxml.PWXMLPoints(CInt(loop_point)).Latitude = 0 And _
                   Not mypwxml.PWXMLPoints(CInt(loop_point + 1)).Longitude = 0 And Not mypwxml.PWXMLPoints(CInt(loop_point + 1)).Latitude = 0 Then
                    If (Not prevswitchstate = 1) Or loop_point = 0 Then
                        GPSHelper.ConvertGPSToMap(mypwxml.PWXMLPoints(CInt(loop_point)).Longitude, mypwxml.PWXMLPoints(CInt(loop_point)).Latitude, prevxpos, prevypos)
                        GPSHelper.ConvertGPSToMap(mypwxml.PWXMLPoints(CInt(loop_point + 1)).Longitude, mypwxml.PWXMLPoints(CInt(loop_point + 1)).Latitude, xpos2, ypos2)
                        segcolor = 255
                        Dim polyline As New GMapPolygon(BuildTrailLine(mypwxml.PWXMLPoints(CInt(loop_point)).Longitude, mypwxml.PWXMLPoints(CInt(loop_point)).Latitude, _
                                                                       mypwxml.PWXMLPoints(CInt(loop_point + 1)).Longitude, mypwxml.PWXMLPoints(CInt(loop_point + 1)).Latitude, 2), "")
                        polyline.Fill = New SolidBrush(Color.FromArgb(segcolor, 0, 255, 0))
                        polyline.Stroke = New Pen(Color.FromArgb(segcolor, 0, 255, 0), 1)
                        polyline.IsHitTestVisible = True
                        mapOverlay.Polygons.Add(polyline)
                    End If
                End If
                ' The switch status is carried forward even for skipped pairs, so the next pair is
                ' judged by the point just before it.
                prevswitchstate = switchstate
            Next
        End If
        MainMap.Overlays.Add(mapOverlay)
    End Sub
    ''' <summary>
    ''' Draws point values as red pushpins. With more than 100 values, the markers get no tag or
    ''' tooltip. With 100 or fewer, each carries its 0-based index and always shows its first value,
    ''' so 100 values are labelled and 101 are not.
    ''' </summary>
    Private Shared Function AddPWXMLPointValues(ByVal mypwxml As PWXML, ByVal thismap As GMapControl) As MapExtents
        Dim mapOverlay As New GMapOverlay("JobOverlay")
        If mypwxml.PWXMLPointValues.PointValuesCount > 100 Then

            For index As Long = 0 To mypwxml.PWXMLPointValues.PointValuesCount - 1
                Dim marker As New GMarkerGoogle(New PointLatLng(mypwxml.PWXMLPointValues.PointValues(CInt(index)).Point.Latitude, mypwxml.PWXMLPointValues.PointValues(CInt(index)).Point.Longitude), GMarkerGoogleType.red_pushpin)
                mapOverlay.Markers.Add(marker)
            Next

        Else

            For index As Long = 0 To mypwxml.PWXMLPointValues.PointValuesCount - 1
                Dim marker As New GMarkerGoogle(New PointLatLng(mypwxml.PWXMLPointValues.PointValues(CInt(index)).Point.Latitude, mypwxml.PWXMLPointValues.PointValues(CInt(index)).Point.Longitude), GMarkerGoogleType.red_pushpin)
                marker.Tag = index.ToString
                marker.ToolTipText = mypwxml.PWXMLPointValues.PointValues(CInt(index)).Values(0)
                marker.ToolTipMode = MarkerTooltipMode.Always
                mapOverlay.Markers.Add(marker)
            Next

        End If

        thismap.Overlays.Add(mapOverlay)

        Return New MapExtents(mypwxml.PWXMLHeader.MinX, mypwxml.PWXMLHeader.MinY, mypwxml.PWXMLHeader.MaxX, mypwxml.PWXMLHeader.MaxY)

    End Function
    ''' <summary>
    ''' Draws each polyline of a zone-map job as a hit-testable polygon. When the operation type
    ''' name starts with "OVR", the fill comes from a fixed ARGB hex constant and the outline is
    ''' thin and black. Otherwise the fill has alpha 0 and the outline is black with width 2.
    ''' </summary>
    Private Shared Sub AddPWXMLZoneMap(ByVal mypwxml As PWXML)
        Dim mapOverlay As New GMapOverlay("ZoneMap")
        For loop_PolyLine As Long = 0 To mypwxml.PWXMLPolyLineCount - 1
            Dim pointlist As New List(Of PointLatLng)
            For loop_nodes As Long = 0 To mypwxml.PWXMLPolyLine(CInt(loop_PolyLine)).NumPoints - 1
                Dim newpoint As PointLatLng = New PointLatLng(mypwxml.PWXMLPolyLine(CInt(loop_PolyLine)).Points(CInt(loop_nodes)).Latitude, mypwxml.PWXMLPolyLine(CInt(loop_PolyLine)).Points(CInt(loop_nodes)).Longitude)
                pointlist.Add(newpoint)
            Next
            If Left(mypwxml.PWXMLHeader.OpTypeName, 3) = "OVR" Then
                Dim boundarycolor As Color
                boundarycolor = Color.FromArgb(Convert.ToInt32("88888888", 16))
                Dim localPolygon As New GMapPolygon(pointlist, "")
                localPolygon.Fill = New SolidBrush(boundarycolor)
                localPolygon.Stroke = New Pen(Color.Black, 1)
                localPolygon.IsHitTestVisible = True
                mapOverlay.Polygons.Add(localPolygon)
            Else
                Dim localPolygon As New GMapPolygon(pointlist, "")
                localPolygon.Fill = New SolidBrush(Color.FromArgb(0, 255, 255, 255))
                localPolygon.Stroke = New Pen(Color.Black, 2)
                localPolygon.IsHitTestVisible = True
                mapOverlay.Polygons.Add(localPolygon)
            End If
        Next
        MainMap.Overlays.Add(mapOverlay)
    End Sub

    ''' <summary>
    ''' Converts a grid point to latitude and longitude with GPSHelper.ConvertMapToGPS, which takes
    ''' grid X and Y and outputs longitude then latitude.
    ''' </summary>
    Private Shared Function ConvertGridToPointLatLng(ByVal point As DoublePoint) As PointLatLng
        Dim result As New PointLatLng
        Dim tmp1 As Double = point.X
        Dim tmp2 As Double = point.Y
        GPSHelper.ConvertMapToGPS(tmp1, tmp2, result.Lng, result.Lat)
        Return result
    End Function

    ''' <summary>
    ''' Draws square zone cells given in grid coordinates. The ring is closed by repeating point1
    ''' after point4, which gives five points per square. The overlay is not hit-testable, and
    ''' ClearRotatedGridOverlay removes it.
    ''' </summary>
    Public Shared Sub AddGridZoneMap(ByVal zonePolygons As List(Of SquarePoly))
        Dim mapOverlay As New GMapOverlay("RotatedGridZoneMap")
        For Each polygon As SquarePoly In zonePolygons
            Dim pointlist As New List(Of PointLatLng)
            pointlist.Add(ConvertGridToPointLatLng(polygon.point1))
            pointlist.Add(ConvertGridToPointLatLng(polygon.point2))
            pointlist.Add(ConvertGridToPointLatLng(polygon.point3))
            pointlist.Add(ConvertGridToPointLatLng(polygon.point4))
            pointlist.Add(ConvertGridToPointLatLng(polygon.point1))
            Dim localPolygon As New GMapPolygon(pointlist, "")
            localPolygon.Fill = New SolidBrush(Color.FromArgb(0, 255, 255, 255))
            localPolygon.Stroke = New Pen(Color.Black, 2)
            localPolygon.IsHitTestVisible = False
            mapOverlay.Polygons.Add(localPolygon)
        Next
        MainMap.Overlays.Add(mapOverlay)
        Refresh(MainMap)
    End Sub

    ''' <summary>
    ''' Overload for general zone polygons. Their points are used exactly as given, and no closing
    ''' point is added.
    ''' </summary>
    Public Shared Sub AddGridZoneMap(ByVal zonePolygons As List(Of ZonePolygon))
        Dim mapOverlay As New GMapOverlay("RotatedGridZoneMap")
        For Each pravZone As ZonePolygon In zonePolygons
            Dim pointlist As New List(Of PointLatLng)
            For Each point As DoublePoint In pravZone.points
                pointlist.Add(ConvertGridToPointLatLng(point))
            Next
            Dim localPolygon As New GMapPolygon(pointlist, "")
            localPolygon.Fill = New SolidBrush(Color.FromArgb(0, 255, 255, 255))
            localPolygon.Stroke = New Pen(Color.Black, 2)
            localPolygon.IsHitTestVisible = False
            mapOverlay.Polygons.Add(localPolygon)
        Next
        MainMap.Overlays.Add(mapOverlay)
        Refresh(MainMap)
    End Sub

    ''' <summary>
    ''' Draws contour polygons, each filled with its own colour. For the subtypes "EC Data", "Deep"
    ''' and "Altitude", and any subtype containing "Shallow", the outline uses the fill colour so
    ''' neighbouring bands show no black edges; other subtypes get black outlines. The overlay is
    ''' inserted at index 0 so other layers draw over it.
    ''' </summary>
    Private Shared Sub AddPWXMLContourMap(ByVal mypwxml As PWXML)
        Dim mapOverlay As New GMapOverlay("JobOverlay")
        Dim blacklines As Boolean = True
        If mypwxml.PWXMLHeader.OpSubtypename = "EC Data" Or mypwxml.PWXMLHeader.OpSubtypename = "Deep" Or mypwxml.PWXMLHeader.OpSubtypename.Contains("Shallow") Or mypwxml.PWXMLHeader.OpSubtypename = "Altitude" Then
            blacklines = False
        End If
        For polyIndex As Integer = 0 To mypwxml.PWXMLContourMap.PolygonCount - 1

            Dim pointlist As New List(Of PointLatLng)
            For pointIndex As Long = 0 To mypwxml.PWXMLContourMap.Polygons(polyIndex).PointCount - 1
                Dim newpoint As PointLatLng = New PointLatLng(mypwxml.PWXMLContourMap.Polygons(CInt(polyIndex)).Points(CInt(pointIndex)).Latitude, mypwxml.PWXMLContourMap.Polygons(CInt(polyIndex)).Points(CInt(pointIndex)).Longitude)
                pointlist.Add(newpoint)
            Next
            Dim contourcolor As Color
            Dim ContourBr As SolidBrush
            ' Adding "ff" in front of the padded six-digit colour gives a fully opaque ARGB value;
            ' for example, "ff00" becomes "ff00ff00", which is opaque green. Convert.ToInt32 with
            ' base 16 reads the top bit as a sign, and Color.FromArgb accepts the resulting
            ' negative value.
            contourcolor = Color.FromArgb(Convert.ToInt32("ff" + CorrectColorString(mypwxml.PWXMLContourMap.Polygons(CInt(polyIndex)).Colour), 16))
            ContourBr = New SolidBrush(contourcolor)
            Dim localPolygon As New GMapPolygon(pointlist, "")
            localPolygon.Fill = New SolidBrush(contourcolor)
            If blacklines Then
                localPolygon.Stroke = New Pen(Color.Black, 1)
            Else
                localPolygon.Stroke = New Pen(contourcolor, 1)
            End If
            localPolygon.IsHitTestVisible = True
            mapOverlay.Polygons.Add(localPolygon)
        Next
        MainMap.Overlays.Insert(0, mapOverlay)
    End Sub

    ''' <summary>
    ''' Draws VRT polygons like the contour map, but always with black outlines. The colour string
    ''' gets "ff" added in front without padding, so it must already be six hex digits.
    ''' </summary>
    Private Shared Sub AddPWXMLVRTToMap(ByVal mypwxml As PWXML)
        Dim mapOverlay As New GMapOverlay("JobOverlay")
        For polyIndex As Integer = 0 To mypwxml.PWXMLPolyVRTPolygonsCount - 1

            Dim pointlist As New List(Of PointLatLng)
            For pointIndex As Integer = 0 To mypwxml.PWXMLPolyVRTPolygons(polyIndex).PointsCount - 1
                Dim newpoint As PointLatLng = New PointLatLng(mypwxml.PWXMLPolyVRTPolygons(polyIndex).Points(pointIndex).Latitude, mypwxml.PWXMLPolyVRTPolygons(polyIndex).Points(pointIndex).Longitude)
                pointlist.Add(newpoint)
            Next
            Dim contourcolor As Color
            Dim ContourBr As SolidBrush
            contourcolor = Color.FromArgb(Convert.ToInt32("ff" + mypwxml.PWXMLPolyVRTPolygons(polyIndex).Colour, 16))
            ContourBr = New SolidBrush(contourcolor)
            Dim localPolygon As New GMapPolygon(pointlist, "")
            localPolygon.Fill = New SolidBrush(contourcolor)
            localPolygon.Stroke = New Pen(Color.Black, 1)
            localPolygon.IsHitTestVisible = True
            mapOverlay.Polygons.Add(localPolygon)
        Next
        MainMap.Overlays.Insert(0, mapOverlay)

    End Sub

    ''' <summary>
    ''' Draws an as-applied job on the job map as one strip per pair of consecutive points. Strip
    ''' width comes from the header's ImplementWidth, and ColourMapBy picks the colour at alpha 128.
    ''' A pair is drawn when both switch states are non-zero, when it is the first pair, or when
    ''' ShowAllPoints is true. With FilterMapByDistance on, the pair must also pass the gap test
    ''' unless ShowAllPoints is true. Returns the header extents.
    ''' </summary>
    Private Shared Function AddPWXMLAsAppliedMapForJob(ByVal mypwxml As PWXML) As MapExtents
        Dim xpos2 As Double
        Dim ypos2 As Double
        Dim xpos1 As Double
        Dim ypos1 As Double
        Dim prevswitchstate As Byte = 0
        Dim switchstate As Byte = 0
        Dim TransparencyLevel As Short
        Dim PassesCurrentFilter As Boolean

        TransparencyLevel = 128

        Dim mapOverlay As New GMapOverlay("JobOverlay")

        If mypwxml.PWXMLPointCount > 0 Then
            ' The loop runs to Count - 2 because each step reads point i+1, so a single-point job
            ' draws nothing.
            For loop_point As Long = 0 To mypwxml.PWXMLPointCount - 2
                switchstate = mypwxml.PWXMLPoints(CInt(loop_point)).SwitchStatus
                ' Pairs where either point has a 0 latitude or longitude are skipped, whatever the
                ' other settings.
                If Not mypwxml.PWXMLPoints(CInt(loop_point)).Longitude = 0 And Not mypwxml.PWXMLPoints(CInt(loop_point)).Latitude = 0 And _
                   Not mypwxml.PWXMLPoints(CInt(loop_point + 1)).Longitude = 0 And Not mypwxml.PWXMLPoints(CInt(loop_point + 1)).Latitude = 0 Then
                    ' In VB, And binds tighter than Or, so this reads as (previous on And current
                    ' on) Or first pair Or ShowAllPoints.
                    If prevswitchstate <> 0 And switchstate <> 0 Or loop_point = 0 Or ShowAllPoints = True Then

                        PassesCurrentFilter = True

                        ' Gap test: a jump over 50, in CalcDistance's units, always fails. A jump
                        ' over 20 also fails when the timestamps are more than 300 seconds apart.
                        ' For example, 30 apart with a 400-second gap is dropped, 30 apart with a
                        ' 100-second gap is kept, and 60 apart is dropped whatever the time.
                        If FilterMapByDistance = True Then

                            Dim distance As Double

                            distance = GPSHelper.CalcDistance(mypwxml.PWXMLPoints(CInt(loop_point)).Latitude, _
                                                              mypwxml.PWXMLPoints(CInt(loop_point)).Longitude, _
                                                              mypwxml.PWXMLPoints(CInt(loop_point + 1)).Latitude, _
                                                              mypwxml.PWXMLPoints(CInt(loop_point + 1)).Longitude, "")

                            If distance > 50 Then PassesCurrentFilter = False

                            If distance > 20 Then
                                ' Timestamps of 6 characters or fewer skip the time check, so a
                                ' jump between 20 and 50 then passes.
                                If Not mypwxml.PWXMLPoints(CInt(loop_point)).TimeStamp.Length <= 6 Then
                                    Dim FirstIsoDateTime As Date
                                    Dim SecondIsoDateTime As Date
                                    FirstIsoDateTime = mypwxml.ConvertISODateTimeToDateTime(mypwxml.PWXMLPoints(CInt(loop_point)).TimeStamp)
                                    SecondIsoDateTime = mypwxml.ConvertISODateTimeToDateTime(mypwxml.PWXMLPoints(CInt(loop_point + 1)).TimeStamp)
                                    If SecondIsoDateTime.Subtract(FirstIsoDateTime).TotalSeconds > 300 Then PassesCurrentFilter = False
                                End If
                            End If

                        End If

                        If PassesCurrentFilter Or ShowAllPoints = True Then

                            GPSHelper.ConvertGPSToMap(mypwxml.PWXMLPoints(CInt(loop_point)).Longitude, mypwxml.PWXMLPoints(CInt(loop_point)).Latitude, xpos1, ypos1)
                            GPSHelper.ConvertGPSToMap(mypwxml.PWXMLPoints(CInt(loop_point + 1)).Longitude, mypwxml.PWXMLPoints(CInt(loop_point + 1)).Latitude, xpos2, ypos2)

                            ' Mode 0 colours by the first point's actual rate as a percentage of
                            ' its target. Below 40 is red, 40 to under 70 orange, 70 to under 130
                            ' green, and 130 or more cyan; an actual of 0 overrides to black. For
                            ' example, actual 90 against target 100 gives 90 percent, which is
                            ' green. A target of 0 skips the division and draws plain green.
                            If ColourMapBy = 0 Then
                                If Not mypwxml.PWXMLPoints(CInt(loop_point)).TargetRate = 0 Then
                                    Dim percentage As Double = CType((mypwxml.PWXMLPoints(CInt(loop_point)).ActualRate / _
                                                                      mypwxml.PWXMLPoints(CInt(loop_point)).TargetRate) * 100, Double)
                                    Dim ratecolor As Color
                                    ratecolor = Color.FromArgb(128, 128, 128, 128)
                                    If percentage < 40 Then
                                        ratecolor = Color.FromArgb(TransparencyLevel, 255, 0, 0)
                                    End If
                                    If percentage >= 40 And percentage < 70 Then
                                        ratecolor = Color.FromArgb(TransparencyLevel, 255, 128, 0)
                                    End If
                                    If percentage >= 70 And percentage < 130 Then
                                        ratecolor = Color.FromArgb(TransparencyLevel, 0, 255, 0)
                                    End If
                                    If percentage >= 130 Then
                                        ratecolor = Color.FromArgb(TransparencyLevel, 0, 255, 255)
                                    End If
                                    If mypwxml.PWXMLPoints(CInt(loop_point)).ActualRate = 0 Then
                                        ratecolor = Color.FromArgb(TransparencyLevel, 0, 0, 0)
                                    End If
                                    Dim polyline As New GMapPolygon(BuildTrailLine(mypwxml.PWXMLPoints(CInt(loop_point)).Longitude, mypwxml.PWXMLPoints(CInt(loop_point)).Latitude, _
                                                                                   mypwxml.PWXMLPoints(CInt(loop_point + 1)).Longitude, mypwxml.PWXMLPoints(CInt(loop_point + 1)).Latitude, mypwxml.PWXMLHeader.ImplementWidth), "")
                                    polyline.Fill = New SolidBrush(ratecolor)
                                    polyline.Stroke = New Pen(ratecolor, 1)
                                    polyline.IsHitTestVisible = True
                                    mapOverlay.Polygons.Add(polyline)
                                Else
                                    Dim polyline As New GMapPolygon(BuildTrailLine(mypwxml.PWXMLPoints(CInt(loop_point)).Longitude, mypwxml.PWXMLPoints(CInt(loop_point)).Latitude, _
                                                                                   mypwxml.PWXMLPoints(CInt(loop_point + 1)).Longitude, mypwxml.PWXMLPoints(CInt(loop_point + 1)).Latitude, mypwxml.PWXMLHeader.ImplementWidth), "")
                                    polyline.Fill = New SolidBrush(Color.FromArgb(TransparencyLevel, 0, 255, 0))
                                    polyline.Stroke = New Pen(Color.FromArgb(TransparencyLevel, 0, 255, 0), 1)
                                    polyline.IsHitTestVisible = True
                                    mapOverlay.Polygons.Add(polyline)
                                End If
                            End If
                            ' Switch-state mode colours a strip black when the first point's
                            ' switch status is 0, and green otherwise.
                            If ColourMapBy = ColourMapMode.SWITCH_STATE Then
                                Dim ratecolor As Color
                                ratecolor = Color.FromArgb(128, 128, 128, 128)
                                If mypwxml.PWXMLPoints(CInt(loop_point)).SwitchStatus = 0 Then
                                    ratecolor = Color.FromArgb(TransparencyLevel, 0, 0, 0)
                                Else
                                    ratecolor = Color.FromArgb(TransparencyLevel, 0, 255, 0)
                                End If
                                Dim polyline As New GMapPolygon(BuildTrailLine(mypwxml.PWXMLPoints(CInt(loop_point)).Longitude, mypwxml.PWXMLPoints(CInt(loop_point)).Latitude, _
                                                                               mypwxml.PWXMLPoints(CInt(loop_point + 1)).Longitude, mypwxml.PWXMLPoints(CInt(loop_point + 1)).Latitude, mypwxml.PWXMLHeader.ImplementWidth), "")
                                polyline.Fill = New SolidBrush(ratecolor)
                                polyline.Stroke = New Pen(ratecolor, 1)
                                polyline.IsHitTestVisible = True
                                mapOverlay.Polygons.Add(polyline)
                            End If
                            ' Low-speed bands use the first point's speed as stored in the file:
                            ' below 0.5 black, up to 1.0 red, up to 2.5 green, up to 5.0 cyan, and
                            ' 5.0 or more blue. For example, a speed of 1.8 is green.
                            If ColourMapBy = ColourMapMode.LOW_SPEED Then
                                Dim ratecolor As Color
                                Dim tempSpeed As Double
                                tempSpeed = mypwxml.PWXMLPoints(CInt(loop_point)).Speed
                                ratecolor = Color.FromArgb(TransparencyLevel, 128, 128, 128)
                                If tempSpeed < 0.5 Then ratecolor = Color.FromArgb(TransparencyLevel, 0, 0, 0)
                                If tempSpeed >= 0.5 And tempSpeed < 1.0 Then ratecolor = Color.FromArgb(TransparencyLevel, 255, 0, 0)
                                If tempSpeed >= 1.0 And tempSpeed < 2.5 Then ratecolor = Color.FromArgb(TransparencyLevel, 0, 255, 0)
                                If tempSpeed >= 2.5 And tempSpeed < 5.0 Then ratecolor = Color.FromArgb(TransparencyLevel, 0, 255, 255)
                                If tempSpeed >= 5.0 Then ratecolor = Color.FromArgb(TransparencyLevel, 0, 0, 255)
                                Dim polyline As New GMapPolygon(BuildTrailLine(mypwxml.PWXMLPoints(CInt(loop_point)).Longitude, mypwxml.PWXMLPoints(CInt(loop_point)).Latitude, _
                                                                               mypwxml.PWXMLPoints(CInt(loop_point + 1)).Longitude, mypwxml.PWXMLPoints(CInt(loop_point + 1)).Latitude, mypwxml.PWXMLHeader.ImplementWidth), "")
                                polyline.Fill = New SolidBrush(ratecolor)
                                polyline.Stroke = New Pen(ratecolor, 1)
                                polyline.IsHitTestVisible = True
                                mapOverlay.Polygons.Add(polyline)
                            End If
                            ' Mid-speed bands: below 0.5 black, up to 5.5 red, up to 6.5 orange,
                            ' up to 7.5 green, up to 8.5 cyan, then blue. For example, a speed of
                            ' 7.0 is green.
                            If ColourMapBy = ColourMapMode.MID_SPEED Then
                                Dim ratecolor As Color
                                Dim tempSpeed As Double
                                tempSpeed = mypwxml.PWXMLPoints(CInt(loop_point)).Speed
                                ratecolor = Color.FromArgb(TransparencyLevel, 128, 128, 128)
                                If tempSpeed < 0.5 Then ratecolor = Color.FromArgb(TransparencyLevel, 0, 0, 0)
                                If tempSpeed >= 0.5 And tempSpeed < 5.5 Then ratecolor = Color.FromArgb(TransparencyLevel, 255, 0, 0)
                                If tempSpeed >= 5.5 And tempSpeed < 6.5 Then ratecolor = Color.FromArgb(TransparencyLevel, 255, 128, 0)
                                If tempSpeed >= 6.5 And tempSpeed < 7.5 Then ratecolor = Color.FromArgb(TransparencyLevel, 0, 255, 0)
                                If tempSpeed >= 7.5 And tempSpeed < 8.5 Then ratecolor = Color.FromArgb(TransparencyLevel, 0, 255, 255)
                                If tempSpeed >= 8.5 Then ratecolor = Color.FromArgb(TransparencyLevel, 0, 0, 255)
                                Dim polyline As New GMapPolygon(BuildTrailLine(mypwxml.PWXMLPoints(CInt(loop_point)).Longitude, mypwxml.PWXMLPoints(CInt(loop_point)).Latitude, _
                                                                               mypwxml.PWXMLPoints(CInt(loop_point + 1)).Longitude, mypwxml.PWXMLPoints(CInt(loop_point + 1)).Latitude, mypwxml.PWXMLHeader.ImplementWidth), "")
                                polyline.Fill = New SolidBrush(ratecolor)
                                polyline.Stroke = New Pen(ratecolor, 1)
                                polyline.IsHitTestVisible = True
                                mapOverlay.Polygons.Add(polyline)
                            End If
                            ' High-speed bands: below 0.5 black, up to 5 red, up to 10 orange, up
                            ' to 15 green, up to 20 cyan, then blue. For example, a speed of 12 is
                            ' green.
                            If ColourMapBy = ColourMapMode.HIGH_SPEED Then
                                Dim ratecolor As Color
                                Dim tempSpeed As Double
                                tempSpeed = mypwxml.PWXMLPoints(CInt(loop_point)).Speed
                                ratecolor = Color.FromArgb(TransparencyLevel, 128, 128, 128)
                                If tempSpeed < 0.5 Then ratecolor = Color.FromArgb(TransparencyLevel, 0, 0, 0)
                                If tempSpeed >= 0.5 And tempSpeed < 5.0 Then ratecolor = Color.FromArgb(TransparencyLevel, 255, 0, 0)
                                If tempSpeed >= 5.0 And tempSpeed < 10.0 Then ratecolor = Color.FromArgb(TransparencyLevel, 255, 128, 0)
                                If tempSpeed >= 10.0 And tempSpeed < 15.0 Then ratecolor = Color.FromArgb(TransparencyLevel, 0, 255, 0)
                                If tempSpeed >= 15.0 And tempSpeed < 20.0 Then ratecolor = Color.FromArgb(TransparencyLevel, 0, 255, 255)
                                If tempSpeed >= 20.0 Then ratecolor = Color.FromArgb(TransparencyLevel, 0, 0, 255)
                                Dim polyline As New GMapPolygon(BuildTrailLine(mypwxml.PWXMLPoints(CInt(loop_point)).Longitude, mypwxml.PWXMLPoints(CInt(loop_point)).Latitude, _
                                                                               mypwxml.PWXMLPoints(CInt(loop_point + 1)).Longitude, mypwxml.PWXMLPoints(CInt(loop_point + 1)).Latitude, mypwxml.PWXMLHeader.ImplementWidth), "")
                                polyline.Fill = New SolidBrush(ratecolor)
                                polyline.Stroke = New Pen(ratecolor, 1)
                                polyline.IsHitTestVisible = True
                                mapOverlay.Polygons.Add(polyline)
                            End If
                            ' Reads the point's Text as comma-separated "key:value" parts, and the
                            ' value of the first part decides: "0" is red and anything else green.
                            ' Empty text gives opaque black. Fewer than two parts, or a first part
                            ' without exactly one colon, leaves it grey. For example, "a:0,b:1" is
                            ' red.
                            If ColourMapBy = ColourMapMode.BLUETOOTH_STATUS Then
                                Dim ratecolor As Color
                                Dim tempString As String
                                ratecolor = Color.FromArgb(TransparencyLevel, 128, 128, 128)
                                tempString = mypwxml.PWXMLPoints(CInt(loop_point)).Text
                                If tempString = vbNullString Then
                                    ratecolor = Color.Black
                                Else
                                    Dim tmpstr() As String = tempString.Split(","c)
                                    If Linq.Enumerable.Count(tmpstr) >= 2 Then
                                        Dim tmpstr2() As String = tmpstr(0).Split(":"c)
                                        If Linq.Enumerable.Count(tmpstr2) = 2 Then
                                            If tmpstr2(1) = "0" Then
                                                ratecolor = Color.FromArgb(TransparencyLevel, 255, 0, 0)
                                            Else
                                                ratecolor = Color.FromArgb(TransparencyLevel, 0, 255, 0)
                                            End If
                                        End If
                                    End If
                                End If
                                Dim polyline As New GMapPolygon(BuildTrailLine(mypwxml.PWXMLPoints(CInt(loop_point)).Longitude, mypwxml.PWXMLPoints(CInt(loop_point)).Latitude, _
                                                                               mypwxml.PWXMLPoints(CInt(loop_point + 1)).Longitude, mypwxml.PWXMLPoints(CInt(loop_point + 1)).Latitude, mypwxml.PWXMLHeader.ImplementWidth), "")
                                polyline.Fill = New SolidBrush(ratecolor)
                                polyline.Stroke = New Pen(ratecolor, 1)
                                polyline.IsHitTestVisible = True
                                mapOverlay.Polygons.Add(polyline)
                            End If
                            ' The Text is read only for jobs whose header CustomerName is "Master
                            ' Record"; any other job is all green. The second part's value
                            ' decides, "0" red and anything else green, so "a:0,b:1" is green
                            ' here.
                            If ColourMapBy = ColourMapMode.INJOB_STATUS Then
                                Dim ratecolor As Color
                                Dim tempString As String
                                ratecolor = Color.FromArgb(TransparencyLevel, 128, 128, 128)
                                If Not mypwxml.PWXMLHeader.CustomerName = "Master Record" Then
                                    ratecolor = Color.FromArgb(TransparencyLevel, 0, 255, 0)
                                Else
                                    tempString = mypwxml.PWXMLPoints(CInt(loop_point)).Text
                                    If tempString = vbNullString Then
                                        ratecolor = Color.Black
                                    Else
                                        Dim tmpstr() As String = tempString.Split(","c)
                                        If Linq.Enumerable.Count(tmpstr) >= 2 Then
                                            Dim tmpstr2() As String = tmpstr(1).Split(":"c)
                                            If Linq.Enumerable.Count(tmpstr2) = 2 Then
                                                If tmpstr2(1) = "0" Then
                                                    ratecolor = Color.FromArgb(TransparencyLevel, 255, 0, 0)
                                                Else
                                                    ratecolor = Color.FromArgb(TransparencyLevel, 0, 255, 0)
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                                Dim polyline As New GMapPolygon(BuildTrailLine(mypwxml.PWXMLPoints(CInt(loop_point)).Longitude, mypwxml.PWXMLPoints(CInt(loop_point)).Latitude, _
                                                                               mypwxml.PWXMLPoints(CInt(loop_point + 1)).Longitude, mypwxml.PWXMLPoints(CInt(loop_point + 1)).Latitude, mypwxml.PWXMLHeader.ImplementWidth), "")
                                polyline.Fill = New SolidBrush(ratecolor)
                                polyline.Stroke = New Pen(ratecolor, 1)
                                polyline.IsHitTestVisible = True
                                mapOverlay.Polygons.Add(polyline)
                            End If
                            ' Needs exactly three comma parts. The third part's value maps -1 to
                            ' translucent black, 0 to green, 1 to orange and 2 to red; anything
                            ' else, including empty text, stays opaque black. For example,
                            ' "a:1,b:1,c:2" is red.
                            If ColourMapBy = ColourMapMode.RAVEN_RATEMODE Then
                                Dim ratecolor As Color
                                Dim tempString As String
                                ratecolor = Color.Black
                                tempString = mypwxml.PWXMLPoints(CInt(loop_point)).Text
                                If Not tempString = vbNullString Then
                                    Dim tmpstr() As String = tempString.Split(","c)
                                    If Linq.Enumerable.Count(tmpstr) = 3 Then
                                        Dim tmpstr2() As String = tmpstr(2).Split(":"c)
                                        If Linq.Enumerable.Count(tmpstr2) = 2 Then
                                            If tmpstr2(1) = "-1" Then
                                                ratecolor = Color.FromArgb(TransparencyLevel, 0, 0, 0)
                                            End If
                                            If tmpstr2(1) = "0" Then
                                                ratecolor = Color.FromArgb(TransparencyLevel, 0, 255, 0)
                                            End If
                                            If tmpstr2(1) = "1" Then
                                                ratecolor = Color.FromArgb(TransparencyLevel, 255, 128, 0)
                                            End If
                                            If tmpstr2(1) = "2" Then
                                                ratecolor = Color.FromArgb(TransparencyLevel, 255, 0, 0)
                                            End If
                                        End If
                                    End If
                                End If
                                Dim polyline As New GMapPolygon(BuildTrailLine(mypwxml.PWXMLPoints(CInt(loop_point)).Longitude, mypwxml.PWXMLPoints(CInt(loop_point)).Latitude, _
                                                                               mypwxml.PWXMLPoints(CInt(loop_point + 1)).Longitude, mypwxml.PWXMLPoints(CInt(loop_point + 1)).Latitude, mypwxml.PWXMLHeader.ImplementWidth), "")
                                polyline.Fill = New SolidBrush(ratecolor)
                                polyline.Stroke = New Pen(ratecolor, 1)
                                polyline.IsHitTestVisible = True
                                mapOverlay.Polygons.Add(polyline)

                            End If

                        End If

                    End If
                End If
                ' The switch state is carried forward for every pair, drawn or not, so the next
                ' pair's switch test uses the point just before it.
                prevswitchstate = switchstate
            Next
        End If

        ' The overlay is added to the job map even when it holds no strips.
        JobMap.Overlays.Add(mapOverlay)

        Return New MapExtents(mypwxml.PWXMLHeader.MinX, mypwxml.PWXMLHeader.MinY, mypwxml.PWXMLHeader.MaxX, mypwxml.PWXMLHeader.MaxY)

    End Function

    ''' <summary>
    ''' Main-map version of the as-applied trail. It uses the same zero-position and gap rules as
    ''' the job-map version, but it never reads ShowAllPoints or ColourMapBy. A pair is drawn when
    ''' it is the first pair or when the previous point's switch state is non-zero. It is always
    ''' coloured by actual against target rate, with the same bands: red below 40 percent, orange to
    ''' 70, green to 130, cyan above, black for zero actual, and plain green for zero target.
    ''' </summary>
    Private Shared Sub AddPWXMLAsAppliedMap(ByVal mypwxml As PWXML)
        Dim xpos2 As Double
        Dim ypos2 As Double
        Dim xpos1 As Double
        Dim ypos1 As Double
        Dim prevswitchstate As Byte = 0
        Dim switchstate As Byte = 0

        Dim mapOverlay As New GMapOverlay("JobOverlay")

        If mypwxml.PWXMLPointCount > 0 Then
            For loop_point As Long = 0 To mypwxml.PWXMLPointCount - 2
                Dim segcolor As Short
                switchstate = mypwxml.PWXMLPoints(CInt(loop_point)).SwitchStatus
                If Not mypwxml.PWXMLPoints(CInt(loop_point)).Longitude = 0 And Not mypwxml.PWXMLPoints(CInt(loop_point)).Latitude = 0 And _
                   Not mypwxml.PWXMLPoints(CInt(loop_point + 1)).Longitude = 0 And Not mypwxml.PWXMLPoints(CInt(loop_point + 1)).Latitude = 0 Then
                    If prevswitchstate <> 0 Or loop_point = 0 Then
                        Dim PassesCurrentFilter As Boolean = True
                        If FilterMapByDistance = True Then

                            Dim distance As Double

                            distance = GPSHelper.CalcDistance(mypwxml.PWXMLPoints(CInt(loop_point)).Latitude, _
                                                              mypwxml.PWXMLPoints(CInt(loop_point)).Longitude, _
                                                              mypwxml.PWXMLPoints(CInt(loop_point + 1)).Latitude, _
                                                              mypwxml.PWXMLPoints(CInt(loop_point + 1)).Longitude, "")

                            If distance > 50 Then PassesCurrentFilter = False

                            If distance > 20 Then
                                If Not mypwxml.PWXMLPoints(CInt(loop_point)).TimeStamp.Length <= 6 Then
                                    Dim FirstIsoDateTime As Date = mypwxml.ConvertISODateTimeToDateTime(mypwxml.PWXMLPoints(CInt(loop_point)).TimeStamp)
                                    Dim SecondIsoDateTime As Date = mypwxml.ConvertISODateTimeToDateTime(mypwxml.PWXMLPoints(CInt(loop_point + 1)).TimeStamp)
                                    If SecondIsoDateTime.Subtract(FirstIsoDateTime).TotalSeconds > 300 Then PassesCurrentFilter = False
                                End If
                            End If

                        End If

                        If PassesCurrentFilter Then

                            GPSHelper.ConvertGPSToMap(mypwxml.PWXMLPoints(CInt(loop_point)).Longitude, mypwxml.PWXMLPoints(CInt(loop_point)).Latitude, xpos1, ypos1)
                            GPSHelper.ConvertGPSToMap(mypwxml.PWXMLPoints(CInt(loop_point + 1)).Longitude, mypwxml.PWXMLPoints(CInt(loop_point + 1)).Latitude, xpos2, ypos2)

                            segcolor = 128
                            If Not mypwxml.PWXMLPoints(CInt(loop_point)).TargetRate = 0 Then
                                Dim percentage As Double = CType((mypwxml.PWXMLPoints(CInt(loop_point)).ActualRate / _
                                                                  mypwxml.PWXMLPoints(CInt(loop_point)).TargetRate) * 100, Double)
                                Dim ratecolor As Color
                                ratecolor = Color.FromArgb(segcolor, 128, 128, 128)
                                If percentage < 40 Then
                                    ratecolor = Color.FromArgb(segcolor, 255, 0, 0)
                                End If
                                If percentage >= 40 And percentage < 70 Then
                                    ratecolor = Color.FromArgb(segcolor, 255, 128, 0)
                                End If
                                If percentage >= 70 And percentage < 130 Then
                                    ratecolor = Color.FromArgb(segcolor, 0, 255, 0)
                                End If
                                If percentage >= 130 Then
                                    ratecolor = Color.FromArgb(segcolor, 0, 255, 255)
                                End If
                                If mypwxml.PWXMLPoints(CInt(loop_point)).ActualRate = 0 Then
                                    ratecolor = Color.FromArgb(segcolor, 0, 0, 0)
                                End If
                                Dim polyline As New GMapPolygon(BuildTrailLine(mypwxml.PWXMLPoints(CInt(loop_point)).Longitude, mypwxml.PWXMLPoints(CInt(loop_point)).Latitude, _
                                                                               mypwxml.PWXMLPoints(CInt(loop_point + 1)).Longitude, mypwxml.PWXMLPoints(CInt(loop_point + 1)).Latitude, mypwxml.PWXMLHeader.ImplementWidth), "")
                                polyline.Fill = New SolidBrush(ratecolor)
                                polyline.Stroke = New Pen(ratecolor, 1)
                                polyline.IsHitTestVisible = True
                                mapOverlay.Polygons.Add(polyline)
                            Else
                                Dim polyline As New GMapPolygon(BuildTrailLine(mypwxml.PWXMLPoints(CInt(loop_point)).Longitude, mypwxml.PWXMLPoints(CInt(loop_point)).Latitude, _
                                                                               mypwxml.PWXMLPoints(CInt(loop_point + 1)).Longitude, mypwxml.PWXMLPoints(CInt(loop_point + 1)).Latitude, mypwxml.PWXMLHeader.ImplementWidth), "")
                                polyline.Fill = New SolidBrush(Color.FromArgb(segcolor, 0, 255, 0))
                                polyline.Stroke = New Pen(Color.FromArgb(segcolor, 0, 255, 0), 1)
                                polyline.IsHitTestVisible = True
                                mapOverlay.Polygons.Add(polyline)
                            End If
                        End If
                    End If
                End If
                prevswitchstate = switchstate
            Next
        End If

        MainMap.Overlays.Add(mapOverlay)

    End Sub

    ''' <summary>
    ''' Builds one trail segment as a closed seven-point polygon around the line from (GPSx1, GPSy1)
    ''' to (GPSx2, GPSy2), given as longitude and latitude. Both ends are converted to grid
    ''' coordinates and the heading from start to end is found. Points are then placed LineWidth/2
    ''' away: behind the start, to one side at the start and at the end, ahead of the end, to the
    ''' other side at the end and at the start, and behind the start again to close the ring. The
    ''' pointed ends make consecutive segments overlap so the trail shows no gaps at bends. Any
    ''' exception returns the points built so far, possibly none.
    ''' </summary>
    Private Shared Function BuildTrailLine(ByVal GPSx1 As Double, ByVal GPSy1 As Double, ByVal GPSx2 As Double, ByVal GPSy2 As Double, ByVal LineWidth As Double) As List(Of PointLatLng)
        Dim result As New List(Of PointLatLng)
        Try
            Dim ptx1 As Double
            Dim pty1 As Double
            Dim ptx2 As Double
            Dim pty2 As Double
            GPSHelper.ConvertGPSToMap(GPSx1, GPSy1, ptx1, pty1)
            GPSHelper.ConvertGPSToMap(GPSx2, GPSy2, ptx2, pty2)

            Dim trackHeading As Double
            trackHeading = GPSHelper.CalcHeading(ptx1, pty1, ptx2, pty2)

            'calc 4 corners of trail line and use box left line and bottom line to join consecutive segments without a gap.
            Dim offsetY1 As Double
            Dim offsetX1 As Double
            Dim tempOffsetY1 As Double
            Dim tempOffsetX1 As Double
            Dim Anglei As Double
            'Top Left corner (bottom left if driving north)
            Anglei = GPSHelper.CorrectAngle(trackHeading - 180)
            GPSHelper.CalcOffsetPosition(ptx1, pty1, offsetY1, offsetX1, Anglei, LineWidth / 2)
            ' The names do not match what the variables hold. offsetY1 is passed where
            ' ConvertMapToGPS takes the grid X (see ConvertGridToPointLatLng), and its third and
            ' fourth outputs are longitude and latitude. So tempOffsetX1 holds the latitude, which
            ' is why PointLatLng receives it first.
            GPSHelper.ConvertMapToGPS(offsetY1, offsetX1, tempOffsetY1, tempOffsetX1)
            result.Add(New PointLatLng(tempOffsetX1, tempOffsetY1))
            'Top Right corner (bottom right if driving north)
            Anglei = GPSHelper.CorrectAngle(trackHeading - 90)
            GPSHelper.CalcOffsetPosition(ptx1, pty1, offsetY1, offsetX1, Anglei, LineWidth / 2)
            GPSHelper.ConvertMapToGPS(offsetY1, offsetX1, tempOffsetY1, tempOffsetX1)
            result.Add(New PointLatLng(tempOffsetX1, tempOffsetY1))
            'Bottom Right corner (top right if driving north)
            Anglei = GPSHelper.CorrectAngle(trackHeading - 90)
            ' Same side, now offset from the end point.
            GPSHelper.CalcOffsetPosition(ptx2, pty2, offsetY1, offsetX1, Anglei, LineWidth / 2)
            GPSHelper.ConvertMapToGPS(offsetY1, offsetX1, tempOffsetY1, tempOffsetX1)
            result.Add(New PointLatLng(tempOffsetX1, tempOffsetY1))
            'add right point (so lines meet up)
            Anglei = trackHeading
            ' Tip ahead of the end point along the heading. No CorrectAngle call is needed because
            ' the heading is used unchanged.
            GPSHelper.CalcOffsetPosition(ptx2, pty2, offsetY1, offsetX1, Anglei, LineWidth / 2)
            GPSHelper.ConvertMapToGPS(offsetY1, offsetX1, tempOffsetY1, tempOffsetX1)
            result.Add(New PointLatLng(tempOffsetX1, tempOffsetY1))
            'Bottom left (top left if driving north)
            Anglei = GPSHelper.CorrectAngle(trackHeading + 90)
            ' Other side at the end point, at the heading plus 90 degrees.
            GPSHelper.CalcOffsetPosition(ptx2, pty2, offsetY1, offsetX1, Anglei, LineWidth / 2)
            GPSHelper.ConvertMapToGPS(offsetY1, offsetX1, tempOffsetY1, tempOffsetX1)
            result.Add(New PointLatLng(tempOffsetX1, tempOffsetY1))
            'Top left (bottom left if driving north)
            Anglei = GPSHelper.CorrectAngle(trackHeading + 90)
            ' Other side, back at the start point.
            GPSHelper.CalcOffsetPosition(ptx1, pty1, offsetY1, offsetX1, Anglei, LineWidth / 2)
            GPSHelper.ConvertMapToGPS(offsetY1, offsetX1, tempOffsetY1, tempOffsetX1)
            result.Add(New PointLatLng(tempOffsetX1, tempOffsetY1))
            'add left point (so lines meet up)
            Anglei = GPSHelper.CorrectAngle(trackHeading - 180)
            ' Repeats the first point, behind the start, so the polygon ring is closed.
            GPSHelper.CalcOffsetPosition(ptx1, pty1, offsetY1, offsetX1, Anglei, LineWidth / 2)
            GPSHelper.ConvertMapToGPS(offsetY1, offsetX1, tempOffsetY1, tempOffsetX1)
            result.Add(New PointLatLng(tempOffsetX1, tempOffsetY1))


        Catch ex As Exception

        End Try

        Return result

    End Function

    ''' <summary>
    ''' Parses a master record string, draws it on the job map and fills the master-record form
    ''' labels along the way. Records are separated by "~" and fields by "|", and field 0 gives the
    ''' record type: "H" header (width, device and operator), "S" start (the first one sets the
    ''' start date), or "P" position. Each P record that follows a P record with a non-zero position
    ''' adds one strip from that previous position to this one. The extents built from the P
    ''' positions are returned, and the last P time becomes the end date.
    ''' </summary>
    Public Shared Function AddMasterRecordAsAppliedMapForJob(ByVal MasterRecordFile As String) As MapExtents

        Dim xpos2 As Double
        Dim ypos2 As Double
        Dim xpos1 As Double
        Dim ypos1 As Double
        Dim transparencyLevel As Short
        Dim mapOverlay As GMapOverlay
        Dim lines() As String = MasterRecordFile.Split("~"c)
        Dim ewidth As Double
        Dim easting As Double
        Dim northing As Double
        Dim switchstate As Byte = 0
        Dim isotime As String
        Dim Speed As Double
        Dim prevswitchstate As Byte = 0
        Dim Target As Double
        Dim Actual As Double
        Dim PhysStatus As Byte = 0
        Dim prevxpos As Double
        Dim prevypos As Double
        Dim prevspeed As Double
        Dim StartPositionDone As Boolean = True
        Dim PrevDeviceName As String = ""
        Dim RavenRatemode As Short


        Dim mapextent As New MapExtents


        transparencyLevel = 128

        mapOverlay = New GMapOverlay("JobOverlay")

        If Linq.Enumerable.Count(lines) > 0 Then
            For loop_lines As Integer = 0 To Linq.Enumerable.Count(lines) - 1
                Dim fields() As String = lines(loop_lines).Split("|"c)
                ' Blank or single-field entries, such as the empty piece after a trailing "~", are
                ' skipped.
                If Linq.Enumerable.Count(fields) > 1 Then
                    If fields(0) = "H" Then
                        ' Header field 16 is the strip width, field 17 a device guid shown as a
                        ' name through CustomerData, and field 8 the operator name. A header
                        ' record therefore needs at least 18 fields.
                        ewidth = CType(fields(16), Double)
                        PrevDeviceName = fields(17)
                        frmDisplayMasterRecord.lblDeviceName.Text = CustomerData.FindDeviceNameByGuid(PrevDeviceName)
                        frmDisplayMasterRecord.lblOperatorName.Text = fields(8)
                    End If
                    If fields(0) = "S" Then
                        ' StartPositionDone starts as True and is cleared after the first S
                        ' record, so only the earliest start date is shown.
                        If StartPositionDone Then
                            frmDisplayMasterRecord.lblStartDate.Text = fields(5)
                            StartPositionDone = False
                        End If
                    End If
                    If fields(0) = "P" Then

                        ' P record fields: 1 time, 2 and 3 position, 5 speed, 6 switch state, 7
                        ' target, 8 actual, 9 physical status, 10 Bluetooth state, and 11, when
                        ' present, the rate mode (otherwise -1). A P record needs at least 11
                        ' fields.
                        isotime = fields(1)
                        ' Despite their names, easting and northing are passed to ConvertGPSToMap,
                        ' CalcDistance and BuildTrailLine in the longitude and latitude positions,
                        ' just as point longitudes and latitudes are passed elsewhere in this
                        ' class.
                        easting = Convert.ToDouble(fields(2))
                        northing = Convert.ToDouble(fields(3))
                        Speed = Convert.ToDouble(fields(5))
                        switchstate = CType(Convert.ToInt16(fields(6)), Byte)
                        Target = Convert.ToDouble(fields(7))
                        Actual = Convert.ToDouble(fields(8))
                        PhysStatus = Convert.ToByte(fields(9))


                        Dim BTstate As Byte = Convert.ToByte(fields(10))

                        If fields.Count > 11 Then
                            RavenRatemode = Convert.ToInt16(fields(11))
                        Else
                            RavenRatemode = -1
                        End If

                        ' A MinX of 0 is taken to mean no point has been seen yet, so the first P
                        ' record seeds all four bounds and later ones widen them.
                        If mapextent.MinX = 0 Then
                            mapextent.MinX = easting
                            mapextent.MinY = northing
                            mapextent.MaxX = easting
                            mapextent.MaxY = northing
                        Else
                            mapextent.MinX = Math.Min(mapextent.MinX, easting)
                            mapextent.MinY = Math.Min(mapextent.MinY, northing)
                            mapextent.MaxX = Math.Max(mapextent.MaxX, easting)
                            mapextent.MaxY = Math.Max(mapextent.MaxY, northing)
                        End If

                        ' prevxpos and prevypos start at 0, so the first P record draws nothing
                        ' and only becomes the start of the next strip. A record with a 0
                        ' coordinate breaks the trail on both sides in the same way.
                        If Not easting = 0 And Not northing = 0 And Not prevxpos = 0 And Not prevypos = 0 Then
                            ' Same switch rule as the job-file version: both switch states
                            ' non-zero, or the first line, or ShowAllPoints.
                            If (prevswitchstate <> 0 And switchstate <> 0) Or loop_lines = 0 Or ShowAllPoints = True Then
                                Dim PassesCurrentFilter As Boolean = True
                                ' Only the distance part of the gap filter applies here. A jump
                                ' over 50 fails, and there is no time test.
                                If FilterMapByDistance = True Then
                                    Dim distance As Double
                                    distance = GPSHelper.CalcDistance(prevypos, prevxpos, northing, easting, "")
                                    If distance > 50 Then PassesCurrentFilter = False
                                End If

                                If PassesCurrentFilter Or ShowAllPoints = True Then

                                    GPSHelper.ConvertGPSToMap(prevxpos, prevypos, xpos1, ypos1)
                                    GPSHelper.ConvertGPSToMap(easting, northing, xpos2, ypos2)

                                    ' Rate mode uses this record's target and actual, with the
                                    ' same bands as AddPWXMLAsAppliedMapForJob.
                                    If ColourMapBy = 0 Then
                                        If Not Target = 0 Then
                                            Dim percentage As Double = CType((Actual / Target) * 100, Double)
                                            Dim ratecolor As Color
                                            ratecolor = Color.FromArgb(128, 128, 128, 128)
                                            If percentage < 40 Then
                                                ratecolor = Color.FromArgb(transparencyLevel, 255, 0, 0)
                                            End If
                                            If percentage >= 40 And percentage < 70 Then
                                                ratecolor = Color.FromArgb(transparencyLevel, 255, 128, 0)
                                            End If
                                            If percentage >= 70 And percentage < 130 Then
                                                ratecolor = Color.FromArgb(transparencyLevel, 0, 255, 0)
                                            End If
                                            If percentage >= 130 Then
                                                ratecolor = Color.FromArgb(transparencyLevel, 0, 255, 255)
                                            End If
                                            If Actual = 0 Then
                                                ratecolor = Color.FromArgb(transparencyLevel, 0, 0, 0)
                                            End If
                                            Dim polyline As New GMapPolygon(BuildTrailLine(prevxpos, prevypos, easting, northing, ewidth), "")
                                            polyline.Fill = New SolidBrush(ratecolor)
                                            polyline.Stroke = New Pen(ratecolor, 1)
                                            polyline.IsHitTestVisible = True
                                            mapOverlay.Polygons.Add(polyline)
                                        Else
                                            Dim polyline As New GMapPolygon(BuildTrailLine(prevxpos, prevypos, easting, northing, ewidth), "")
                                            polyline.Fill = New SolidBrush(Color.FromArgb(transparencyLevel, 0, 255, 0))
                                            polyline.Stroke = New Pen(Color.FromArgb(transparencyLevel, 0, 255, 0), 1)
                                            polyline.IsHitTestVisible = True
                                            mapOverlay.Polygons.Add(polyline)
                                        End If
                                    End If
                                    If ColourMapBy = ColourMapMode.SWITCH_STATE Then
                                        Dim ratecolor As Color
                                        ratecolor = Color.FromArgb(128, 128, 128, 128)
                                        ' The switch and speed modes use the previous record's
                                        ' values (prevswitchstate and prevspeed), which describe
                                        ' the start of the strip. The rate, Bluetooth and
                                        ' rate-mode colours use the current record.
                                        If prevswitchstate = 0 Then
                                            ratecolor = Color.FromArgb(transparencyLevel, 0, 0, 0)
                                        Else
                                            ratecolor = Color.FromArgb(transparencyLevel, 0, 255, 0)
                                        End If
                                        Dim polyline As New GMapPolygon(BuildTrailLine(prevxpos, prevypos, easting, northing, ewidth), "")
                                        polyline.Fill = New SolidBrush(ratecolor)
                                        polyline.Stroke = New Pen(ratecolor, 1)
                                        polyline.IsHitTestVisible = True
                                        mapOverlay.Polygons.Add(polyline)
                                    End If
                                    If ColourMapBy = ColourMapMode.LOW_SPEED Then
                                        Dim ratecolor As Color
                                        ratecolor = Color.FromArgb(transparencyLevel, 128, 128, 128)
                                        If prevspeed < 0.5 Then ratecolor = Color.FromArgb(transparencyLevel, 0, 0, 0)
                                        If prevspeed >= 0.5 And prevspeed < 1.0 Then ratecolor = Color.FromArgb(transparencyLevel, 255, 0, 0)
                                        If prevspeed >= 1.0 And prevspeed < 2.5 Then ratecolor = Color.FromArgb(transparencyLevel, 0, 255, 0)
                                        If prevspeed >= 2.5 And prevspeed < 5.0 Then ratecolor = Color.FromArgb(transparencyLevel, 0, 255, 255)
                                        If prevspeed >= 5.0 Then ratecolor = Color.FromArgb(transparencyLevel, 0, 0, 255)
                                        Dim polyline As New GMapPolygon(BuildTrailLine(prevxpos, prevypos, easting, northing, ewidth), "")
                                        polyline.Fill = New SolidBrush(ratecolor)
                                        polyline.Stroke = New Pen(ratecolor, 1)
                                        polyline.IsHitTestVisible = True
                                        mapOverlay.Polygons.Add(polyline)
                                    End If
                                    If ColourMapBy = ColourMapMode.MID_SPEED Then
                                        Dim ratecolor As Color
                                        ratecolor = Color.FromArgb(transparencyLevel, 128, 128, 128)
                                        If prevspeed < 0.5 Then ratecolor = Color.FromArgb(transparencyLevel, 0, 0, 0)
                                        If prevspeed >= 0.5 And prevspeed < 5.5 Then ratecolor = Color.FromArgb(transparencyLevel, 255, 0, 0)
                                        If prevspeed >= 5.5 And prevspeed < 6.5 Then ratecolor = Color.FromArgb(transparencyLevel, 255, 128, 0)
                                        If prevspeed >= 6.5 And prevspeed < 7.5 Then ratecolor = Color.FromArgb(transparencyLevel, 0, 255, 0)
                                        If prevspeed >= 7.5 And prevspeed < 8.5 Then ratecolor = Color.FromArgb(transparencyLevel, 0, 255, 255)
                                        If prevspeed >= 8.5 Then ratecolor = Color.FromArgb(transparencyLevel, 0, 0, 255)
                                        Dim polyline As New GMapPolygon(BuildTrailLine(prevxpos, prevypos, easting, northing, ewidth), "")
                                        polyline.Fill = New SolidBrush(ratecolor)
                                        polyline.Stroke = New Pen(ratecolor, 1)
                                        polyline.IsHitTestVisible = True
                                        mapOverlay.Polygons.Add(polyline)
                                    End If
                                    If ColourMapBy = ColourMapMode.HIGH_SPEED Then
                                        Dim ratecolor As Color
                                        ratecolor = Color.FromArgb(transparencyLevel, 128, 128, 128)
                                        If prevspeed < 0.5 Then ratecolor = Color.FromArgb(transparencyLevel, 0, 0, 0)
                                        If prevspeed >= 0.5 And prevspeed < 5.0 Then ratecolor = Color.FromArgb(transparencyLevel, 255, 0, 0)
                                        If prevspeed >= 5.0 And prevspeed < 10.0 Then ratecolor = Color.FromArgb(transparencyLevel, 255, 128, 0)
                                        If prevspeed >= 10.0 And prevspeed < 15.0 Then ratecolor = Color.FromArgb(transparencyLevel, 0, 255, 0)
                                        If prevspeed >= 15.0 And prevspeed < 20.0 Then ratecolor = Color.FromArgb(transparencyLevel, 0, 255, 255)
                                        If prevspeed >= 20.0 Then ratecolor = Color.FromArgb(transparencyLevel, 0, 0, 255)
                                        Dim polyline As New GMapPolygon(BuildTrailLine(prevxpos, prevypos, easting, northing, ewidth), "")
                                        polyline.Fill = New SolidBrush(ratecolor)
                                        polyline.Stroke = New Pen(ratecolor, 1)
                                        polyline.IsHitTestVisible = True
                                        mapOverlay.Polygons.Add(polyline)
                                    End If
                                    If ColourMapBy = ColourMapMode.BLUETOOTH_STATUS Then
                                        Dim ratecolor As Color
                                        ratecolor = Color.FromArgb(transparencyLevel, 128, 128, 128)
                                        ' Bluetooth mode and in-job mode both read field 10: 0 is
                                        ' red and anything else green.
                                        If BTstate = 0 Then
                                            ratecolor = Color.FromArgb(transparencyLevel, 255, 0, 0)
                                        Else
                                            ratecolor = Color.FromArgb(transparencyLevel, 0, 255, 0)
                                        End If
                                        Dim polyline As New GMapPolygon(BuildTrailLine(prevxpos, prevypos, easting, northing, ewidth), "")
                                        polyline.Fill = New SolidBrush(ratecolor)
                                        polyline.Stroke = New Pen(ratecolor, 1)
                                        polyline.IsHitTestVisible = True
                                        mapOverlay.Polygons.Add(polyline)
                                    End If
                                    If ColourMapBy = ColourMapMode.INJOB_STATUS Then
                                        Dim ratecolor As Color
                                        ratecolor = Color.FromArgb(transparencyLevel, 128, 128, 128)
                                        If BTstate = 0 Then
                                            ratecolor = Color.FromArgb(transparencyLevel, 255, 0, 0)
                                        Else
                                            ratecolor = Color.FromArgb(transparencyLevel, 0, 255, 0)
                                        End If
                                        Dim polyline As New GMapPolygon(BuildTrailLine(prevxpos, prevypos, easting, northing, ewidth), "")
                                        polyline.Fill = New SolidBrush(ratecolor)
                                        polyline.Stroke = New Pen(ratecolor, 1)
                                        polyline.IsHitTestVisible = True
                                        mapOverlay.Polygons.Add(polyline)
                                    End If
                                    ' Rate mode from field 11: -1, which is also used when the
                                    ' field is absent, gives translucent black; 0 green; 1 orange;
                                    ' 2 red. Other values stay opaque black.
                                    If ColourMapBy = ColourMapMode.RAVEN_RATEMODE Then
                                        Dim ratecolor As Color
                                        ratecolor = Color.Black
                                        If RavenRatemode = -1 Then ratecolor = Color.FromArgb(transparencyLevel, 0, 0, 0)
                                        If RavenRatemode = 0 Then ratecolor = Color.FromArgb(transparencyLevel, 0, 255, 0)
                                        If RavenRatemode = 1 Then ratecolor = Color.FromArgb(transparencyLevel, 255, 128, 0)
                                        If RavenRatemode = 2 Then ratecolor = Color.FromArgb(transparencyLevel, 255, 0, 0)
                                        Dim polyline As New GMapPolygon(BuildTrailLine(prevxpos, prevypos, easting, northing, ewidth), "")
                                        polyline.Fill = New SolidBrush(ratecolor)
                                        polyline.Stroke = New Pen(ratecolor, 1)
                                        polyline.IsHitTestVisible = True
                                        mapOverlay.Polygons.Add(polyline)
                                    End If


                                End If
                            End If


                        End If

                        ' The previous values are updated for every P record, drawn or not, so the
                        ' next strip starts from this record.
                        prevxpos = easting
                        prevypos = northing
                        prevspeed = Speed
                        prevswitchstate = switchstate


                    End If
                End If

            Next

            ' The end date label shows the time of the last P record that was read.
            frmDisplayMasterRecord.lblEndDate.Text = isotime

        End If

        JobMap.Overlays.Add(mapOverlay)

        Return mapextent

    End Function


    ''' <summary>
    ''' Parses a scout record string with the same "~" and "|" layout for one device, draws it on
    ''' the job map and fills the scout form's labels. "H" headers set the width (field 7, default
    ''' 3), the operator (field 4) and the first start date (field 9). "B" records break the trail.
    ''' "P" records supply time, position and speed in fields 1 to 4. Strips follow the
    ''' master-record rules except that there is no switch-state test; the distance filter and
    ''' ColourMapBy apply in the same way.
    ''' </summary>
    Public Shared Function AddScoutFileAsAppliedMapForJob(ByVal MasterRecordFile As String, ByVal DeviceGuid As String) As MapExtents

        Dim xpos2 As Double
        Dim ypos2 As Double
        Dim xpos1 As Double
        Dim ypos1 As Double
        Dim transparencyLevel As Short
        Dim mapOverlay As GMapOverlay
        Dim lines() As String = MasterRecordFile.Split("~"c)
        Dim ewidth As Double = 3
        Dim easting As Double
        Dim northing As Double
        Dim switchstate As Byte = 0
        Dim isotime As String
        Dim Speed As Double
        Dim prevswitchstate As Byte = 0
        Dim Target As Double
        Dim Actual As Double
        Dim prevxpos As Double
        Dim prevypos As Double
        Dim prevspeed As Double
        Dim BTstate As Byte
        Dim StartPositionDone As Boolean = True
        Dim PrevLatString As String = ""
        Dim PrevLongString As String = ""
        Dim RavenRatemode As Short


        Dim mapextent As New MapExtents


        transparencyLevel = 128

        mapOverlay = New GMapOverlay("JobOverlay")

        If Linq.Enumerable.Count(lines) > 0 Then
            For loop_lines As Integer = 0 To Linq.Enumerable.Count(lines) - 1
                Dim fields() As String = lines(loop_lines).Split("|"c)
                If Linq.Enumerable.Count(fields) > 1 Then
                    If fields(0) = "H" Then
                        ewidth = Convert.ToDouble(fields(7))
                        frmDisplayScoutRecords.lblDeviceName.Text = CustomerData.FindDeviceNameByGuid(DeviceGuid)
                        frmDisplayScoutRecords.lblOperatorName.Text = fields(4)
                        ' Only the first header whose field 9 does not begin with the fixed string
                        ' tested here sets the start date.
                        If StartPositionDone And Not Left(fields(9), 8) = "1/1/2006" Then
                            frmDisplayScoutRecords.lblStartDate.Text = fields(9)
                            StartPositionDone = False
                        End If
                        ' A header whose fields 1 and 2 both differ from the previous header's
                        ' resets the previous position, so no strip joins the last point before it
                        ' to the first point after it. If only one of the two fields changes, the
                        ' trail continues.
                        If (Not PrevLatString = fields(1)) And (Not PrevLongString = fields(2)) Then
                            prevypos = 0
                            prevxpos = 0
                        End If
                        PrevLatString = fields(1)
                        PrevLongString = fields(2)
                    End If
                    ' A "B" record always breaks the trail the same way, whatever its other
                    ' fields.
                    If fields(0) = "B" Then
                        prevypos = 0
                        prevxpos = 0
                    End If
                    If fields(0) = "P" Then

                        isotime = fields(1)
                        easting = Convert.ToDouble(fields(2))
                        northing = Convert.ToDouble(fields(3))
                        Speed = Convert.ToDouble(fields(4))
                        ' The rate mode is fixed at -1 for every P record in this format.
                        RavenRatemode = -1

                        ' The first P record seeds the extents, tested by a MinX of 0 as in the
                        ' master-record loader, and later records widen them.
                        If mapextent.MinX = 0 Then
                            mapextent.MinX = easting
                            mapextent.MinY = northing
                            mapextent.MaxX = easting
                            mapextent.MaxY = northing
                        Else
                            mapextent.MinX = Math.Min(mapextent.MinX, easting)
                            mapextent.MinY = Math.Min(mapextent.MinY, northing)
                            mapextent.MaxX = Math.Max(mapextent.MaxX, easting)
                            mapextent.MaxY = Math.Max(mapextent.MaxY, northing)
                        End If

                        ' Both the current and previous positions must be non-zero. Since the
                        ' previous position starts at 0 and is reset by headers and "B" records,
                        ' each new run starts with a point that draws nothing.
                        If Not easting = 0 And Not northing = 0 And Not prevxpos = 0 And Not prevypos = 0 Then
                            Dim PassesCurrentFilter As Boolean = True
                            If FilterMapByDistance = True Then
                                Dim distance As Double
                                distance = GPSHelper.CalcDistance(prevypos, prevxpos, northing, easting, "")
                                If distance > 50 Then PassesCurrentFilter = False
                            End If

                            If PassesCurrentFilter Or ShowAllPoints = True Then

                                GPSHelper.ConvertGPSToMap(prevxpos, prevypos, xpos1, ypos1)
                                GPSHelper.ConvertGPSToMap(easting, northing, xpos2, ypos2)

                                If ColourMapBy = 0 Then
                                    If Not Target = 0 Then
                                        Dim percentage As Double = CType((Actual / Target) * 100, Double)
                                        Dim ratecolor As Color
                                        ratecolor = Color.FromArgb(128, 128, 128, 128)
                                        If percentage < 40 Then
                                            ratecolor = Color.FromArgb(transparencyLevel, 255, 0, 0)
                                        End If
                                        If percentage >= 40 And percentage < 70 Then
                                            ratecolor = Color.FromArgb(transparencyLevel, 255, 128, 0)
                                        End If
                                        If percentage >= 70 And percentage < 130 Then
                                            ratecolor = Color.FromArgb(transparencyLevel, 0, 255, 0)
                                        End If
                                        If percentage >= 130 Then
                                            ratecolor = Color.FromArgb(transparencyLevel, 0, 255, 255)
                                        End If
                                        If Actual = 0 Then
                                            ratecolor = Color.FromArgb(transparencyLevel, 0, 0, 0)
                                        End If
                                        Dim polyline As New GMapPolygon(BuildTrailLine(prevxpos, prevypos, easting, northing, ewidth), "")
                                        polyline.Fill = New SolidBrush(ratecolor)
                                        polyline.Stroke = New Pen(ratecolor, 1)
                                        polyline.IsHitTestVisible = True
                                        mapOverlay.Polygons.Add(polyline)
                                    Else
                                        Dim polyline As New GMapPolygon(BuildTrailLine(prevxpos, prevypos, easting, northing, ewidth), "")
                                        polyline.Fill = New SolidBrush(Color.FromArgb(transparencyLevel, 0, 255, 0))
                                        polyline.Stroke = New Pen(Color.FromArgb(transparencyLevel, 0, 255, 0), 1)
                                        polyline.IsHitTestVisible = True
                                        mapOverlay.Polygons.Add(polyline)
                                    End If
                                End If
                                ' The switch and speed modes read the previous record's values, as
                                ' in the master-record loader.
                                If ColourMapBy = ColourMapMode.SWITCH_STATE Then
                                    Dim ratecolor As Color
                                    ratecolor = Color.FromArgb(128, 128, 128, 128)
                                    If prevswitchstate = 0 Then
                                        ratecolor = Color.FromArgb(transparencyLevel, 0, 0, 0)
                                    Else
                                        ratecolor = Color.FromArgb(transparencyLevel, 0, 255, 0)
                                    End If
                                    Dim polyline As New GMapPolygon(BuildTrailLine(prevxpos, prevypos, easting, northing, ewidth), "")
                                    polyline.Fill = New SolidBrush(ratecolor)
                                    polyline.Stroke = New Pen(ratecolor, 1)
                                    polyline.IsHitTestVisible = True
                                    mapOverlay.Polygons.Add(polyline)
                                End If
                                If ColourMapBy = ColourMapMode.LOW_SPEED Then
                                    Dim ratecolor As Color
                                    ratecolor = Color.FromArgb(transparencyLevel, 128, 128, 128)
                                    If prevspeed < 0.5 Then ratecolor = Color.FromArgb(transparencyLevel, 0, 0, 0)
                                    If prevspeed >= 0.5 And prevspeed < 1.0 Then ratecolor = Color.FromArgb(transparencyLevel, 255, 0, 0)
                                    If prevspeed >= 1.0 And prevspeed < 2.5 Then ratecolor = Color.FromArgb(transparencyLevel, 0, 255, 0)
                                    If prevspeed >= 2.5 And prevspeed < 5.0 Then ratecolor = Color.FromArgb(transparencyLevel, 0, 255, 255)
                                    If prevspeed >= 5.0 Then ratecolor = Color.FromArgb(transparencyLevel, 0, 0, 255)
                                    Dim polyline As New GMapPolygon(BuildTrailLine(prevxpos, prevypos, easting, northing, ewidth), "")
                                    polyline.Fill = New SolidBrush(ratecolor)
                                    polyline.Stroke = New Pen(ratecolor, 1)
                                    polyline.IsHitTestVisible = True
                                    mapOverlay.Polygons.Add(polyline)
                                End If
                                If ColourMapBy = ColourMapMode.MID_SPEED Then
                                    Dim ratecolor As Color
                                    ratecolor = Color.FromArgb(transparencyLevel, 128, 128, 128)
                                    If prevspeed < 0.5 Then ratecolor = Color.FromArgb(transparencyLevel, 0, 0, 0)
                                    If prevspeed >= 0.5 And prevspeed < 5.5 Then ratecolor = Color.FromArgb(transparencyLevel, 255, 0, 0)
                                    If prevspeed >= 5.5 And prevspeed < 6.5 Then ratecolor = Color.FromArgb(transparencyLevel, 255, 128, 0)
                                    If prevspeed >= 6.5 And prevspeed < 7.5 Then ratecolor = Color.FromArgb(transparencyLevel, 0, 255, 0)
                                    If prevspeed >= 7.5 And prevspeed < 8.5 Then ratecolor = Color.FromArgb(transparencyLevel, 0, 255, 255)
                                    If prevspeed >= 8.5 Then ratecolor = Color.FromArgb(transparencyLevel, 0, 0, 255)
                                    Dim polyline As New GMapPolygon(BuildTrailLine(prevxpos, prevypos, easting, northing, ewidth), "")
                                    polyline.Fill = New SolidBrush(ratecolor)
                                    polyline.Stroke = New Pen(ratecolor, 1)
                                    polyline.IsHitTestVisible = True
                                    mapOverlay.Polygons.Add(polyline)
                                End If
                                If ColourMapBy = ColourMapMode.HIGH_SPEED Then
                                    Dim ratecolor As Color
                                    ratecolor = Color.FromArgb(transparencyLevel, 128, 128, 128)
                                    If prevspeed < 0.5 Then ratecolor = Color.FromArgb(transparencyLevel, 0, 0, 0)
                                    If prevspeed >= 0.5 And prevspeed < 5.0 Then ratecolor = Color.FromArgb(transparencyLevel, 255, 0, 0)
                                    If prevspeed >= 5.0 And prevspeed < 10.0 Then ratecolor = Color.FromArgb(transparencyLevel, 255, 128, 0)
                                    If prevspeed >= 10.0 And prevspeed < 15.0 Then ratecolor = Color.FromArgb(transparencyLevel, 0, 255, 0)
                                    If prevspeed >= 15.0 And prevspeed < 20.0 Then ratecolor = Color.FromArgb(transparencyLevel, 0, 255, 255)
                                    If prevspeed >= 20.0 Then ratecolor = Color.FromArgb(transparencyLevel, 0, 0, 255)
                                    Dim polyline As New GMapPolygon(BuildTrailLine(prevxpos, prevypos, easting, northing, ewidth), "")
                                    polyline.Fill = New SolidBrush(ratecolor)
                                    polyline.Stroke = New Pen(ratecolor, 1)
                                    polyline.IsHitTestVisible = True
                                    mapOverlay.Polygons.Add(polyline)
                                End If
                                If ColourMapBy = ColourMapMode.BLUETOOTH_STATUS Then
                                    Dim ratecolor As Color
                                    ratecolor = Color.FromArgb(transparencyLevel, 128, 128, 128)
                                    If BTstate = 0 Then
                                        ratecolor = Color.FromArgb(transparencyLevel, 255, 0, 0)
                                    Else
                                        ratecolor = Color.FromArgb(transparencyLevel, 0, 255, 0)
                                    End If
                                    Dim polyline As New GMapPolygon(BuildTrailLine(prevxpos, prevypos, easting, northing, ewidth), "")
                                    polyline.Fill = New SolidBrush(ratecolor)
                                    polyline.Stroke = New Pen(ratecolor, 1)
                                    polyline.IsHitTestVisible = True
                                    mapOverlay.Polygons.Add(polyline)
                                End If
                                If ColourMapBy = ColourMapMode.INJOB_STATUS Then
                                    Dim ratecolor As Color
                                    ratecolor = Color.FromArgb(transparencyLevel, 128, 128, 128)
                                    If BTstate = 0 Then
                                        ratecolor = Color.FromArgb(transparencyLevel, 255, 0, 0)
                                    Else
                                        ratecolor = Color.FromArgb(transparencyLevel, 0, 255, 0)
                                    End If
                                    Dim polyline As New GMapPolygon(BuildTrailLine(prevxpos, prevypos, easting, northing, ewidth), "")
                                    polyline.Fill = New SolidBrush(ratecolor)
                                    polyline.Stroke = New Pen(ratecolor, 1)
                                    polyline.IsHitTestVisible = True
                                    mapOverlay.Polygons.Add(polyline)
                                End If
                                If ColourMapBy = ColourMapMode.RAVEN_RATEMODE Then
                                    Dim ratecolor As Color
                                    ratecolor = Color.Black
                                    If RavenRatemode = -1 Then ratecolor = Color.FromArgb(transparencyLevel, 0, 0, 0)
                                    If RavenRatemode = 0 Then ratecolor = Color.FromArgb(transparencyLevel, 0, 255, 0)
                                    If RavenRatemode = 1 Then ratecolor = Color.FromArgb(transparencyLevel, 255, 128, 0)
                                    If RavenRatemode = 2 Then ratecolor = Color.FromArgb(transparencyLevel, 255, 0, 0)
                                    Dim polyline As New GMapPolygon(BuildTrailLine(prevxpos, prevypos, easting, northing, ewidth), "")
                                    polyline.Fill = New SolidBrush(ratecolor)
                                    polyline.Stroke = New Pen(ratecolor, 1)
                                    polyline.IsHitTestVisible = True
                                    mapOverlay.Polygons.Add(polyline)
                                End If


                            End If

                        End If

                        ' Updated for every P record, drawn or not, so the next strip starts from
                        ' here.
                        prevxpos = easting
                        prevypos = northing
                        prevspeed = Speed
                        prevswitchstate = switchstate


                    End If
                End If

            Next

            ' The end date label shows the time of the last P record that was read.
            frmDisplayScoutRecords.lblEndDate.Text = isotime

        End If

        JobMap.Overlays.Add(mapOverlay)

        Return mapextent

    End Function

    ''' <summary>
    ''' Removes the "SurfaceGrid" marker overlays from the surface map, walking backwards so the
    ''' removals do not shift indexes still to be visited.
    ''' </summary>
    Public Shared Sub ClearSurfaceGridOverlays()

        If SurfaceMap.Overlays.Count > 0 Then
            For index As Integer = SurfaceMap.Overlays.Count - 1 To 0 Step -1
                If SurfaceMap.Overlays(index).Id = "SurfaceGrid" Then
                    SurfaceMap.Overlays.RemoveAt(index)
                End If
            Next
        End If

    End Sub
    ''' <summary>
    ''' Replaces the surface grid overlay with one marker per grid cell: a green image inside the
    ''' boundary and a red one outside. It then centres the surface map on (CenterY, CenterX).
    ''' GridPoints is indexed by row, and Cell by column. The marker Tag is the column number, and
    ''' the two bitmaps are loaded once and shared by all markers.
    ''' </summary>
    Public Shared Sub AddSurfaceMapGridPoints(ByVal CenterX As Double, ByVal CenterY As Double)

        Dim loop_x As Long
        Dim loop_y As Long
        ClearSurfaceGridOverlays()
        Dim mapOverlay As New GMapOverlay("SurfaceGrid")
        Dim ImageToUse As New Bitmap(FileHelper.ProgramFolder + "spot_small_green.png")
        Dim ImageToUse2 As New Bitmap(FileHelper.ProgramFolder + "spot_small_red.png")
        Dim outpoints As New List(Of PointLatLng)
        For loop_x = 0 To SurfaceMapHelper.NumCols - 1
            For loop_y = 0 To SurfaceMapHelper.NumRows - 1
                Dim marker As GMarkerGoogle
                If SurfaceMapHelper.GridPoints(loop_y).Cell(loop_x).InBoundary = True Then
                    marker = New GMarkerGoogle(New PointLatLng(SurfaceMapHelper.GridPoints(loop_y).Cell(loop_x).GpsY, SurfaceMapHelper.GridPoints(loop_y).Cell(loop_x).GpsX), ImageToUse)
                Else
                    marker = New GMarkerGoogle(New PointLatLng(SurfaceMapHelper.GridPoints(loop_y).Cell(loop_x).GpsY, SurfaceMapHelper.GridPoints(loop_y).Cell(loop_x).GpsX), ImageToUse2)
                End If

                ' Shifts the small marker image 2 pixels left and 2 pixels up from its cell
                ' position.
                marker.Offset = New Point(-2, -2)
                marker.Tag = loop_x.ToString
                marker.IsHitTestVisible = False

                mapOverlay.Markers.Add(marker)

            Next
        Next
        SurfaceMap.Overlays.Add(mapOverlay)

        SurfaceMap.Position = New PointLatLng(CenterY, CenterX)

    End Sub

    ''' <summary>
    ''' Centres the main map on a place found from search text and zooms to 16. An empty string
    ''' returns at once. A result with X or Y equal to 0 is treated as not found, and the view stays
    ''' where it is. X is the longitude and Y the latitude.
    ''' </summary>
    Public Shared Sub centerMainMapBySearchString(ByVal searchString As String)

        If searchString = "" Then Return

        Dim latLng As PointF = BBCoreWSHelper.GetLatLngFromSearch(searchString)
        If Not latLng.X = 0 And Not latLng.Y = 0 Then
            MainMap.Position = New PointLatLng(latLng.Y, latLng.X)
            MainMap.Zoom = 16
        End If

    End Sub

End Class
