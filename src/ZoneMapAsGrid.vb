' Builds a square grid of zones over a field, clips it to a boundary ring and saves the result as
' a zone-map job. BuildGrid lays squares of a given side along the heading between two points,
' growing rows out from a first square centred on the first point until the squares leave a
' buffered box around the boundary's extents, and stores them in the shared squares list.
' ClipToBoundary intersects each square with the boundary ring, folds pieces that hold no usable
' sample point into neighbouring pieces, and writes the survivors back into the boundary document
' as lat/lon zone polygons. BuildGrid keeps that document in finalZoneXML, which Save fills in,
' registers with the remote job service, writes, zips, snapshots and uploads, so BuildGrid must
' run before Save.
Imports Patchwork.Libraries.PWXML.Win32
Imports Patchwork.Libraries.UTMConversion

Public Class ZoneMapAsGrid
    ''' <summary>
    ''' Filled by BuildGrid and read by ClipToBoundary, so ClipToBoundary always works on the grid
    ''' built last.
    ''' </summary>
    Public Shared squares As New List(Of SquarePoly)
    ''' <summary>
    ''' Clipped pieces that contain a sample point, plus merged results; rebuilt on each
    ''' ClipToBoundary call and the only list written to the output.
    ''' </summary>
    Public Shared FinalSquares As New List(Of ZonePolygon)
    ''' <summary>
    ''' Pieces with no sample point, waiting to be unioned into a neighbour; rebuilt on each
    ''' ClipToBoundary call.
    ''' </summary>
    Private Shared PolysForMerging As New List(Of ZonePolygon)
    ''' <summary>
    ''' Document produced by the last BuildGrid; Save reads it, so Save without a prior BuildGrid
    ''' works on a freshly created PWXML.
    ''' </summary>
    Private Shared finalZoneXML As New PWXML

    ''' <summary>
    ''' Does nothing; every member is Shared, so all state lives on the class rather than on
    ''' instances.
    ''' </summary>
    Sub New()


    End Sub
    ''' <summary>
    ''' Runs the grid and clip steps with 100-unit squares on a fixed pair of points and a stored
    ''' boundary file, using that one document as extents, clip ring and sample points, then writes
    ''' the clipped map to the temp folder; nothing happens if the file fails to load.
    ''' </summary>
    Public Shared Sub Test()
        Dim latlng1 As New GMap.NET.PointLatLng(51.725613, -2.918651)
        Dim latlng2 As New GMap.NET.PointLatLng(51.728570, -2.914177)
        Dim pwxmlPoints As New PWXML
        If pwxmlPoints.LoadXMLFile(LocalStorage & "IxbeRia-BIGGRASS-Boundary-20220922133201.xml") = True Then
            pwxmlPoints.ReadWholeJob()
            BuildGrid(latlng1, latlng2, pwxmlPoints, 100)
            ' ClipToBoundary reads both arguments' points before it clears the first one's point
            ' array, so passing the same document twice works; the returned document is that same
            ' object, now holding zone polygons.
            ClipToBoundary(pwxmlPoints, pwxmlPoints).WriteXMLDataToDisk(TempFolder & "newzonemap.xml", "Core", True, "WT3")
        End If


    End Sub

    ''' <summary>
    ''' The first square is centred on point1 and its sides run along the heading from point1 to
    ''' point2; pwxmlBoundary only supplies the extents that limit the search. Each square gets a
    ''' GridRef of column X along the heading and row Y across it, and the clipped result is stored
    ''' in finalZoneXML. A gridSize of zero leaves squares empty and finalZoneXML untouched.
    ''' </summary>
    Public Shared Sub BuildGrid(ByVal point1 As GMap.NET.PointLatLng, ByVal point2 As GMap.NET.PointLatLng, ByVal pwxmlBoundary As PWXML, ByVal gridSize As Double)
        Dim angle As Double = 0
        Dim size As Double = 0
        Dim gridRef As New Point(0, 0)
        Dim p1 As New DoublePoint
        Dim p2 As New DoublePoint
        ' Longitude is passed before latitude; offsets and headings below work in map units, and
        ' ClipToBoundary later converts these values back as UTM easting and northing.
        ConvertGPSToMap(point1.Lng, point1.Lat, p1.X, p1.Y)
        ConvertGPSToMap(point2.Lng, point2.Lat, p2.X, p2.Y)
        Dim minMapX As Double
        Dim minMapY As Double
        Dim maxMapX As Double
        Dim maxMapY As Double
        ' Header MinX/MinY and MaxX/MaxY are passed as longitude/latitude pairs, giving the
        ' map-space corners of the boundary's extent.
        ConvertGPSToMap(pwxmlBoundary.PWXMLHeader.MinX, pwxmlBoundary.PWXMLHeader.MinY, minMapX, minMapY)
        ConvertGPSToMap(pwxmlBoundary.PWXMLHeader.MaxX, pwxmlBoundary.PWXMLHeader.MaxY, maxMapX, maxMapY)

        Dim TopLeftX As Double
        Dim TopLeftY As Double
        Dim TopRightX As Double
        Dim TopRightY As Double

        Dim Square1Point1X As Double
        Dim Square1Point1Y As Double
        Dim Square1Point2X As Double
        Dim Square1Point2Y As Double
        Dim Square1Point3X As Double
        Dim Square1Point3Y As Double
        Dim Square1Point4X As Double
        Dim Square1Point4Y As Double

        ' The containment tests below treat TopLeft as the lower X/Y limits and TopRight as the
        ' upper ones; these offsets of 100 at headings 270 and 180, and 90 and 0, widen the extent
        ' box by 100 units each way whatever the grid size.
        CalcOffsetPosition(minMapX, minMapY, TopLeftX, TopLeftY, 270, 100) ' Buffer the Boundary
        CalcOffsetPosition(TopLeftX, TopLeftY, TopLeftX, TopLeftY, 180, 100) ' Buffer the Boundary

        CalcOffsetPosition(maxMapX, maxMapY, TopRightX, TopRightY, 90, 100)
        CalcOffsetPosition(TopRightX, TopRightY, TopRightX, TopRightY, 0, 100)

        ' Replaced on every call, so a second BuildGrid discards the previous grid even when
        ' gridSize is zero.
        squares = New List(Of SquarePoly)
        ' Every square edge runs along this heading or at right angles to it.
        angle = CalcHeading(p1.X, p1.Y, p2.X, p2.Y)
        size = gridSize

        If size <> 0 Then

            ' Centres the first square on p1: half a side along the heading, half a side at
            ' angle+90, then a full side at +180, +270 and back along the heading. Example with
            ' size 100: in the rotated frame the corners land at (50,50), (-50,50), (-50,-50) and
            ' (50,-50) around p1.
            CalcOffsetPosition(p1.X, p1.Y, Square1Point1X, Square1Point1Y, angle, size / 2)
            CalcOffsetPosition(Square1Point1X, Square1Point1Y, Square1Point2X, Square1Point2Y, CorrectAngle(angle + 90), size / 2)
            CalcOffsetPosition(Square1Point2X, Square1Point2Y, Square1Point3X, Square1Point3Y, CorrectAngle(angle + 180), size)
            CalcOffsetPosition(Square1Point3X, Square1Point3Y, Square1Point4X, Square1Point4Y, CorrectAngle(angle + 270), size)
            CalcOffsetPosition(Square1Point4X, Square1Point4Y, Square1Point1X, Square1Point1Y, angle, size)
            ' Every SquarePoly in this method is built with its corners in the argument order 2,
            ' 3, 4, 1; the row and column steps below read point1 to point4 back and depend on
            ' that order staying the same.
            squares.Add(New SquarePoly(Square1Point2X, Square1Point2Y, Square1Point3X, Square1Point3Y, Square1Point4X, Square1Point4Y, Square1Point1X, Square1Point1Y))
            ' The first square is grid reference (0, 0), the origin of the row and column
            ' numbering.
            squares(squares.Count - 1).GridRef = gridRef


            ' nCount counts candidates in one direction of a row and nCount2 counts rows on the
            ' current side. Forward2 and Forward say whether extending along and against the
            ' heading is still tried; once a row finds nothing in a direction, that flag stays off
            ' for the rest of the side. NewRow is False on the angle-90 side and True on the
            ' angle+90 side.
            Dim nCount As Integer = 0
            Dim nCount2 As Integer = 0
            Dim search As Boolean = True
            Dim NewRow As Boolean = False
            Dim LastIndex As Long = 0
            Dim firstPass As Boolean = False
            Dim Forward As Boolean = True
            Dim Forward2 As Boolean = True

            Do
                ' Row zero extends from the first square itself; every other row starts from a
                ' copy of squares(0) shifted sideways by nCount2 sides.
                If nCount2 = 0 Then
                    LastIndex = 0
                Else
                    If NewRow = False Then
                        ' Each corner of squares(0) moves size * nCount2 at angle-90; the target
                        ' variables are rotated so that, passed in the 2, 3, 4, 1 order, the copy
                        ' receives point1 to point4 in the same order. Row starts are added
                        ' without the box test.
                        CalcOffsetPosition(squares(0).point3.X, squares(0).point3.Y, Square1Point4X, Square1Point4Y, CorrectAngle(angle - 90), size * nCount2)
                        CalcOffsetPosition(squares(0).point4.X, squares(0).point4.Y, Square1Point1X, Square1Point1Y, CorrectAngle(angle - 90), size * nCount2)
                        CalcOffsetPosition(squares(0).point1.X, squares(0).point1.Y, Square1Point2X, Square1Point2Y, CorrectAngle(angle - 90), size * nCount2)
                        CalcOffsetPosition(squares(0).point2.X, squares(0).point2.Y, Square1Point3X, Square1Point3Y, CorrectAngle(angle - 90), size * nCount2)

                        ' Rows on this side are numbered 1, 2, 3 and each row's columns restart at
                        ' 0.
                        gridRef.Y += 1
                        gridRef.X = 0
                        squares.Add(New SquarePoly(Square1Point2X, Square1Point2Y, Square1Point3X, Square1Point3Y, Square1Point4X, Square1Point4Y, Square1Point1X, Square1Point1Y))
                        squares(squares.Count - 1).GridRef = gridRef
                    Else
                        ' Same shift on the other side at angle+90; gridRef.Y runs -1, -2 here
                        ' because nCount2 and gridRef.Y were reset when the side changed.
                        CalcOffsetPosition(squares(0).point1.X, squares(0).point1.Y, Square1Point2X, Square1Point2Y, CorrectAngle(angle + 90), size * nCount2)
                        CalcOffsetPosition(squares(0).point2.X, squares(0).point2.Y, Square1Point3X, Square1Point3Y, CorrectAngle(angle + 90), size * nCount2)
                        CalcOffsetPosition(squares(0).point3.X, squares(0).point3.Y, Square1Point4X, Square1Point4Y, CorrectAngle(angle + 90), size * nCount2)
                        CalcOffsetPosition(squares(0).point4.X, squares(0).point4.Y, Square1Point1X, Square1Point1Y, CorrectAngle(angle + 90), size * nCount2)

                        gridRef.Y -= 1
                        gridRef.X = 0
                        squares.Add(New SquarePoly(Square1Point2X, Square1Point2Y, Square1Point3X, Square1Point3Y, Square1Point4X, Square1Point4Y, Square1Point1X, Square1Point1Y))
                        squares(squares.Count - 1).GridRef = gridRef
                    End If
                    ' LastIndex marks the row's start square so both directions begin from it.
                    LastIndex = squares.Count - 1
                End If
                nCount = 0

                search = True
                ' Walks along the heading, each candidate sharing an edge with the square it was
                ' built from.
                Do While search = True


                    ' Exit Do leaves only this inner loop, so a direction already found empty is
                    ' skipped for the rest of the side.
                    If Forward2 = False Then Exit Do

                    If nCount = 0 Then

                        ' The first step reads the row start: the candidate reuses its point1 and
                        ' point4 and adds two corners one side further along the heading;
                        ' GridRef.X starts at 1 and rises by one per step.
                        CalcOffsetPosition(squares(LastIndex).point4.X, squares(LastIndex).point4.Y, Square1Point1X, Square1Point1Y, angle, size)
                        CalcOffsetPosition(squares(LastIndex).point1.X, squares(LastIndex).point1.Y, Square1Point2X, Square1Point2Y, angle, size)

                        Square1Point3X = squares(LastIndex).point1.X
                        Square1Point3Y = squares(LastIndex).point1.Y
                        Square1Point4X = squares(LastIndex).point4.X
                        Square1Point4Y = squares(LastIndex).point4.Y
                        gridRef.X = 1
                    Else


                        CalcOffsetPosition(squares(squares.Count - 1).point4.X, squares(squares.Count - 1).point4.Y, Square1Point1X, Square1Point1Y, angle, size)
                        CalcOffsetPosition(squares(squares.Count - 1).point1.X, squares(squares.Count - 1).point1.Y, Square1Point2X, Square1Point2Y, angle, size)

                        Square1Point3X = squares(squares.Count - 1).point1.X
                        Square1Point3Y = squares(squares.Count - 1).point1.Y
                        Square1Point4X = squares(squares.Count - 1).point4.X
                        Square1Point4Y = squares(squares.Count - 1).point4.Y

                        gridRef.X += 1
                    End If

                    ' A candidate is kept if any corner lies strictly inside the buffered box;
                    ' corners are tried in the order 2, 3, 4, 1 but every branch adds the same
                    ' square. firstPass records that this direction has kept a square in this row.
                    If (Square1Point2X > TopLeftX And Square1Point2X < TopRightX) And (Square1Point2Y > TopLeftY And Square1Point2Y < TopRightY) = True Then
                        squares.Add(New SquarePoly(Square1Point2X, Square1Point2Y, Square1Point3X, Square1Point3Y, Square1Point4X, Square1Point4Y, Square1Point1X, Square1Point1Y))
                        squares(squares.Count - 1).GridRef = gridRef
                        firstPass = True
                    ElseIf (Square1Point3X > TopLeftX And Square1Point3X < TopRightX) And (Square1Point3Y > TopLeftY And Square1Point3Y < TopRightY) = True Then
                        squares.Add(New SquarePoly(Square1Point2X, Square1Point2Y, Square1Point3X, Square1Point3Y, Square1Point4X, Square1Point4Y, Square1Point1X, Square1Point1Y))
                        squares(squares.Count - 1).GridRef = gridRef
                        firstPass = True
                    ElseIf (Square1Point4X > TopLeftX And Square1Point4X < TopRightX) And (Square1Point4Y > TopLeftY And Square1Point4Y < TopRightY) = True Then
                        squares.Add(New SquarePoly(Square1Point2X, Square1Point2Y, Square1Point3X, Square1Point3Y, Square1Point4X, Square1Point4Y, Square1Point1X, Square1Point1Y))
                        squares(squares.Count - 1).GridRef = gridRef
                        firstPass = True
                    ElseIf (Square1Point1X > TopLeftX And Square1Point1X < TopRightX) And (Square1Point1Y > TopLeftY And Square1Point1Y < TopRightY) = True Then
                        squares.Add(New SquarePoly(Square1Point2X, Square1Point2Y, Square1Point3X, Square1Point3Y, Square1Point4X, Square1Point4Y, Square1Point1X, Square1Point1Y))
                        squares(squares.Count - 1).GridRef = gridRef
                        firstPass = True
                    ElseIf (nCount * size > 500) Or firstPass = True Then
                        search = False
                        If firstPass = False Then
                            Forward2 = False
                        End If
                    End If
                    nCount += 1
                Loop
                ' Reset so the backward search tracks its own hits and count.
                search = True
                firstPass = False
                nCount = 0

                ' Walks against the heading from the same row start, mirroring the forward search.
                Do While search = True
                    If Forward = False Then Exit Do
                    ' Until a square has been kept, candidates are built from the row start; after
                    ' that from the last appended square.
                    If nCount = 0 Or firstPass = False Then

                        ' The candidate reuses the base's point2 and point3 and adds two corners
                        ' one side back at angle-180; GridRef.X counts -1, -2 and so on.
                        CalcOffsetPosition(squares(LastIndex).point2.X, squares(LastIndex).point2.Y, Square1Point3X, Square1Point3Y, CorrectAngle(angle - 180), size)
                        CalcOffsetPosition(squares(LastIndex).point3.X, squares(LastIndex).point3.Y, Square1Point4X, Square1Point4Y, CorrectAngle(angle - 180), size)

                        Square1Point2X = squares(LastIndex).point2.X
                        Square1Point2Y = squares(LastIndex).point2.Y
                        Square1Point1X = squares(LastIndex).point3.X
                        Square1Point1Y = squares(LastIndex).point3.Y
                        gridRef.X = -1
                    Else


                        CalcOffsetPosition(squares(squares.Count - 1).point2.X, squares(squares.Count - 1).point2.Y, Square1Point3X, Square1Point3Y, CorrectAngle(angle - 180), size)
                        CalcOffsetPosition(squares(squares.Count - 1).point3.X, squares(squares.Count - 1).point3.Y, Square1Point4X, Square1Point4Y, CorrectAngle(angle - 180), size)

                        Square1Point2X = squares(squares.Count - 1).point2.X
                        Square1Point2Y = squares(squares.Count - 1).point2.Y
                        Square1Point1X = squares(squares.Count - 1).point3.X
                        Square1Point1Y = squares(squares.Count - 1).point3.Y

                        gridRef.X -= 1
                    End If


                    If (Square1Point2X > TopLeftX And Square1Point2X < TopRightX) And (Square1Point2Y > TopLeftY And Square1Point2Y < TopRightY) = True Then
                        squares.Add(New SquarePoly(Square1Point2X, Square1Point2Y, Square1Point3X, Square1Point3Y, Square1Point4X, Square1Point4Y, Square1Point1X, Square1Point1Y))
                        squares(squares.Count - 1).GridRef = gridRef
                        firstPass = True
                    ElseIf (Square1Point3X > TopLeftX And Square1Point3X < TopRightX) And (Square1Point3Y > TopLeftY And Square1Point3Y < TopRightY) = True Then
                        squares.Add(New SquarePoly(Square1Point2X, Square1Point2Y, Square1Point3X, Square1Point3Y, Square1Point4X, Square1Point4Y, Square1Point1X, Square1Point1Y))
                        squares(squares.Count - 1).GridRef = gridRef
                        firstPass = True
                    ElseIf (Square1Point4X > TopLeftX And Square1Point4X < TopRightX) And (Square1Point4Y > TopLeftY And Square1Point4Y < TopRightY) = True Then
                        squares.Add(New SquarePoly(Square1Point2X, Square1Point2Y, Square1Point3X, Square1Point3Y, Square1Point4X, Square1Point4Y, Square1Point1X, Square1Point1Y))
                        squares(squares.Count - 1).GridRef = gridRef
                        firstPass = True
                    ElseIf (Square1Point1X > TopLeftX And Square1Point1X < TopRightX) And (Square1Point1Y > TopLeftY And Square1Point1Y < TopRightY) = True Then
                        squares.Add(New SquarePoly(Square1Point2X, Square1Point2Y, Square1Point3X, Square1Point3Y, Square1Point4X, Square1Point4Y, Square1Point1X, Square1Point1Y))
                        squares(squares.Count - 1).GridRef = gridRef
                        firstPass = True
                    ElseIf (nCount * size > 500) Or firstPass = True Then
                        search = False
                        If firstPass = False Then Forward = False
                    End If
                    nCount += 1


                Loop

                ' When both directions have failed on the angle-90 side, the walk switches to the
                ' angle+90 side with both directions re-enabled; nCount2 becomes 1 at the end of
                ' this pass, so the first row there lies one side away from squares(0).
                If Forward = False And Forward2 = False And NewRow = False Then
                    NewRow = True
                    Forward = True
                    Forward2 = True
                    nCount2 = 0
                    gridRef.Y = 0
                End If
                ' Once both directions have failed on the second side too, the grid is complete.
                If NewRow = True And Forward = False And Forward2 = False Then
                    Exit Do
                End If

                nCount2 += 1

            Loop
            ' Sample points come from NewPointJob and the clip ring from boundary.xml in the data
            ' folder, not from pwxmlBoundary. If boundary.xml fails to load, ReadWholeJob is
            ' skipped but clipping still runs with that document.
            Dim zoneMap As PWXML = NewPointJob.BuildXMLForViewing()
            Dim boundaryxml As New PWXML
            If boundaryxml.LoadXMLFile(DataFolder & "boundary.xml") = True Then boundaryxml.ReadWholeJob()
            ' Kept for Save.
            finalZoneXML = ClipToBoundary(boundaryxml, zoneMap)

        End If

    End Sub

    ''' <summary>
    ''' Cuts every square in squares by the ring in pwxmlZoneMap, then sorts pieces by whether they
    ''' hold a usable sample point from pwxmlPointJob. Pieces without one are unioned into adjacent
    ''' pieces: first into pieces with points, then with each other, then again into pieces with
    ''' points at a looser tolerance. The kept pieces overwrite pwxmlZoneMap's points as lat/lon
    ''' zone polygons and that same object is returned.
    ''' </summary>
    Public Shared Function ClipToBoundary(ByVal pwxmlZoneMap As PWXML, ByVal pwxmlPointJob As PWXML) As PWXML
        Dim square As ZonePolygon
        ' Rebuilt from squares on every call, so BuildGrid must have filled squares first.
        FinalSquares = New List(Of ZonePolygon)
        For n = 0 To squares.Count - 1


            Dim input As New List(Of List(Of ClipperLib.IntPoint))
            Dim result As New List(Of List(Of ClipperLib.IntPoint))

            Dim _PointsToClip As New List(Of ClipperLib.IntPoint)
            ' Clipper works on integers, so coordinates are multiplied by 10000 to keep four
            ' decimal places; for example X = 500123.45678 becomes about 5001234567.8 before
            ' conversion.
            _PointsToClip.Add(New ClipperLib.IntPoint(squares(n).point1.X * 10000, squares(n).point1.Y * 10000))
            _PointsToClip.Add(New ClipperLib.IntPoint(squares(n).point2.X * 10000, squares(n).point2.Y * 10000))
            _PointsToClip.Add(New ClipperLib.IntPoint(squares(n).point3.X * 10000, squares(n).point3.Y * 10000))
            _PointsToClip.Add(New ClipperLib.IntPoint(squares(n).point4.X * 10000, squares(n).point4.Y * 10000))
            input.Add(_PointsToClip)

            Dim clip As New List(Of List(Of ClipperLib.IntPoint))
            Dim _ClipPoints As New List(Of ClipperLib.IntPoint)
            ' The clip ring is every point of pwxmlZoneMap in stored order, scaled the same way.
            For i = 0 To pwxmlZoneMap.PWXMLPoints.Length - 1
                _ClipPoints.Add(New ClipperLib.IntPoint(pwxmlZoneMap.PWXMLPoints(i).GridX * 10000, pwxmlZoneMap.PWXMLPoints(i).GridY * 10000))
            Next
            clip.Add(_ClipPoints)


            Dim cliper As New ClipperLib.Clipper
            cliper.AddPaths(input, ClipperLib.PolyType.ptSubject, True)
            cliper.AddPaths(clip, ClipperLib.PolyType.ptClip, True)
            ' Non-zero intersection keeps the part of the square inside the boundary; a square
            ' wholly outside yields nothing and one cut into separate parts yields several rings.
            cliper.Execute(ClipperLib.ClipType.ctIntersection, result, ClipperLib.PolyFillType.pftNonZero, ClipperLib.PolyFillType.pftNonZero)

            For i = 0 To result.Count - 1

                Dim _NewSubPoly As New ZonePolygon
                For pi = 0 To result(i).Count - 1
                    Dim x As Double = result(i)(pi).X / 10000
                    Dim y As Double = result(i)(pi).Y / 10000
                    _NewSubPoly.AddPoint(x, y)

                Next
                ' Every piece keeps its source square's GridRef, so several pieces can share one
                ' reference.
                FinalSquares.Add(_NewSubPoly)
                FinalSquares(FinalSquares.Count - 1).GridRef = squares(n).GridRef
            Next

        Next

        ' Polygon i is dropped when the number of exact coordinate matches between its points and
        ' another polygon's points reaches i's own point count, as for two identical pieces, of
        ' which the lower-indexed one survives. Walking downwards means removing i never shifts
        ' indices still to be visited, and Exit For moves on to the next i.
        For i = FinalSquares.Count - 1 To 0 Step -1
            For j = FinalSquares.Count - 1 To 0 Step -1
                If j <> i Then
                    Dim pointmatch As Integer = 0
                    For p = 0 To FinalSquares(i).points.Count - 1
                        For p2 = 0 To FinalSquares(j).points.Count - 1
                            If FinalSquares(i).points(p).X = FinalSquares(j).points(p2).X And FinalSquares(i).points(p).Y = FinalSquares(j).points(p2).Y Then
                                pointmatch += 1
                            End If
                        Next
                    Next
                    If pointmatch = FinalSquares(i).points.Count Then
                        FinalSquares.RemoveAt(i)
                        pointmatch = 0
                        Exit For
                    End If
                End If
            Next
        Next
        For Each square In FinalSquares
            ' CalcSize runs once on each clipped piece, before any merging.
            square.CalcSize()
        Next
        PolysForMerging = New List(Of ZonePolygon)

        ' A piece is flagged at the first sample point with Use set that lies inside it; unflagged
        ' pieces move to PolysForMerging, and walking downwards keeps RemoveAt from shifting
        ' pieces not yet checked.
        For i As Integer = FinalSquares.Count - 1 To 0 Step -1

            For i2 As Integer = 0 To pwxmlPointJob.PWXMLPoints.Length - 1
                If pwxmlPointJob.PWXMLPoints(i2).Use = True Then
                    If FinalSquares(i).InPoly(pwxmlPointJob.PWXMLPoints(i2).GridX, pwxmlPointJob.PWXMLPoints(i2).GridY) = True Then
                        FinalSquares(i).HasSamplePoint = True
                        Exit For

                    End If
                End If
            Next

            ' True when no sample point was found for this piece above.
            If FinalSquares(i).HasSamplePoint = Nothing Then
                PolysForMerging.Add(FinalSquares(i))
                FinalSquares.RemoveAt(i)
            End If

        Next
        ' First merge pass: each empty piece looks for a piece with sample points that it touches.
        ' A vertex matches when it lies within 0.2 map units of a vertex of the other piece; only
        ' the first such vertex is taken.
        For i As Integer = PolysForMerging.Count - 1 To 0 Step -1
            For i2 As Integer = FinalSquares.Count - 1 To 0 Step -1
                Dim lineMatch As Integer = 0
                Dim Point1A As Integer
                Dim Point1B As Integer
                For p1A = 0 To PolysForMerging(i).points.Count - 1
                    For p1b = 0 To FinalSquares(i2).points.Count - 1
                        If CalcMapDistance(FinalSquares(i2).points(p1b).X, FinalSquares(i2).points(p1b).Y, PolysForMerging(i).points(p1A).X, PolysForMerging(i).points(p1A).Y) < 0.2 Then
                            lineMatch += 1
                            ' From the second match on, the first matched vertex and the current
                            ' one are snapped onto the other piece's exact coordinates, so the
                            ' union sees one shared edge instead of two edges a fraction apart;
                            ' Exit For ends only the inner search, so later vertices are still
                            ' checked.
                            If lineMatch > 1 Then
                                PolysForMerging(i).points(Point1A).Y = FinalSquares(i2).points(Point1B).Y
                                PolysForMerging(i).points(Point1A).X = FinalSquares(i2).points(Point1B).X
                                PolysForMerging(i).points(p1A).Y = FinalSquares(i2).points(p1b).Y
                                PolysForMerging(i).points(p1A).X = FinalSquares(i2).points(p1b).X
                                Exit For
                            End If
                            Point1A = p1A
                            Point1B = p1b
                            Exit For
                        End If
                    Next
                Next

                ' Two or more close vertices count as a shared edge. Scaling and then flooring
                ' puts both rings on the same integer grid, so snapped vertices become identical
                ' integer points.
                If lineMatch >= 2 Then
                    Dim input As New List(Of List(Of ClipperLib.IntPoint))
                    Dim result As New List(Of List(Of ClipperLib.IntPoint))
                    Dim _PointsToIntersect As New List(Of ClipperLib.IntPoint)
                    For ip = 0 To PolysForMerging(i).points.Count - 1
                        _PointsToIntersect.Add(New ClipperLib.IntPoint(Math.Floor(PolysForMerging(i).points(ip).X * 10000), Math.Floor(PolysForMerging(i).points(ip).Y * 10000)))
                    Next
                    input.Add(_PointsToIntersect)

                    Dim clip As New List(Of List(Of ClipperLib.IntPoint))
                    Dim _ClipPoints As New List(Of ClipperLib.IntPoint)
                    For ip = 0 To FinalSquares(i2).points.Count - 1
                        _ClipPoints.Add(New ClipperLib.IntPoint(Math.Floor(FinalSquares(i2).points(ip).X * 10000), Math.Floor(FinalSquares(i2).points(ip).Y * 10000)))

                    Next
                    clip.Add(_ClipPoints)

                    Dim cliper As New ClipperLib.Clipper
                    cliper.AddPaths(input, ClipperLib.PolyType.ptSubject, True)
                    cliper.AddPaths(clip, ClipperLib.PolyType.ptClip, True)

                    ' Both originals are removed; the union may return several rings, each checked
                    ' for a sample point with Use set.
                    cliper.Execute(ClipperLib.ClipType.ctUnion, result, ClipperLib.PolyFillType.pftNonZero, ClipperLib.PolyFillType.pftNonZero)
                    FinalSquares.RemoveAt(i2)
                    PolysForMerging.RemoveAt(i)

                    For ip3 = 0 To result.Count - 1
                        Dim _NewSubPoly As New ZonePolygon

                        For ip4 = 0 To result(ip3).Count - 1
                            Dim x As Double = result(ip3)(ip4).X / 10000
                            Dim y As Double = result(ip3)(ip4).Y / 10000
                            _NewSubPoly.AddPoint(x, y)

                        Next
                        Dim newcheck As Boolean = False

                        For i3 As Integer = 0 To pwxmlPointJob.PWXMLPoints.Length - 1

                            If pwxmlPointJob.PWXMLPoints(i3).Use = True AndAlso _NewSubPoly.InPoly(pwxmlPointJob.PWXMLPoints(i3).GridX, pwxmlPointJob.PWXMLPoints(i3).GridY) = True Then

                                newcheck = True
                                Exit For
                            End If

                        Next
                        ' Rings with a sample point go to the front of FinalSquares; rings without
                        ' one are not put back in either list, and no GridRef is set on them.
                        If newcheck = True Then
                            FinalSquares.Insert(0, _NewSubPoly)
                            FinalSquares(0).HasSamplePoint = True
                        End If
                    Next

                    ' The removals shift indices, so setting i to the count and leaving the inner
                    ' loop restarts the outer scan at the last element once the For step subtracts
                    ' one.
                    i = PolysForMerging.Count
                    Exit For

                End If

            Next

        Next

        ' Second pass, only if empty pieces remain: they are unioned with each other using the
        ' same 0.2 match. Vertex loops stop at Count - 2, leaving out the last vertex, which on
        ' rings closed below repeats the first.
        If PolysForMerging.Count > 0 Then
            For i As Integer = PolysForMerging.Count - 1 To 0 Step -1
                For i2 As Integer = PolysForMerging.Count - 1 To 0 Step -1
                    If i <> i2 Then
                        Dim lineMatch As Integer = 0
                        Dim Point1A As Integer
                        Dim Point1B As Integer
                        For p1A = 0 To PolysForMerging(i).points.Count - 2
                            For p1b = 0 To PolysForMerging(i2).points.Count - 2
                                If CalcMapDistance(PolysForMerging(i).points(p1A).X, PolysForMerging(i).points(p1A).Y, PolysForMerging(i2).points(p1b).X, PolysForMerging(i2).points(p1b).Y) < 0.2 Then
                                    lineMatch += 1
                                    If lineMatch > 1 Then
                                        PolysForMerging(i).points(Point1A).Y = PolysForMerging(i2).points(Point1B).Y
                                        PolysForMerging(i).points(Point1A).X = PolysForMerging(i2).points(Point1B).X
                                        PolysForMerging(i).points(p1A).Y = PolysForMerging(i2).points(p1b).Y
                                        PolysForMerging(i).points(p1A).X = PolysForMerging(i2).points(p1b).X
                                        Exit For
                                    End If
                                    Point1A = p1A
                                    Point1B = p1b
                                    Exit For
                                End If
                            Next
                        Next

                        If lineMatch >= 2 Then
                            Dim input As New List(Of List(Of ClipperLib.IntPoint))
                            Dim result As New List(Of List(Of ClipperLib.IntPoint))
                            Dim _PointsToIntersect As New List(Of ClipperLib.IntPoint)
                            For ip = 0 To PolysForMerging(i).points.Count - 1
                                _PointsToIntersect.Add(New ClipperLib.IntPoint(Math.Floor(PolysForMerging(i).points(ip).X * 10000), Math.Floor(PolysForMerging(i).points(ip).Y * 10000)))
                            Next
                            input.Add(_PointsToIntersect)
                            Dim clip As New List(Of List(Of ClipperLib.IntPoint))
                            Dim _ClipPoints As New List(Of ClipperLib.IntPoint)
                            For ip = 0 To PolysForMerging(i2).points.Count - 1
                                _ClipPoints.Add(New ClipperLib.IntPoint(Math.Floor(PolysForMerging(i2).points(ip).X * 10000), Math.Floor(PolysForMerging(i2).points(ip).Y * 10000)))

                            Next
                            clip.Add(_ClipPoints)
                            Dim cliper As New ClipperLib.Clipper
                            cliper.AddPaths(input, ClipperLib.PolyType.ptSubject, True)
                            cliper.AddPaths(clip, ClipperLib.PolyType.ptClip, True)
                            cliper.Execute(ClipperLib.ClipType.ctUnion, result, ClipperLib.PolyFillType.pftNonZero, ClipperLib.PolyFillType.pftNonZero)

                            ' The higher index is removed first so the lower one still refers to
                            ' the same polygon.
                            If i > i2 Then
                                PolysForMerging.RemoveAt(i)
                                PolysForMerging.RemoveAt(i2)
                            Else
                                PolysForMerging.RemoveAt(i2)
                                PolysForMerging.RemoveAt(i)
                            End If

                            For ip3 = 0 To result.Count - 1
                                Dim _NewSubPoly As New ZonePolygon

                                For ip4 = 0 To result(ip3).Count - 1
                                    Dim x As Double = result(ip3)(ip4).X / 10000
                                    Dim y As Double = result(ip3)(ip4).Y / 10000
                                    _NewSubPoly.AddPoint(x, y)

                                Next
                                ' Results are closed by repeating the first vertex when needed and
                                ' go back to the front of PolysForMerging so they can merge again.
                                If _NewSubPoly.points(0).X <> _NewSubPoly.points(_NewSubPoly.points.Count - 1).X Or _NewSubPoly.points(0).Y <> _NewSubPoly.points(_NewSubPoly.points.Count - 1).Y Then
                                    _NewSubPoly.AddPoint(_NewSubPoly.points(0).X, _NewSubPoly.points(0).Y)
                                End If
                                PolysForMerging.Insert(0, _NewSubPoly)
                            Next
                            ' Restarts the outer scan from the end of the shortened list.
                            i = PolysForMerging.Count
                            Exit For
                        End If
                    End If

                Next

            Next


            ' Third pass: empty pieces, possibly merged by now, are unioned into pieces with
            ' sample points as in the first pass, but with a looser 0.4 match and the last vertex
            ' of each ring left out; empty pieces still unmatched after this are not written.
            For i As Integer = PolysForMerging.Count - 1 To 0 Step -1
                For i2 As Integer = FinalSquares.Count - 1 To 0 Step -1
                    Dim lineMatch As Integer = 0
                    Dim Point1A As Integer
                    Dim Point1B As Integer
                    For p1A = 0 To PolysForMerging(i).points.Count - 2
                        For p1b = 0 To FinalSquares(i2).points.Count - 2
                            If CalcMapDistance(FinalSquares(i2).points(p1b).X, FinalSquares(i2).points(p1b).Y, PolysForMerging(i).points(p1A).X, PolysForMerging(i).points(p1A).Y) < 0.4 Then
                                lineMatch += 1
                                If lineMatch > 1 Then
                                    PolysForMerging(i).points(Point1A).Y = FinalSquares(i2).points(Point1B).Y
                                    PolysForMerging(i).points(Point1A).X = FinalSquares(i2).points(Point1B).X
                                    PolysForMerging(i).points(p1A).Y = FinalSquares(i2).points(p1b).Y
                                    PolysForMerging(i).points(p1A).X = FinalSquares(i2).points(p1b).X
                                    Exit For
                                End If
                                Point1A = p1A
                                Point1B = p1b
                                Exit For
                            End If
                        Next
                    Next

                    If lineMatch >= 2 Then
                        Dim input As New List(Of List(Of ClipperLib.IntPoint))
                        Dim result As New List(Of List(Of ClipperLib.IntPoint))
                        Dim _PointsToIntersect As New List(Of ClipperLib.IntPoint)
                        Dim clip As New List(Of List(Of ClipperLib.IntPoint))
                        Dim _ClipPoints As New List(Of ClipperLib.IntPoint)


                        For ip = 0 To PolysForMerging(i).points.Count - 1
                            _PointsToIntersect.Add(New ClipperLib.IntPoint(Math.Floor(PolysForMerging(i).points(ip).X * 10000), Math.Floor(PolysForMerging(i).points(ip).Y * 10000)))
                        Next
                        input.Add(_PointsToIntersect)

                        For ip = 0 To FinalSquares(i2).points.Count - 1
                            _ClipPoints.Add(New ClipperLib.IntPoint(Math.Floor(FinalSquares(i2).points(ip).X * 10000), Math.Floor(FinalSquares(i2).points(ip).Y * 10000)))

                        Next
                        clip.Add(_ClipPoints)
                        Dim cliper As New ClipperLib.Clipper
                        cliper.AddPaths(input, ClipperLib.PolyType.ptSubject, True)
                        cliper.AddPaths(clip, ClipperLib.PolyType.ptClip, True)

                        cliper.Execute(ClipperLib.ClipType.ctUnion, result, ClipperLib.PolyFillType.pftNonZero, ClipperLib.PolyFillType.pftNonZero)
                        FinalSquares.RemoveAt(i2)
                        PolysForMerging.RemoveAt(i)

                        For ip3 = 0 To result.Count - 1
                            Dim _NewSubPoly As New ZonePolygon

                            For ip4 = 0 To result(ip3).Count - 1
                                Dim x As Double = result(ip3)(ip4).X / 10000
                                Dim y As Double = result(ip3)(ip4).Y / 10000
                                _NewSubPoly.AddPoint(x, y)

                            Next
                            Dim newcheck As Boolean = False

                            For i3 As Integer = 0 To pwxmlPointJob.PWXMLPoints.Length - 1
                                ' Unlike the first pass, this test does not look at Use, so any
                                ' sample point keeps the merged ring.
                                If _NewSubPoly.InPoly(pwxmlPointJob.PWXMLPoints(i3).GridX, pwxmlPointJob.PWXMLPoints(i3).GridY) = True Then
                                    newcheck = True
                                    Exit For

                                End If

                            Next
                            If newcheck = True Then
                                FinalSquares.Insert(0, _NewSubPoly)
                                FinalSquares(0).HasSamplePoint = True
                            End If
                        Next

                        ' Same restart as in the earlier passes.
                        i = PolysForMerging.Count
                        Exit For

                    End If

                Next

            Next


        End If
        ' The UTM zone comes from the first point of pwxmlZoneMap, which must therefore hold at
        ' least one point, and every vertex is converted back with that single zone, X as easting
        ' and Y as northing.
        Dim c1 = New UTMConvert
        c1.Lat = pwxmlZoneMap.PWXMLPoints(0).Latitude
        c1.Lon = pwxmlZoneMap.PWXMLPoints(0).Longitude

        c1.CalcUTMZone()


        ' The boundary points are cleared only here, after every read of them above; PWXMLPoints
        ' is left as a one-element array and the zones are added as zone polygons.
        pwxmlZoneMap.PWXMLPointCount = Nothing
        ReDim pwxmlZoneMap.PWXMLPoints(0)
        For Each square In FinalSquares
            Dim zonepolIndex As Int64 = pwxmlZoneMap.AddNewZonePolygon()
            For Each p As DoublePoint In square.points
                c1.UTMEasting = p.X
                c1.UTMNorthing = p.Y
                c1.UTMtoLL()
                pwxmlZoneMap.AddPointToZonePolygonAsLatLng(zonepolIndex, c1.Lon, c1.Lat)
            Next

            ' The first vertex is appended again to close each zone ring, even when the ring
            ' already ends on it.
            Dim _temppoint = square.points.First
            c1.UTMEasting = _temppoint.X
            c1.UTMNorthing = _temppoint.Y
            c1.UTMtoLL()
            pwxmlZoneMap.AddPointToZonePolygonAsLatLng(zonepolIndex, c1.Lon, c1.Lat)

        Next
        ' The same object that came in as pwxmlZoneMap.
        Return pwxmlZoneMap

    End Function
    ''' <summary>
    ''' Completes the header of the document kept by the last BuildGrid, registers a zone-map job
    ''' with the remote service, then writes, compresses, snapshots and uploads the files. Returns
    ''' False only when the user declines to retry the registration; failures in the later steps are
    ''' not caught here.
    ''' </summary>
    Public Shared Function Save(ByVal CustomerGuid As String, ByVal FarmGuid As String, ByVal FieldGuid As String) As Boolean


        Dim JobID As String = ""
        ' Names are looked up from the three ids; OptypeId 6 and the "ZoneMap" name match the
        ' operation type sent to the service below.
        finalZoneXML.PWXMLHeader.CustomerId = CustomerGuid
        finalZoneXML.PWXMLHeader.CustomerName = GetCustomerNameFromGuid(CustomerGuid)
        finalZoneXML.PWXMLHeader.FarmId = FarmGuid
        finalZoneXML.PWXMLHeader.FarmName = GetFarmNameFromGuid(CustomerGuid, FarmGuid)
        finalZoneXML.PWXMLHeader.FieldId = FieldGuid
        finalZoneXML.PWXMLHeader.FieldName = GetFieldNameFromGuid(CustomerGuid, FarmGuid, FieldGuid)
        finalZoneXML.PWXMLHeader.OptypeId = 6
        finalZoneXML.PWXMLHeader.OpTypeName = "ZoneMap"
        finalZoneXML.PWXMLHeader.OpSubtypeId = -1

        ' Size and length are zero, and start and end both get the current time.
        finalZoneXML.PWXMLHeader.JobSizeHa = 0
        finalZoneXML.PWXMLHeader.JobLengthM = 0
        finalZoneXML.PWXMLHeader.StartOfJob = finalZoneXML.ConvertDateToISODateandTime(Now())
        finalZoneXML.PWXMLHeader.EndOfJob = finalZoneXML.ConvertDateToISODateandTime(Now())
        finalZoneXML.PWXMLHeader.Units = 1
        ' The file name is generated before the job id exists and is sent to the service as the
        ' job's file name.
        Dim SaveName As String = finalZoneXML.CreateXMLFileNameOnly()
        Dim FN As String = LocalStorage & SaveName
        Dim AddJobCompleted As Boolean = False
        ' Retried until registration succeeds or the user answers No; any exception is reported as
        ' a timeout, with no limit on attempts.
        Do
            Try
                JobID = BBCoreWSHelper.AddJobToWT3DBReturnJobGUID(CustomerGuid, FarmGuid, FieldGuid, SaveName, 0, 6, "ZoneMap", "")
                ' The job id goes into the header before the file is written, so the saved file
                ' carries it.
                finalZoneXML.PWXMLHeader.JobId = JobID
                AddJobCompleted = True


            Catch ex As Exception
                If MsgBox("Connection WebTrack3 has timed out.", MsgBoxStyle.YesNo, " Retry Y/N") = MsgBoxResult.No Then
                    Return False
                End If

            End Try
        Loop Until AddJobCompleted = True


        finalZoneXML.WriteXMLDataToDisk(FN, "BBCore", True, "WT3")
        Dim zipfile As New C1ZipUtil
        zipfile.CompressThisFile(FN)
        ' A 600 by 600 snapshot is made from the saved file.
        Snapshot.CreateSnapshotFromPWXMLUsingMercator(FN, "", 600, 600, True, "", Color.White, "", Nothing)
        ' The XML, its zip, the snapshot and the extents file, all named from the XML path;
        ' SnapshotExtents is used only to derive that name.
        Dim upFiles2 As New List(Of String)
        Dim ext As New SnapshotExtents
        upFiles2.Add(FN)
        upFiles2.Add(zipfile.XMLToZipFilename(FN))
        upFiles2.Add(Snapshot.SnapShotFileNameFromFilename(FN))
        upFiles2.Add(ext.ExtentsFileNameFromFilename(FN))

        ' Sent to the processed folder; True is returned once the upload call returns.
        WebSync.UploadListOfFiles(upFiles2.ToArray, ServerFolder.Processed, False)
        Return True

    End Function

End Class
