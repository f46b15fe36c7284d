' Generates numbered sample points inside a field boundary and turns them into a point-job XML
' that is registered with a server, written, compressed, snapshotted and uploaded. Each grid
' builder clears the shared NewPointJobPoints list and refills it with GPS positions whose labels
' count up from 1 in creation order. Four builders scan the boundary's grid-coordinate extents.
' BuildRotatedGrid instead lays parallel lines along the direction from RotatedPoint1 to
' RotatedPoint2 and tests them against pwxmlBoundary. InitialiseRotatedGrid must run before
' BuildRotatedGrid or InBoundary, since both read the boundary it loads.
Imports Patchwork.Libraries.PWXML.Win32
Imports Patchwork.Libraries.IsoXml.Win32
Imports BlackBoxCore.CustomerData
Imports BlackBoxCore.FileHelper
Imports BlackBoxCore.GPSHelper


Public Class NewPointJob

    Public Shared CurrentPointMode As NewPointMode
    Public Shared CurrentPointEditMode As PointEditMode
    ''' <summary>
    ''' Spacing BuildRotatedGrid uses both between lines and between samples on a line; it must be
    ''' positive for those stepping loops to advance.
    ''' </summary>
    Public Shared RotatedGridSize As Double
    ''' <summary>
    ''' Every builder clears it first; BuildXML and BuildXMLForViewing read it in list order.
    ''' </summary>
    Public Shared NewPointJobPoints As New List(Of NewPointJobPoint) ' This will hold the points on the current grid being created
    ''' <summary>
    ''' BuildRotatedGrid passes Lng as the first coordinate and Lat as the second when converting
    ''' these two points.
    ''' </summary>
    Public Shared RotatedPoint1 As New GMap.NET.PointLatLng
    Public Shared RotatedPoint2 As New GMap.NET.PointLatLng
    ''' <summary>
    ''' Filled by InitialiseRotatedGrid and read by BuildRotatedGrid and InBoundary; until then it
    ''' is a freshly constructed, empty object.
    ''' </summary>
    Public Shared pwxmlBoundary As Patchwork.Libraries.PWXML.Win32.PWXML = New Patchwork.Libraries.PWXML.Win32.PWXML

    Public Shared Sub ClearNewPointJobPoints()
        NewPointJobPoints.Clear()
    End Sub

    ''' <summary>
    ''' The builders pass a running counter as text, so labels follow the order points are added.
    ''' </summary>
    Public Shared Sub AddNewPointJobPoint(ByVal x As Double, ByVal y As Double, ByVal text As String)

        NewPointJobPoints.Add(New NewPointJobPoint(x, y, text))

    End Sub

    ''' <summary>
    ''' Visits a lattice over the extents padded by half a cell on each side and keeps lattice
    ''' points inside the boundary. The outer loop walks the X extents and the inner one Y, whatever
    ''' the variable names say. Example: extents 0 to 20 with GridSize 10 give -5, 5, 15, 25 on each
    ''' axis, so 16 candidates.
    ''' </summary>
    Public Shared Sub BuildNormalGrid(ByVal GridSize As Double)

        Dim Longitude As Double
        Dim Latitude As Double
        Dim OutLatitude As Double
        Dim OutLongitude As Double

        Dim index As Short = 1
        ClearNewPointJobPoints()
        ' Runs before the loops because their bounds come from the BoundaryGrid extent values, and
        ' VB evaluates For bounds only once, at loop entry.
        CalcExtentsOfCurrentBoundaryInGridCoords()
        For Latitude = BoundaryGridMinX - GridSize / 2 To BoundaryGridMaxX + GridSize / 2 Step GridSize
            For Longitude = BoundaryGridMinY - GridSize / 2 To BoundaryGridMaxY + GridSize / 2 Step GridSize
                ' Conversion happens for every candidate, but the boundary test uses the grid
                ' coordinates and only passing points keep the result.
                Call ConvertMapToGPS(Latitude, Longitude, OutLatitude, OutLongitude)
                If InBoundaryPolygon(Latitude, Longitude) Then
                    AddNewPointJobPoint(OutLatitude, OutLongitude, index.ToString)
                    index = index + 1
                End If
            Next Longitude
        Next Latitude

    End Sub

    ' Builds a grid of points which alternate horizontal lines - E.g. {5,5,5,5}
    Public Shared Sub BuildHorizontalShuffleGrid(ByVal GridSize As Double)

        ' Rows are GridSize apart in Y. Each row is sampled every 5 units along X to find runs of
        ' consecutive inside samples, and each run is then filled with evenly spaced points.
        ' StartLongitude and endLongitude hold X values and StartLatitude and endLatitude hold the
        ' row's Y.
        Dim Longitude As Double
        Dim Latitude As Double
        Dim OutLatitude As Double
        Dim OutLongitude As Double
        Dim index As Short = 1
        Dim InGroup As Boolean = False
        Dim StartLongitude As Double
        Dim StartLatitude As Double
        Dim endLongitude As Double
        Dim endLatitude As Double
        Dim count As Short
        Dim inc As Double
        Dim GroupCount As Double

        ClearNewPointJobPoints()
        CalcExtentsOfCurrentBoundaryInGridCoords()

        For Longitude = BoundaryGridMinY - GridSize / 2 To BoundaryGridMaxY + GridSize / 2 Step GridSize

            ' A run ends at its first outside sample, so its measured length can exceed the inside
            ' span by up to this 5-unit step.
            For Latitude = BoundaryGridMinX To BoundaryGridMaxX Step 5

                If InBoundaryPolygon(Latitude, Longitude) Then
                    If Not InGroup Then
                        InGroup = True
                        StartLongitude = Latitude
                        StartLatitude = Longitude
                    End If
                Else
                    If InGroup Then  ' That's the end of the group.. Turn it into points.
                        InGroup = False
                        endLongitude = Latitude
                        endLatitude = Longitude
                        ' calculate count of points 
                        Dim distance = GPSHelper.CalcMapDistance(StartLongitude, StartLatitude, endLongitude, endLatitude)
                        ' count is a Short, so the quotient is rounded on assignment. Example: a
                        ' distance of 47 with GridSize 10 gives 4.7, so count is 5 and inc is 9.4.
                        count = distance / GridSize
                        inc = distance / count
                        ' Half-increment margins at both ends centre the points within the run; in
                        ' the example above the first point sits 4.7 past the run's start.
                        For GroupCount = StartLongitude + inc / 2 To endLongitude - inc / 2 Step inc
                            Call ConvertMapToGPS(GroupCount, StartLatitude, OutLatitude, OutLongitude)
                            AddNewPointJobPoint(OutLatitude, OutLongitude, index.ToString)
                            index = index + 1
                        Next GroupCount
                    End If
                End If
            Next Latitude
            ' Closes a run still open at the end of the row. After a completed For loop, VB leaves
            ' the counter one step past the last value visited, so that value becomes the run's
            ' end.
            If InGroup Then  ' That's the end of the group.. Turn it into points.
                InGroup = False
                endLongitude = Latitude
                endLatitude = Longitude
                ' calculate count of points 
                Dim distance = GPSHelper.CalcMapDistance(StartLongitude, StartLatitude, endLongitude, endLatitude)
                count = distance / GridSize
                inc = distance / count
                For GroupCount = StartLongitude + inc / 2 To endLongitude - inc / 2 Step inc
                    Call ConvertMapToGPS(GroupCount, StartLatitude, OutLatitude, OutLongitude)
                    AddNewPointJobPoint(OutLatitude, OutLongitude, index.ToString)
                    index = index + 1
                Next GroupCount
            End If
            InGroup = False

        Next Longitude


    End Sub
    ' Builds a grid of points which alternate vertical lines - E.g. {5,5,5,5}
    Public Shared Sub BuildVerticalShuffleGrid(ByVal GridSize As Double)

        ' Mirrors the horizontal shuffle. Columns are GridSize apart in X, each sampled every 5
        ' units along Y, and each run is filled with points along Y at the column's X held in
        ' StartLongitude.
        Dim Longitude As Double
        Dim Latitude As Double
        Dim OutLatitude As Double
        Dim OutLongitude As Double
        Dim index As Short = 1
        Dim InGroup As Boolean = False
        Dim StartLongitude As Double
        Dim StartLatitude As Double
        Dim endLongitude As Double
        Dim endLatitude As Double
        Dim count As Short
        Dim inc As Double
        Dim GroupCount As Double

        ClearNewPointJobPoints()
        CalcExtentsOfCurrentBoundaryInGridCoords()

        For Latitude = BoundaryGridMinX - GridSize / 2 To BoundaryGridMaxX + GridSize / 2 Step GridSize

            For Longitude = BoundaryGridMinY To BoundaryGridMaxY Step 5

                If InBoundaryPolygon(Latitude, Longitude) Then
                    If Not InGroup Then
                        InGroup = True
                        StartLongitude = Latitude
                        StartLatitude = Longitude
                    End If
                Else
                    If InGroup Then  ' That's the end of the group.. Turn it into points.
                        InGroup = False
                        endLongitude = Latitude
                        endLatitude = Longitude
                        ' calculate count of points 

                        Dim distance = GPSHelper.CalcMapDistance(StartLongitude, StartLatitude, endLongitude, endLatitude)
                        count = distance / GridSize
                        inc = distance / count

                        ' The same half-increment margins centre the points, this time stepping
                        ' the Y coordinate.
                        For GroupCount = StartLatitude + inc / 2 To endLatitude - inc / 2 Step inc
                            Call ConvertMapToGPS(StartLongitude, GroupCount, OutLatitude, OutLongitude)
                            AddNewPointJobPoint(OutLatitude, OutLongitude, index.ToString)
                            index = index + 1
                        Next GroupCount

                    End If
                End If
            Next Longitude

            ' Longitude is one step past the scanned range here, and that value closes the final
            ' run.
            If InGroup Then  ' That's the end of the group.. Turn it into points.
                InGroup = False
                endLongitude = Latitude
                endLatitude = Longitude
                ' calculate count of points 

                Dim distance = GPSHelper.CalcMapDistance(StartLongitude, StartLatitude, endLongitude, endLatitude)
                count = distance / GridSize
                inc = distance / count

                For GroupCount = StartLatitude + inc / 2 To endLatitude - inc / 2 Step inc
                    Call ConvertMapToGPS(StartLongitude, GroupCount, OutLatitude, OutLongitude)
                    AddNewPointJobPoint(OutLatitude, OutLongitude, index.ToString)
                    index = index + 1
                Next GroupCount

            End If
            InGroup = False

        Next Latitude


    End Sub

    ''' <summary>
    ''' Works like the horizontal shuffle but reverses the scan on every row, so point numbers snake
    ''' back and forth. StartRow counts rows from 0. Even rows scan from the maximum X down with
    ''' step -5, odd rows from the minimum up with step +5. Each run's points are emitted in the
    ''' scan's direction.
    ''' </summary>
    Public Shared Sub BuildHorizontalAlternatingGrid(ByVal GridSize As Double)
        Dim Longitude As Double
        Dim Latitude As Double
        Dim OutLatitude As Double
        Dim OutLongitude As Double
        Dim index As Short = 1
        Dim InGroup As Boolean = False
        Dim StartLongitude As Double
        Dim StartLatitude As Double
        Dim endLongitude As Double
        Dim endLatitude As Double
        Dim count As Short
        Dim StartRow = 0
        Dim inc As Double
        Dim GroupCount As Double
        Dim Direction As Integer

        ClearNewPointJobPoints()
        CalcExtentsOfCurrentBoundaryInGridCoords()

        For Longitude = BoundaryGridMinY - GridSize / 2 To BoundaryGridMaxY + GridSize / 2 Step GridSize
            ' Direction = The direction in which the lines are drawn. Will be reversed every time through this loop (every line on the map)
            If StartRow Mod 2 > 0 Then ' If odd.. +5.. else -5
                Direction = 5
                StartLatitude = BoundaryGridMinX
                endLatitude = BoundaryGridMaxX
            Else
                StartLatitude = BoundaryGridMaxX
                endLatitude = BoundaryGridMinX
                Direction = -5

            End If
            ' The bounds and step are fixed on entry, so reusing StartLatitude and endLatitude
            ' below for the run's row does not change this scan; the next row resets them.
            For Latitude = StartLatitude To endLatitude Step Direction

                If InBoundaryPolygon(Latitude, Longitude) Then
                    If Not InGroup Then
                        InGroup = True
                        StartLongitude = Latitude
                        StartLatitude = Longitude
                    End If
                Else
                    If InGroup Then  ' That's the end of the group.. Turn it into points.
                        InGroup = False
                        endLongitude = Latitude
                        endLatitude = Longitude
                        ' calculate count of points 
                        Dim distance = GPSHelper.CalcMapDistance(StartLongitude, StartLatitude, endLongitude, endLatitude)
                        count = distance / GridSize
                        inc = distance / count
                        ' On even rows the run was found scanning downward, so StartLongitude is
                        ' the larger X. The loop then steps by -inc with reversed margins: a run
                        ' starting at X 100 with inc 9.4 puts its first point at 95.3.
                        If StartRow Mod 2 > 0 Then ' odd so 
                            For GroupCount = StartLongitude + inc / 2 To endLongitude - inc / 2 Step inc
                                Call ConvertMapToGPS(GroupCount, StartLatitude, OutLatitude, OutLongitude)
                                AddNewPointJobPoint(OutLatitude, OutLongitude, index.ToString)
                                index = index + 1
                            Next GroupCount
                        Else
                            For GroupCount = StartLongitude - inc / 2 To endLongitude + inc / 2 Step inc * -1
                                Call ConvertMapToGPS(GroupCount, StartLatitude, OutLatitude, OutLongitude)
                                AddNewPointJobPoint(OutLatitude, OutLongitude, index.ToString)
                                index = index + 1
                            Next GroupCount
                        End If

                    End If
                End If
            Next Latitude
            If InGroup Then  ' That's the end of the group. 
                InGroup = False

                endLongitude = Latitude
                endLatitude = Longitude
                ' calculate count of points 
                Dim distance = GPSHelper.CalcMapDistance(StartLongitude, StartLatitude, endLongitude, endLatitude)
                count = distance / GridSize
                inc = distance / count
                ' For a run that reaches the end of a downward row, negating inc flips both the
                ' step and the margins.
                If Direction < 0 Then
                    inc = inc * -1
                End If
                For GroupCount = StartLongitude + inc / 2 To endLongitude - inc / 2 Step inc
                    Call ConvertMapToGPS(GroupCount, StartLatitude, OutLatitude, OutLongitude)
                    AddNewPointJobPoint(OutLatitude, OutLongitude, index.ToString)
                    index = index + 1
                Next GroupCount


            End If
            InGroup = False
            ' Row parity decides the next row's direction.
            StartRow = StartRow + 1
        Next Longitude

    End Sub

    ' Here treat the points as MAP coordinates  
    Public Shared Sub BuildRotatedGrid()

        ' Samples parallel lines along the heading from p1 to p2 and keeps the samples inside
        ' pwxmlBoundary. Lines are added outward on one side until a line yields no inside sample,
        ' then outward on the other side, and label numbers continue across both sides.
        Dim heading As Double
        Dim First As Boolean
        Dim Lines As Short
        Dim Breadth As Double
        Dim StartLat As Double
        Dim StartLong As Double
        Dim TempLat As Double
        Dim TempLong As Double
        Dim Start As Short
        Dim Distance As Double
        Dim outlat As Double
        Dim outlong As Double

        Dim p1 As New DoublePoint
        Dim p2 As New DoublePoint


        ConvertGPSToMap(RotatedPoint1.Lng, RotatedPoint1.Lat, p1.X, p1.Y)
        ConvertGPSToMap(RotatedPoint2.Lng, RotatedPoint2.Lat, p2.X, p2.Y)
        ClearNewPointJobPoints()
        heading = GPSHelper.CalcHeading(p1.X, p1.Y, p2.X, p2.Y)
        GPSHelper.CalcOffsetPosition(p1.X, p1.Y, p1.X, p1.Y, GPSHelper.CorrectAngle(heading - 180), 100)  ' First create p1 100m before first point in order to ensure it's outside boundary
        GPSHelper.CalcOffsetPosition(p2.X, p2.Y, p2.X, p2.Y, heading, 100)  ' Then extend p2 100m beyond p1 in order to ensure it's outside boundary

        ' Breadth sets how far each line is sampled. Example: 340 with RotatedGridSize 20 samples
        ' at 0, 20, …, 340, which is 18 positions per line.
        Breadth = CalcMapDistance(p1.X, p1.Y, p2.X, p2.Y)
        Lines = 0
        Start = 1 ' Must be one in order to start new point numbers at 1
        Do
            First = True
            If Lines = 0 Then
                StartLat = p1.X
                StartLong = p1.Y
            Else
                ' Each line is offset from p1 itself, not from the previous line, by Lines
                ' spacings at heading + 90.
                CalcOffsetPosition(p1.X, p1.Y, StartLat, StartLong, CorrectAngle(heading + 90), RotatedGridSize * Lines)
            End If
            For Distance = 0 To Breadth Step RotatedGridSize
                CalcOffsetPosition(StartLat, StartLong, TempLat, TempLong, heading, Distance)
                ' Now work out if tempLat and TempLong are INSIDE the boundary. If so... record a point
                If pwxmlBoundary.InPoly(TempLat, TempLong) Then
                    ConvertMapToGPS(TempLat, TempLong, outlat, outlong)
                    AddNewPointJobPoint(outlat, outlong, Start.ToString)
                    Start = Start + 1
                    First = False
                End If
            Next Distance
            Lines = Lines + 1
        Loop Until First  ' So End when we record zero points

        ' Begins at 1 because the line through p1 was already sampled by the first loop.
        Lines = 1
        Do
            First = True
            If Lines = 0 Then
                StartLat = p1.X
                StartLong = p1.Y
            Else
                ' Uses heading - 90, the side opposite the first loop, at the same spacing.
                CalcOffsetPosition(p1.X, p1.Y, StartLat, StartLong, CorrectAngle(heading - 90), RotatedGridSize * Lines)
            End If
            For Distance = 0 To Breadth Step RotatedGridSize
                CalcOffsetPosition(StartLat, StartLong, TempLat, TempLong, heading, Distance)
                ' Now work out if tempLat and TempLong are INSIDE the boundary. If so... record a point
                If pwxmlBoundary.InPoly(TempLat, TempLong) Then
                    ConvertMapToGPS(TempLat, TempLong, outlat, outlong)
                    AddNewPointJobPoint(outlat, outlong, Start.ToString)
                    Start = Start + 1
                    First = False
                End If
            Next Distance
            Lines = Lines + 1
        Loop Until First  ' So End when we record zero points

    End Sub

    ' XML is in map format.. So convert back to GPS
    Public Shared Function BuildXMLForViewing() As PWXML
        ' Builds an in-memory job from the current list without writing or uploading anything.
        ' Each point is given its x and y plus gridx and gridy, which come from ConvertGPSToMap
        ' applied to that point.
        Dim pwxmlReturn As New Patchwork.Libraries.PWXML.Win32.PWXML
        Dim i As Integer

        pwxmlReturn.PWXMLHeader.OptypeId = 3
        pwxmlReturn.PWXMLHeader.OpTypeName = "PointJob"
        pwxmlReturn.PWXMLHeader.OpSubtypeId = -1
        pwxmlReturn.PWXMLHeader.JobSizeHa = 0
        pwxmlReturn.PWXMLHeader.JobLengthM = 0
        pwxmlReturn.PWXMLHeader.StartOfJob = pwxmlReturn.ConvertDateToISODateandTime(Now)
        pwxmlReturn.PWXMLHeader.EndOfJob = pwxmlReturn.ConvertDateToISODateandTime(Now)
        pwxmlReturn.PWXMLHeader.Units = 1

        For i = 0 To NewPointJobPoints.Count - 1
            GPSHelper.ConvertGPSToMap(NewPointJobPoints(i).x, NewPointJobPoints(i).y, NewPointJobPoints(i).gridx, NewPointJobPoints(i).gridy)
            pwxmlReturn.AddPointToJob(NewPointJobPoints(i).x, NewPointJobPoints(i).y, 0, NewPointJobPoints(i).gridx, NewPointJobPoints(i).gridy, Nothing, Nothing, Nothing, NewPointJobPoints(i).text)
        Next


        Return pwxmlReturn
    End Function

    ''' <summary>
    ''' Order matters. The job is registered first so the returned id is in the header before the
    ''' XML is written, and the zip and snapshot are made from the written file. Returns False only
    ''' when the user declines a retry, and then nothing is written.
    ''' </summary>
    Public Shared Function BuildXML(ByVal CustomerGuid As String, ByVal FarmGuid As String, ByVal FieldGuid As String, ByVal GridType As String) As Boolean
        Dim jobid As String = ""
        Dim myPWXML As New PWXML
        Dim i As Integer


        ' Names are looked up from the guids so the header carries both; GridType becomes the
        ' subtype name.
        myPWXML.PWXMLHeader.CustomerId = CustomerGuid
        myPWXML.PWXMLHeader.CustomerName = CustomerData.GetCustomerNameFromGuid(CustomerGuid)
        myPWXML.PWXMLHeader.FarmId = FarmGuid
        myPWXML.PWXMLHeader.FarmName = CustomerData.GetFarmNameFromGuid(CustomerGuid, FarmGuid)
        myPWXML.PWXMLHeader.FieldId = FieldGuid
        myPWXML.PWXMLHeader.FieldName = CustomerData.GetFieldNameFromGuid(CustomerGuid, FarmGuid, FieldGuid)
        myPWXML.PWXMLHeader.OptypeId = 3
        myPWXML.PWXMLHeader.OpTypeName = "PointJob"
        myPWXML.PWXMLHeader.OpSubtypeId = -1
        myPWXML.PWXMLHeader.OpSubtypename = GridType
        myPWXML.PWXMLHeader.JobSizeHa = 0
        myPWXML.PWXMLHeader.JobLengthM = 0
        myPWXML.PWXMLHeader.StartOfJob = myPWXML.ConvertDateToISODateandTime(Now)
        myPWXML.PWXMLHeader.EndOfJob = myPWXML.ConvertDateToISODateandTime(Now)
        myPWXML.PWXMLHeader.Units = 1

        For i = 0 To NewPointJobPoints.Count - 1
            ' Unlike the viewing build, grid coordinates are passed as 0.
            myPWXML.AddPointToJob(NewPointJobPoints(i).x, NewPointJobPoints(i).y, 0, 0, 0, Nothing, Nothing, Nothing, NewPointJobPoints(i).text)
        Next

        Dim path = FileHelper.LocalStorage
        Dim filename = myPWXML.CreateXMLFileNameOnly
        ' Joined by plain concatenation, so any separator must already end LocalStorage.
        Dim fqn = path & filename
        Dim OK As Boolean = False
        ' Any exception prompts the user. No abandons the build; Yes or any other answer retries
        ' the registration.
        Do
            Try
                jobid = BBCoreWSHelper.AddJobToWT3DBReturnJobGUID(CustomerGuid, FarmGuid, FieldGuid, filename, 0, 3, "PointJob", GridType)
                ' And write the JobId back to the header
                myPWXML.PWXMLHeader.JobId = jobid
                OK = True
            Catch ex As Exception
                Select Case MsgBox("Connection WebTrack3 has timed out.", MsgBoxStyle.YesNo, " Retry Y/N")
                    Case MsgBoxResult.No
                        Return False
                    Case MsgBoxResult.Yes
                    Case Else
                End Select
            End Try

        Loop Until OK
        myPWXML.WriteXMLDataToDisk(fqn, "BBCore", True, "WT3")
        Dim comp As New C1ZipUtil
        comp.CompressThisFile(fqn)

        ' Creates a 600 by 600 snapshot on white from the written file.
        Snapshot.CreateSnapshotFromPWXMLUsingMercator(fqn, "", 600, 600, True, "", Color.White, "", Nothing)

        ' Uploads four files whose names all derive from fqn; the SnapshotExtents instance is used
        ' only to derive the last name.
        Dim filestosync As New List(Of String)
        Dim extents As New SnapshotExtents

        filestosync.Add(fqn)
        filestosync.Add(comp.XMLToZipFilename(fqn))
        filestosync.Add(Snapshot.SnapShotFileNameFromFilename(fqn))
        filestosync.Add(extents.ExtentsFileNameFromFilename(fqn))

        WebSync.UploadListOfFiles(filestosync.ToArray, ServerFolder.Processed, False)

        Return True

    End Function

    ''' <summary>
    ''' Repeats BuildXML's post-write steps for an XML file already on disk, without registering a
    ''' job, so the file must already hold its final contents.
    ''' </summary>
    Public Shared Sub UpdateXMLPointsOnServer(filename As String)

        Dim comp As New C1ZipUtil
        comp.CompressThisFile(filename)

        Snapshot.CreateSnapshotFromPWXMLUsingMercator(filename, "", 600, 600, True, "", Color.White, "", Nothing)

        Dim filestosync As New List(Of String)
        Dim extents As New SnapshotExtents

        filestosync.Add(filename)
        filestosync.Add(comp.XMLToZipFilename(filename))
        filestosync.Add(Snapshot.SnapShotFileNameFromFilename(filename))
        filestosync.Add(extents.ExtentsFileNameFromFilename(filename))

        WebSync.UploadListOfFiles(filestosync.ToArray, ServerFolder.Processed, False)

    End Sub

    ''' <summary>
    ''' Builds the job from a zone-map file instead of the point list, then registers, writes and
    ''' uploads it as BuildXML does. If the file does not load, every step is skipped and True is
    ''' still returned; False comes only from declining a retry.
    ''' </summary>
    Public Shared Function CreateSamplePlanFromZoneXML(ByVal CustomerGuid As String, ByVal FarmGuid As String, ByVal FieldGuid As String, zonemapfilename As String) As Boolean
        Dim jobid As String = ""
        Dim myPWXML As New PWXML
        Dim i As Long
        If myPWXML.LoadXMLFile(zonemapfilename) Then
            myPWXML.ReadWholeJob()
            myPWXML.ConvertThisZoneMapToSamplePlan("PointJob")

            'Renumber the points according to strict row counting.
            For i = 0 To myPWXML.PWXMLPointCount - 1
                ' Overwrites each point's text with 1 to PWXMLPointCount in stored order.
                myPWXML.PWXMLPoints(i).Text = (i + 1).ToString
            Next

            Dim filename As String = myPWXML.CreateXMLFileNameOnly
            Dim path As String = FileHelper.LocalStorage
            Dim fqn As String = path & filename
            Dim OK As Boolean = False
            Do
                Try
                    jobid = BBCoreWSHelper.AddJobToWT3DBReturnJobGUID(CustomerGuid, FarmGuid, FieldGuid, filename, 0, 3, "PointJob", "From Zone")
                    myPWXML.PWXMLHeader.JobId = jobid
                    OK = True
                Catch ex As Exception
                    Select Case MsgBox("Connection WebTrack3 has timed out.", MsgBoxStyle.YesNo, " Retry Y/N")
                        Case MsgBoxResult.No
                            Return False
                        Case MsgBoxResult.Yes
                        Case Else
                    End Select
                End Try

            Loop Until OK
            myPWXML.WriteXMLDataToDisk(fqn, "BBCore", True, "WT3")
            Dim comp As New C1ZipUtil
            comp.CompressThisFile(fqn)

            Snapshot.CreateSnapshotFromPWXMLUsingMercator(fqn, "", 600, 600, True, "", Color.White, "", Nothing)

            Dim filestosync As New List(Of String)
            Dim extents As New SnapshotExtents

            filestosync.Add(fqn)
            filestosync.Add(comp.XMLToZipFilename(fqn))
            filestosync.Add(Snapshot.SnapShotFileNameFromFilename(fqn))
            filestosync.Add(extents.ExtentsFileNameFromFilename(fqn))

            WebSync.UploadListOfFiles(filestosync.ToArray, ServerFolder.Processed, False)

        End If
        Return True

    End Function

    ' Reads in the selected boundary and creates an associated XML object.
    Public Shared Sub InitialiseRotatedGrid()

        ' Resolves indexes for the customer, farm and field selected in CustomerStore and calls
        ' BuildXmlFileForBoundary with them. It then loads boundary.xml from DataFolder into
        ' pwxmlBoundary. If loading fails, pwxmlBoundary keeps whatever it held before.
        BoundaryHelper.CheckForLocalBoundary(CustomerStore.GetState.selectedField.Guid)
        Dim customerindex As Long = CustomerData.GetCustomerIndexFromGuid(CustomerStore.GetState.selectedCustomer.Guid)
        Dim farmindex = CustomerData.GetFarmIndexFromGuid(CustomerStore.GetState.selectedCustomer.Guid, CustomerStore.GetState.selectedFarm.Guid)
        Dim fieldindex As Long = CustomerData.GetFieldIndexByGuid(customerindex, farmindex, CustomerStore.GetState.selectedField.Guid)

        CustomerData.BuildXmlFileForBoundary(customerindex, farmindex, fieldindex)

        If pwxmlBoundary.LoadXMLFile(FileHelper.DataFolder & "boundary.xml") Then pwxmlBoundary.ReadWholeJob()
    End Sub

    ''' <summary>
    ''' Relies on InitialiseRotatedGrid having filled pwxmlBoundary; arguments pass through in
    ''' longitude, latitude order.
    ''' </summary>
    Public Shared Function InBoundary(ByVal longitude As Double, ByVal latitude As Double) As Boolean
        Return pwxmlBoundary.InBoundaryByLatLng(longitude, latitude)
    End Function

End Class
