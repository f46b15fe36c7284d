' Keeps one zone map in memory as shared state: a 1-based array of polygons, each with its own
' 1-based point array holding grid and GPS coordinates, plus edit state for the current polygon
' and point and a separate list of split-line points. The editing methods add, delete, reorder,
' split and repair polygons in that array, and each one keeps PolygonsCount equal to the array's
' upper bound. Deleting a polygon shifts every higher index down by one, so any stored index such
' as CurrentPolygon can end up pointing at a different polygon. To save,
' UpdateLocalZoneMapWithPolygons repairs the polygons and writes them into the local XML file,
' then UpdateServerZoneMap compresses it, renders a snapshot and uploads the files.
' CreateZoneMapFromBoundaryMap runs a similar write, compress, snapshot and upload sequence for a
' new zone job made from a boundary job.
Imports Patchwork.Libraries.PWXML.Win32

Partial Public Class ZoneMapHelper
    ''' <summary>
    ''' Slot 0 is never filled by the 1-based loops here, and the live entries run from 1 to
    ''' PolygonsCount.
    ''' </summary>
    Public Shared Polygons() As Polygon

    Public Shared CurrentExtents As MapExtents
    Public Shared CurrentZoneMapJobIndex As Long = -1
    Public Shared PolygonsCount As Long

    Public Shared CurrentEditZoneMapMode As EditZoneMapMode
    ''' <summary>
    ''' Index into Polygons used by the current-zone text getters and by SplitPolygons;
    ''' SplitPolygons reassigns it, but DeletePolygon does not.
    ''' </summary>
    Public Shared CurrentPolygon As Long
    Public Shared CurrentPoint As Long

    Public Shared NearestPointDownStream As Long
    Public Shared NearestPointX As Double
    Public Shared NearestPointY As Double
    Public Shared NearestPointDistance As Double

    ''' <summary>
    ''' 1-based list of points for the line drawn across CurrentPolygon, counted by SplitPointCount;
    ''' the start and end numbers are point indices in CurrentPolygon where that line meets its
    ''' edge.
    ''' </summary>
    Public Shared SplitPoints() As ZoneMapPoint
    Public Shared SplitPointCount As Long
    Public Shared SplitStartPointNumber As Long
    Public Shared SplitEndPointNumber As Long

    ''' <summary>
    ''' Nullable, so it can hold "no point" as Nothing.
    ''' </summary>
    Public Shared SelectedPointToMove As Integer?
    Private Const searchRadiusInM As Integer = 20

    ''' <summary>
    ''' Returns only the polygon index as text, for example "3".
    ''' </summary>
    Public Shared Function GetCurrentZoneAndText() As String
        Return CurrentPolygon.ToString
    End Function

    ''' <summary>
    ''' Reports the shoelace area of CurrentPolygon rounded to three decimal places.
    ''' </summary>
    Public Shared Function GetCurrentZoneSizeAsText() As String
        Return Math.Round(CalcAreaOfPolygon(CurrentPolygon), 3).ToString
    End Function

    Public Shared Function GetNumberOfZonesAsText() As String
        Return PolygonsCount.ToString()
    End Function

    ''' <summary>
    ''' Boolean.ToString, so the text is "True" or "False".
    ''' </summary>
    Public Shared Function GetCurrentZoneIslandStatusAsText() As String
        Return Polygons(CInt(CurrentPolygon)).Island.ToString
    End Function

    ''' <summary>
    ''' Does nothing if the boundary job's XML file does not load. Otherwise it converts the whole
    ''' job to a zone job, registers it on the server under a new file name, and then writes,
    ''' compresses, snapshots and uploads it.
    ''' </summary>
    Public Shared Sub CreateZoneMapFromBoundaryMap(ByVal CustomerGuid As String, ByVal FarmGuid As String, ByVal FieldGuid As String, ByVal boundaryjobindex As Integer)
        Dim boundaryXml As New PWXML
        Dim filename As String = CustomerData.Jobs(boundaryjobindex).XMLFilename

        If boundaryXml.LoadXMLFile(FileHelper.LocalStorage + filename) Then
            boundaryXml.ReadWholeJob()

            boundaryXml.ConvertThisBoundaryJobToZoneJob()

            Dim zonefilename As String = boundaryXml.CreateXMLFileNameOnly()
            Dim zonefullpathfilename As String = FileHelper.LocalStorage + zonefilename

            ' Server registration is retried until it succeeds. Answering No to the prompt leaves
            ' the method before any file is written or uploaded.
            Dim webJobCreated As Boolean = False
            Dim newjobguid As String = ""
            Do
                Try
                    'create duplicate job in WT3 Server
                    boundaryXml.PWXMLHeader.OpSubtypename = "New Zone"
                    ' The returned job GUID is stored in the header before writing, so the file on
                    ' disk carries the server's id for the new job.
                    newjobguid = BBCoreWSHelper.AddJobToWT3DBReturnJobGUID(CustomerGuid, _
                                                                       FarmGuid, _
                                                                       FieldGuid, _
                                                                       zonefilename, _
                                                                       0, _
                                                                       boundaryXml.PWXMLHeader.OptypeId, _
                                                                       boundaryXml.PWXMLHeader.OpTypeName, _
                                                                       "New Zone")
                    boundaryXml.PWXMLHeader.JobId = newjobguid
                    webJobCreated = True
                Catch ex As Exception
                    'WT3 server taking too long is usually because you've pulled your racks out. reconnect and Retry
                    Dim result As MsgBoxResult = MsgBox("Connection WebTrack3 has timed out.", MsgBoxStyle.YesNo, " Retry Y/N")
                    If result = vbNo Then
                        Exit Sub
                    End If
                End Try


            Loop Until webJobCreated = True

            ' This write has to come before compression and the snapshot, because both read the
            ' file from zonefullpathfilename.
            boundaryXml.WriteXMLDataToDisk(zonefullpathfilename, "BBCore", True, "WT3")

            Dim C1Zip As New C1ZipUtil
            C1Zip.CompressThisFile(zonefullpathfilename)

            ' Renders a 600 by 600 snapshot from the XML file that was just written.
            Snapshot.CreateSnapshotFromPWXMLUsingMercator(zonefullpathfilename, "", 600, 600, True, "", Color.White, "", Nothing)

            Dim remotefiles As New List(Of String)()
            Dim Extents As New SnapshotExtents()

            remotefiles.Add(zonefullpathfilename)
            remotefiles.Add(C1Zip.XMLToZipFilename(zonefullpathfilename))
            remotefiles.Add(Snapshot.SnapShotFileNameFromFilename(zonefullpathfilename))
            ' The four uploaded files are the XML, its zip, the snapshot and the extents file, and
            ' all their names come from the same full path.
            remotefiles.Add(Extents.ExtentsFileNameFromFilename(zonefullpathfilename))

            WebSync.UploadListOfFiles(remotefiles.ToArray(), ServerFolder.Processed, False)
        End If
    End Sub

    ''' <summary>
    ''' Repairs self-invalid polygons with NetTopologySuite. A repaired copy is appended and the
    ''' original is deleted, so polygon indices change.
    ''' </summary>
    Private Shared Sub FixPolygons()
        'check all polygons and make sure they are all valid. Has to happen before point Z values are written to the DB or we end up with random data.
        Dim factory As New NetTopologySuite.Geometries.GeometryFactory()

        ' Goes downward because each repair appends at the end and then deletes the original. The
        ' For bound is evaluated once, so appended copies are not visited again. Each deletion
        ' shifts only indices that were already checked, so the lower, unchecked indices keep
        ' their positions.
        For polygonnumber As Long = PolygonsCount To 1 Step -1
            Dim poly As Polygon = Polygons(CInt(polygonnumber))
            If poly.PolyPoints Is Nothing Then
                Continue For
            End If
            Dim ptList As New List(Of NetTopologySuite.Geometries.Coordinate)
            For Each point As ZoneMapPoint In poly.PolyPoints
                ' Not binds more loosely than =, so a point is kept only when both GPS values are
                ' nonzero; an unset slot or a point with a zero coordinate is dropped.
                If Not point.gpsx = 0 And Not point.gpsy = 0 Then
                    Dim pt As New NetTopologySuite.Geometries.Coordinate(point.gridx, point.gridy)
                    ptList.Add(pt)
                End If
            Next

            ' A LinearRing needs at least four coordinates and a first point equal to the last, so
            ' open or too-short rings are left untouched rather than passed to the factory.
            If ptList.Count < 4 OrElse Not ptList(0).Equals2D(ptList(ptList.Count - 1)) Then
                Continue For
            End If
            Dim polygon1 As NetTopologySuite.Geometries.Polygon = factory.CreatePolygon(New NetTopologySuite.Geometries.LinearRing(ptList.ToArray()))
            If polygon1.IsValid = False Then
                ' Buffer(0) rebuilds an invalid ring, for example a self-crossing one, as a valid
                ' geometry, and its coordinates include the closing vertex. Only the outer ring of
                ' the largest resulting piece is kept. GPS values are recomputed from the grid
                ' values, the copy is appended and the original is deleted.
                Dim repaired = polygon1.Buffer(0)
                Dim largest As NetTopologySuite.Geometries.Polygon = Nothing
                For g As Integer = 0 To repaired.NumGeometries - 1
                    Dim piece As NetTopologySuite.Geometries.Polygon = TryCast(repaired.GetGeometryN(g), NetTopologySuite.Geometries.Polygon)
                    If piece IsNot Nothing AndAlso (largest Is Nothing OrElse piece.Area > largest.Area) Then
                        largest = piece
                    End If
                Next
                ' The replacement keeps the original Island flag. It is added even when Buffer(0)
                ' returns no polygon piece, in which case the zone is replaced by an empty
                ' polygon.
                Dim ptPolygonIndex As Integer = ZoneMapHelper.AddNewPolygon(poly.Island)
                If largest IsNot Nothing Then
                    For Each pt As NetTopologySuite.Geometries.Coordinate In largest.ExteriorRing.Coordinates
                        Dim GPSLat As Double
                        Dim GPSLng As Double
                        GPSHelper.ConvertMapToGPS(pt.X, pt.Y, GPSLat, GPSLng)
                        ZoneMapHelper.AddPointToPolygon(ptPolygonIndex, pt.X, pt.Y, GPSLat, GPSLng)
                    Next
                End If
                ' polygonnumber is still correct at this point, because the append only added a
                ' higher index.
                ZoneMapHelper.DeletePolygon(polygonnumber)
            End If
        Next
    End Sub


    ''' <summary>
    ''' FixPolygons runs first and changes the in-memory polygons even when the XML file then fails
    ''' to load. Only the header record is read before the polygons are added.
    ''' </summary>
    Public Shared Sub UpdateLocalZoneMapWithPolygons(xmlfilename As String)
        FixPolygons()
        Dim zoneXml As New PWXML
        If zoneXml.LoadXMLFile(FileHelper.LocalStorage + xmlfilename) Then
            zoneXml.ReadXMLHeaderRecord()

            Dim x As Long
            Dim y As Integer

            ' All non-island polygons are written before any island, so when islands are mixed in,
            ' the order in the file differs from the in-memory order. Island is stored as the
            ' strings "False" and "True".
            For x = 1 To PolygonsCount
                If Polygons(CInt(x)).Island = False Then
                    y = CInt(zoneXml.AddNewZonePolygon)
                    zoneXml.PWXMLPolyLine(y).Island = "False"
                    For z As Long = 1 To Polygons(CInt(x)).PolyPointCount
                        ' Passes gpsx then gpsy for each point 1 to PolyPointCount, so slot 0 is
                        ' never written.
                        zoneXml.AddPointToZonePolygonAsLatLng(y, Polygons(CInt(x)).PolyPoints(CInt(z)).gpsx, Polygons(CInt(x)).PolyPoints(CInt(z)).gpsy)
                    Next
                End If
            Next x

            For x = 1 To PolygonsCount
                If Polygons(CInt(x)).Island = True Then
                    y = CInt(zoneXml.AddNewZonePolygon)
                    zoneXml.PWXMLPolyLine(y).Island = "True"
                    For z As Long = 1 To Polygons(CInt(x)).PolyPointCount
                        zoneXml.AddPointToZonePolygonAsLatLng(y, Polygons(CInt(x)).PolyPoints(CInt(z)).gpsx, Polygons(CInt(x)).PolyPoints(CInt(z)).gpsy)
                    Next
                End If
            Next x

            ' Overwrites the same local file that was loaded.
            zoneXml.WriteXMLDataToDisk(FileHelper.LocalStorage + xmlfilename, "BB Core", True, "WT3")
        End If
    End Sub

    ''' <summary>
    ''' filename must be a full path. The zip, snapshot and extents names are derived from it, and
    ''' all four files go to the processed server folder.
    ''' </summary>
    Public Shared Sub UpdateServerZoneMap(filename As String)
        Dim C1Zip As New C1ZipUtil
        C1Zip.CompressThisFile(filename)

        Snapshot.CreateSnapshotFromPWXMLUsingMercator(filename, "", 600, 600, True, "", Color.White, "", Nothing)

        Dim remotefiles As New List(Of String)()
        Dim Extents As New SnapshotExtents()

        remotefiles.Add(filename)
        remotefiles.Add(C1Zip.XMLToZipFilename(filename))
        remotefiles.Add(Snapshot.SnapShotFileNameFromFilename(filename))
        remotefiles.Add(Extents.ExtentsFileNameFromFilename(filename))

        WebSync.UploadListOfFiles(remotefiles.ToArray(), ServerFolder.Processed, False)
    End Sub

    ''' <summary>
    ''' Never goes below one point. ReDim Preserve shrinks the array so its upper bound stays equal
    ''' to PolyPointCount.
    ''' </summary>
    Public Shared Sub DeleteLastPointFromPolygon(polygonnumber As Long)
        If Polygons(CInt(polygonnumber)).PolyPointCount > 1 Then
            Polygons(CInt(polygonnumber)).PolyPointCount -= 1
            ReDim Preserve Polygons(CInt(polygonnumber)).PolyPoints(CInt(Polygons(CInt(polygonnumber)).PolyPointCount))
        End If
    End Sub

    ''' <summary>
    ''' Moves every later point down one slot, then drops the last slot. For example, with five
    ''' points, deleting point 2 moves points 3, 4 and 5 into slots 2, 3 and 4, leaving a count of
    ''' 4. pointnumber must be between 1 and PolyPointCount.
    ''' </summary>
    Public Shared Sub DeletePoint(polygonnumber As Long, pointnumber As Long)
        For i As Long = pointnumber To Polygons(CInt(polygonnumber)).PolyPointCount - 1
            Polygons(CInt(polygonnumber)).PolyPoints(CInt(i)).gridx = Polygons(CInt(polygonnumber)).PolyPoints(CInt(i + 1)).gridx
            Polygons(CInt(polygonnumber)).PolyPoints(CInt(i)).gridy = Polygons(CInt(polygonnumber)).PolyPoints(CInt(i + 1)).gridy
            Polygons(CInt(polygonnumber)).PolyPoints(CInt(i)).gpsx = Polygons(CInt(polygonnumber)).PolyPoints(CInt(i + 1)).gpsx
            Polygons(CInt(polygonnumber)).PolyPoints(CInt(i)).gpsy = Polygons(CInt(polygonnumber)).PolyPoints(CInt(i + 1)).gpsy
        Next
        Polygons(CInt(polygonnumber)).PolyPointCount -= 1
        ReDim Preserve Polygons(CInt(polygonnumber)).PolyPoints(CInt(Polygons(CInt(polygonnumber)).PolyPointCount))
    End Sub

    ''' <summary>
    ''' Returns the new 1-based index. The new entry has a count of zero and has no point array
    ''' until points are added.
    ''' </summary>
    Public Shared Function AddNewPolygon(Island As Boolean) As Integer
        PolygonsCount += 1
        ReDim Preserve Polygons(CInt(PolygonsCount))
        Polygons(CInt(PolygonsCount)).PolyPointCount = 0
        Polygons(CInt(PolygonsCount)).Island = Island
        Return CInt(PolygonsCount)
    End Function

    ''' <summary>
    ''' Leaves one unused slot 0 and a count of zero, so the next AddNewPolygon creates index 1.
    ''' </summary>
    Public Shared Sub ResetAllPolygons()
        PolygonsCount = 0
        ReDim Polygons(0)
    End Sub

    ''' <summary>
    ''' When the deleted polygon is not the last one, each higher polygon is copied down one slot
    ''' into a newly allocated point array. For example, with three polygons, deleting 1 moves 2 to
    ''' 1 and 3 to 2, and the count becomes 2. The final ReDim Preserve then drops the top slot.
    ''' </summary>
    Public Shared Sub DeletePolygon(polygontodelete As Long)
        If polygontodelete < PolygonsCount Then
            For x As Long = polygontodelete + 1 To PolygonsCount
                Polygons(CInt(x - 1)).PolyPointCount = Polygons(CInt(x)).PolyPointCount
                Polygons(CInt(x - 1)).Island = Polygons(CInt(x)).Island
                ' The slot receiving the copy gets a new array sized to the incoming count before
                ' its coordinates are copied.
                ReDim Polygons(CInt(x - 1)).PolyPoints(CInt(Polygons(CInt(x - 1)).PolyPointCount))
                For y As Long = 1 To Polygons(CInt(x)).PolyPointCount
                    Polygons(CInt(x - 1)).PolyPoints(CInt(y)).gridx = Polygons(CInt(x)).PolyPoints(CInt(y)).gridx
                    Polygons(CInt(x - 1)).PolyPoints(CInt(y)).gridy = Polygons(CInt(x)).PolyPoints(CInt(y)).gridy
                    Polygons(CInt(x - 1)).PolyPoints(CInt(y)).gpsx = Polygons(CInt(x)).PolyPoints(CInt(y)).gpsx
                    Polygons(CInt(x - 1)).PolyPoints(CInt(y)).gpsy = Polygons(CInt(x)).PolyPoints(CInt(y)).gpsy
                Next
            Next
        End If
        PolygonsCount -= 1
        ReDim Preserve Polygons(CInt(PolygonsCount))
    End Sub

    ''' <summary>
    ''' Moves a polygon to the highest index by appending a copy and then deleting the original.
    ''' With three polygons, moving 1 leaves the former 2 and 3 at 1 and 2, and the moved polygon at
    ''' 3. FindPolygon returns the last match, so this makes the moved polygon win where polygons
    ''' overlap.
    ''' </summary>
    Public Shared Sub MovePolyToTopOfList(polygontomove As Long)
        PolygonsCount += 1
        ReDim Preserve Polygons(CInt(PolygonsCount))
        Polygons(CInt(PolygonsCount)).PolyPointCount = Polygons(CInt(polygontomove)).PolyPointCount
        Polygons(CInt(PolygonsCount)).Island = Polygons(CInt(polygontomove)).Island
        ReDim Polygons(CInt(PolygonsCount)).PolyPoints(CInt(Polygons(CInt(PolygonsCount)).PolyPointCount))
        For x As Long = 1 To Polygons(CInt(polygontomove)).PolyPointCount
            Polygons(CInt(PolygonsCount)).PolyPoints(CInt(x)).gridx = Polygons(CInt(polygontomove)).PolyPoints(CInt(x)).gridx
            Polygons(CInt(PolygonsCount)).PolyPoints(CInt(x)).gridy = Polygons(CInt(polygontomove)).PolyPoints(CInt(x)).gridy
            Polygons(CInt(PolygonsCount)).PolyPoints(CInt(x)).gpsx = Polygons(CInt(polygontomove)).PolyPoints(CInt(x)).gpsx
            Polygons(CInt(PolygonsCount)).PolyPoints(CInt(x)).gpsy = Polygons(CInt(polygontomove)).PolyPoints(CInt(x)).gpsy
        Next

        DeletePolygon(polygontomove)
    End Sub

    ''' <summary>
    ''' Shoelace sum over consecutive pairs 1 to PolyPointCount. There is no wrap-around term, so
    ''' the ring must repeat its first point at the end. Example:
    ''' (0,0),(100,0),(100,100),(0,100),(0,0) gives 0 + 10000 + 10000 + 0 = 20000, halved to 10000,
    ''' then divided by 10000 to give 1.
    ''' </summary>
    Private Shared Function CalcAreaOfPolygon(polygonnumber As Long) As Double
        Dim CalcArea As Double
        Dim Int1 As Double
        Dim Int2 As Double
        For t As Integer = 1 To CInt(Polygons(CInt(polygonnumber)).PolyPointCount - 1)
            Int1 = Polygons(CInt(polygonnumber)).PolyPoints(t).gridx * Polygons(CInt(polygonnumber)).PolyPoints(t + 1).gridy
            Int2 = Polygons(CInt(polygonnumber)).PolyPoints(t + 1).gridx * Polygons(CInt(polygonnumber)).PolyPoints(t).gridy
            CalcArea += Int1 - Int2
        Next
        CalcArea = CalcArea / 2 / 10000
        ' The sign of the sum depends on winding direction, so it is made positive to report the
        ' same size either way.
        If CalcArea < 0 Then
            CalcArea *= -1
        End If
        Return CalcArea
    End Function

    ''' <summary>
    ''' Straight-line Euclidean distance between two grid points.
    ''' </summary>
    Private Shared Function CalcDistance(x1 As Double, y1 As Double, x2 As Double, y2 As Double) As Double
        Dim hyp As Double

        hyp = Math.Sqrt(((x2 - x1) * (x2 - x1)) + ((y2 - y1) * (y2 - y1)))

        Return hyp
    End Function

    ''' <summary>
    ''' Checks every polygon and keeps the last one InPoly accepts, so the highest index wins among
    ''' overlapping polygons. Returns -1, boxed as a Long in an Object, when there is no match.
    ''' </summary>
    Public Shared Function FindPolygon(gridx As Double, gridy As Double) As Object
        Dim ReturnPolygon As Long = -1
        For x As Long = 1 To PolygonsCount
            If InPoly(gridx, gridy, x) = True Then
                ReturnPolygon = x
            End If
        Next
        Return ReturnPolygon
    End Function

    ''' <summary>
    ''' Appends at 1-based index SplitPointCount, resizing the array by one each time.
    ''' </summary>
    Public Shared Sub AddSplitPoint(gridx As Double, gridy As Double, gpsx As Double, gpsy As Double)
        SplitPointCount += 1
        ReDim Preserve SplitPoints(CInt(SplitPointCount))
        SplitPoints(CInt(SplitPointCount)).gridx = gridx
        SplitPoints(CInt(SplitPointCount)).gridy = gridy
        SplitPoints(CInt(SplitPointCount)).gpsx = gpsx
        SplitPoints(CInt(SplitPointCount)).gpsy = gpsy
    End Sub

    ''' <summary>
    ''' Guarded at zero so repeated undo cannot make the count negative.
    ''' </summary>
    Public Shared Sub DeleteLastSplitPoint()
        If SplitPointCount > 0 Then
            SplitPointCount -= 1
            ReDim Preserve SplitPoints(CInt(SplitPointCount))
        End If
    End Sub

    ''' <summary>
    ''' Clears the start and end point numbers together with the points, so the next split must set
    ''' both again.
    ''' </summary>
    Public Shared Sub ResetSplitArray()
        SplitPointCount = 0
        SplitStartPointNumber = 0
        SplitEndPointNumber = 0
        ' Allocates slots 0 and 1 even though the count is 0; the next AddSplitPoint resizes to
        ' the count anyway.
        ReDim SplitPoints(1)
    End Sub

    ''' <summary>
    ''' Builds two new non-island polygons, whatever the Island flag of CurrentPolygon. Each
    ''' combines the original's points on one side of SplitStart and SplitEnd with the split line,
    ''' and is closed by repeating point SplitEnd. Both are appended before CurrentPolygon is
    ''' deleted. That deletion shifts them down one, and CurrentPolygon is left on the second piece.
    ''' </summary>
    Public Shared Sub SplitPolygons()
        AddNewPolygon(False)
        Dim Poly1 As Long = PolygonsCount
        AddNewPolygon(False)
        Dim Poly2 As Long = PolygonsCount

        ' Start after End, for example End 3, Start 7 on a closed 10-point ring with split points
        ' S1 and S2. The first piece becomes 3,4,5,6,7,S1,S2,3. The second becomes
        ' 3,2,1,10,9,8,7,S1,S2,3, which walks backward through the ring's closing points.
        If SplitStartPointNumber > SplitEndPointNumber Then
            For i As Long = SplitEndPointNumber To SplitStartPointNumber
                AddPointToPolygon(Poly1, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(i)).gridx, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(i)).gridy, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(i)).gpsx, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(i)).gpsy)
            Next
            For i As Long = 1 To SplitPointCount
                AddPointToPolygon(Poly1, SplitPoints(CInt(i)).gridx, SplitPoints(CInt(i)).gridy, SplitPoints(CInt(i)).gpsx, SplitPoints(CInt(i)).gpsy)
            Next
            AddPointToPolygon(Poly1, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(SplitEndPointNumber)).gridx, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(SplitEndPointNumber)).gridy, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(SplitEndPointNumber)).gpsx, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(SplitEndPointNumber)).gpsy)
            For i As Long = SplitEndPointNumber To 1 Step -1
                AddPointToPolygon(Poly2, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(i)).gridx, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(i)).gridy, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(i)).gpsx, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(i)).gpsy)
            Next
            For i As Long = Polygons(CInt(CurrentPolygon)).PolyPointCount To SplitStartPointNumber Step -1
                AddPointToPolygon(Poly2, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(i)).gridx, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(i)).gridy, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(i)).gpsx, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(i)).gpsy)
            Next
            For i As Long = 1 To SplitPointCount
                AddPointToPolygon(Poly2, SplitPoints(CInt(i)).gridx, SplitPoints(CInt(i)).gridy, SplitPoints(CInt(i)).gpsx, SplitPoints(CInt(i)).gpsy)
            Next
            AddPointToPolygon(Poly2, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(SplitEndPointNumber)).gridx, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(SplitEndPointNumber)).gridy, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(SplitEndPointNumber)).gpsx, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(SplitEndPointNumber)).gpsy)
        Else
            ' Start not after End, for example Start 3, End 7 on a closed 10-point ring. The first
            ' piece becomes 7,6,5,4,3,S1,S2,7. The second becomes 7,8,9,10,1,2,3,S1,S2,7.
            For i As Long = SplitEndPointNumber To SplitStartPointNumber Step -1
                AddPointToPolygon(Poly1, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(i)).gridx, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(i)).gridy, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(i)).gpsx, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(i)).gpsy)
            Next
            For i As Long = 1 To SplitPointCount
                AddPointToPolygon(Poly1, SplitPoints(CInt(i)).gridx, SplitPoints(CInt(i)).gridy, SplitPoints(CInt(i)).gpsx, SplitPoints(CInt(i)).gpsy)
            Next
            AddPointToPolygon(Poly1, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(SplitEndPointNumber)).gridx, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(SplitEndPointNumber)).gridy, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(SplitEndPointNumber)).gpsx, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(SplitEndPointNumber)).gpsy)
            For i As Long = SplitEndPointNumber To Polygons(CInt(CurrentPolygon)).PolyPointCount
                AddPointToPolygon(Poly2, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(i)).gridx, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(i)).gridy, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(i)).gpsx, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(i)).gpsy)
            Next
            For i As Long = 1 To SplitStartPointNumber
                AddPointToPolygon(Poly2, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(i)).gridx, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(i)).gridy, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(i)).gpsx, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(i)).gpsy)
            Next
            For i As Long = 1 To SplitPointCount
                AddPointToPolygon(Poly2, SplitPoints(CInt(i)).gridx, SplitPoints(CInt(i)).gridy, SplitPoints(CInt(i)).gpsx, SplitPoints(CInt(i)).gpsy)
            Next
            AddPointToPolygon(Poly2, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(SplitEndPointNumber)).gridx, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(SplitEndPointNumber)).gridy, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(SplitEndPointNumber)).gpsx, Polygons(CInt(CurrentPolygon)).PolyPoints(CInt(SplitEndPointNumber)).gpsy)
        End If
        ' CurrentPolygon has a lower index than both new polygons, so both shift down by one here,
        ' and PolygonsCount then points to the second piece.
        DeletePolygon(CurrentPolygon)
        ResetSplitArray()

        CurrentPolygon = PolygonsCount
    End Sub

    ''' <summary>
    ''' Simplifies a polygon with Clipper using even-odd fill. Only when the result splits into more
    ''' than one ring is the original replaced, by a non-island copy of the largest ring.
    ''' </summary>
    Private Shared Sub CleanupPolygon(polyNumber As Short)
        Dim toClipperPolygon As New List(Of ClipperLib.IntPoint)()
        Dim fromClipperPolygon As New List(Of List(Of ClipperLib.IntPoint))

        For Each pt In Polygons(polyNumber).PolyPoints
            ' Points with a zero grid x or y are left out. Coordinates are scaled by 1000 so three
            ' decimal places survive Clipper's integer points.
            If Not (pt.gridx = 0) And Not (pt.gridy = 0) Then
                toClipperPolygon.Add(New ClipperLib.IntPoint(pt.gridx * 1000, pt.gridy * 1000))
            End If
        Next
        fromClipperPolygon = ClipperLib.Clipper.SimplifyPolygon(toClipperPolygon, ClipperLib.PolyFillType.pftEvenOdd)
        If fromClipperPolygon.Count > 1 Then
            'Find Largest
            Dim largestArea As Double = 0
            Dim largestIndex As Int16 = -1
            ' Clipper.Area is compared against a starting value of 0, and the index of the largest
            ' ring is kept.
            For i = 0 To fromClipperPolygon.Count - 1
                Dim area As Double = ClipperLib.Clipper.Area(fromClipperPolygon(i))
                If area > largestArea Then
                    largestArea = area
                    largestIndex = CShort(i)
                End If
            Next
            Dim ptPolygonIndex As Integer = AddNewPolygon(False)
            Dim gridx As Double
            Dim gridy As Double
            Dim gpsx As Double
            Dim gpsy As Double
            For Each pt In fromClipperPolygon(largestIndex)
                ' Divides by 1000 to return to grid units, then recomputes GPS from the grid
                ' values, so the GPS values come from the conversion and not from the original
                ' points.
                gridx = pt.X / 1000
                gridy = pt.Y / 1000
                GPSHelper.ConvertMapToGPS(gridx, gridy, gpsx, gpsy)
                ZoneMapHelper.AddPointToPolygon(ptPolygonIndex, gridx, gridy, gpsx, gpsy)
            Next
            ' Appends the first point again when the last one differs, so the ring is closed for
            ' the area sum and for FixPolygons.
            CheckPolygonIsClosed(CShort(ptPolygonIndex))
            ' Deleted after the append, so the new polygon's index drops by one.
            DeletePolygon(polyNumber)
        End If
    End Sub
    ''' <summary>
    ''' Compares point 1 with the last array element, which is point PolyPointCount while the array
    ''' size matches the count. Using Or evaluates both the x and the y comparison, and a difference
    ''' in either adds a copy of point 1.
    ''' </summary>
    Private Shared Sub CheckPolygonIsClosed(polyNumber As Short)
        If Polygons(polyNumber).PolyPoints(1).gridx <> Polygons(polyNumber).PolyPoints.Last().gridx Or Polygons(polyNumber).PolyPoints(1).gridy <> Polygons(polyNumber).PolyPoints.Last().gridy Then
            ZoneMapHelper.AddPointToPolygon(polyNumber, Polygons(polyNumber).PolyPoints(1).gridx, Polygons(polyNumber).PolyPoints(1).gridy, Polygons(polyNumber).PolyPoints(1).gpsx, Polygons(polyNumber).PolyPoints(1).gpsy)
        End If
    End Sub
End Class
