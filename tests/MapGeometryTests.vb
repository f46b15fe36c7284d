Imports System.Drawing
Imports System.IO
Imports Patchwork.Libraries.PWXML.Win32

''' <summary>
''' Boundaries, sample plans, zone maps and contour maps as the program builds them, on a square
''' field of 100 m by 100 m (1 ha) near 51.72 N, 2.916 W. Each test works in a new data folder.
''' </summary>
Public Class MapGeometryTests

    Private Const SouthLat As Double = 51.72
    Private Const WestLng As Double = -2.916
    ''' <summary>Degrees of latitude and longitude in 100 m there.</summary>
    Private Shared ReadOnly LatStep As Double = 100 / 111250.0
    Private Shared ReadOnly LngStep As Double = 100 / (111320.0 * Math.Cos(SouthLat * Math.PI / 180))

    Public Sub New()
        FileHelper.DataFolder = Path.Combine(Path.GetTempPath(), "MapGeometryTest" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        SetupProgramDirectories()
        GPSHelper.ResetUTMZone()
        NewBoundary.ClearNewBoundaryPoints()
        CustomerData.Customers.Clear()
        CustomerData.Customers.Add(New Customer With {.Guid = "customer1", .CompanyName = "Customer"})
        CustomerData.Customers(0).Farms.Add(New Farm With {.Guid = "farm1", .Name = "Farm"})
        CustomerData.Customers(0).Farms(0).Fields.Add(New Field With {.Guid = "field1", .Name = "Field"})
    End Sub

    ''' <summary>
    ''' The field drawn on the map, corner by corner anticlockwise from the south-west, and kept as
    ''' its local boundary, which selecting the field makes current.
    ''' </summary>
    Private Shared Sub DrawAndKeepTheField()
        For Each corner In {(0, 0), (1, 0), (1, 1), (0, 1)}
            NewBoundary.AddNewBoundaryPoint(WestLng + corner.Item1 * LngStep, SouthLat + corner.Item2 * LatStep)
        Next
        BoundaryHelper.SaveBoundaryFromNewBoundary("field1")
        BoundaryHelper.CheckForLocalBoundary("field1")
    End Sub

    <Fact>
    Public Sub ADrawnBoundaryIsMeasuredKeptAndReadBackAsTheCurrentBoundary()
        DrawAndKeepTheField()

        Assert.InRange(NewBoundary.GetArea(), 0.99, 1.01)
        Assert.InRange(NewBoundary.GetLength(), 299.0, 301.0)
        Assert.Equal(4, CustomerData.CurrentBoundary.Count)
        Assert.InRange(CustomerData.CalcAreaOfCurrentBoundary(), 0.99, 1.01)

        Assert.True(BoundaryHelper.ReadExtents("field1"))
        CustomerData.CalcCurrentCenter()
        Assert.Equal(WestLng + LngStep / 2, CustomerData.CurrentCenterX, 9)
        Assert.Equal(SouthLat + LatStep / 2, CustomerData.CurrentCenterY, 9)

        ' A field without a local boundary leaves none current.
        Assert.False(BoundaryHelper.CheckForLocalBoundary("field2"))
        Assert.Empty(CustomerData.CurrentBoundary)
        Assert.False(BoundaryHelper.ReadExtents("field2"))
    End Sub

    <Fact>
    Public Sub AGridSamplePlanPutsOnePointInEachGridSquareInsideTheBoundary()
        DrawAndKeepTheField()

        NewPointJob.BuildNormalGrid(25)

        Dim boundary As PWXML = FieldJob()
        Assert.Equal(16, NewPointJob.NewPointJobPoints.Count)
        Assert.All(NewPointJob.NewPointJobPoints, Sub(p) Assert.True(boundary.InBoundaryByLatLng(p.x, p.y)))
        Assert.Equal(Enumerable.Range(1, 16).Select(Function(i) i.ToString()), NewPointJob.NewPointJobPoints.Select(Function(p) p.text))
        ' Neighbours in a column are one grid size apart.
        Dim first = NewPointJob.NewPointJobPoints(0), second = NewPointJob.NewPointJobPoints(1)
        Assert.InRange(GPSHelper.CalcDistance(first.y, first.x, second.y, second.x, ""), 24.9, 25.1)
    End Sub

    <Fact>
    Public Sub ARotatedGridWithAZoneMapGivesEveryZoneOneSamplePoint()
        DrawAndKeepTheField()
        CustomerData.BuildXmlFileForBoundary(0, 0, 0)
        Dim boundary As New PWXML
        Assert.True(boundary.LoadXMLFile(FileHelper.DataFolder & "boundary.xml"))
        boundary.ReadWholeJob()
        ' Rows run north-east across the field.
        NewPointJob.pwxmlBoundary = boundary
        NewPointJob.RotatedGridSize = 30
        NewPointJob.RotatedPoint1 = New GMap.NET.PointLatLng(SouthLat + LatStep * 0.2, WestLng + LngStep * 0.2)
        NewPointJob.RotatedPoint2 = New GMap.NET.PointLatLng(SouthLat + LatStep * 0.7, WestLng + LngStep * 0.6)

        NewPointJob.BuildRotatedGrid()
        ZoneMapAsGrid.BuildGrid(NewPointJob.RotatedPoint1, NewPointJob.RotatedPoint2, boundary, NewPointJob.RotatedGridSize)

        Dim samples As PWXML = NewPointJob.BuildXMLForViewing()
        Assert.InRange(samples.PWXMLPointCount, 8, 14)
        Assert.Equal(samples.PWXMLPointCount, ZoneMapAsGrid.FinalSquares.Count)
        For Each zone In ZoneMapAsGrid.FinalSquares
            Assert.Equal(1, samples.PWXMLPoints.Count(Function(p) zone.InPoly(p.GridX, p.GridY)))
            zone.CalcSize()
        Next
        ' Empty squares join a neighbour with a sample; any left over are dropped.
        Assert.InRange(ZoneMapAsGrid.FinalSquares.Sum(Function(z) z.Size), 8500.0, 10050.0)
    End Sub

    <Fact>
    Public Sub AZoneMapFromABoundaryIsSplitAlongTheCutIntoTwoZones()
        ' The field's zone map as the server keeps it, made from its boundary.
        Dim zoneMap As PWXML = FieldJob()
        zoneMap.ConvertThisBoundaryJobToZoneJob()
        Dim zoneFile As String = zoneMap.CreateXMLFileNameOnly()
        zoneMap.WriteXMLDataToDisk(FileHelper.LocalStorage & zoneFile, "BBCore", True, "WT3")

        ZoneMapHelper.CurrentPolygon = 1
        MapHelper.ClearEditZoneMapOverlay()
        MapHelper.AddZoneMapOverlayFromLocalJobFileForEdit(zoneFile)
        Assert.Equal(1L, ZoneMapHelper.PolygonsCount)

        ' Split as the map clicks do: near the west edge, inside, then near the east edge.
        Dim west = Grid(-0.02, 0.5), middle = Grid(0.5, 0.5), east = Grid(1.03, 0.5)
        ZoneMapHelper.ResetSplitArray()
        ZoneMapHelper.FindNearestDownstreamPointNew(west.X, west.Y)
        Assert.InRange(ZoneMapHelper.NearestPointDistance, 1.5, 2.5)
        InsertNearestPoint()
        ZoneMapHelper.SplitStartPointNumber = ZoneMapHelper.NearestPointDownStream + 1
        Assert.True(ZoneMapHelper.InPoly(middle.X, middle.Y))
        Assert.False(ZoneMapHelper.InPoly(east.X, east.Y, 1))
        ZoneMapHelper.AddSplitPoint(middle.X, middle.Y, 0, 0)
        ZoneMapHelper.FindNearestDownstreamPointNew(east.X, east.Y)
        InsertNearestPoint()
        If ZoneMapHelper.NearestPointDownStream < ZoneMapHelper.SplitStartPointNumber Then ZoneMapHelper.SplitStartPointNumber += 1
        ZoneMapHelper.SplitEndPointNumber = ZoneMapHelper.NearestPointDownStream + 1
        ZoneMapHelper.SplitPolygons()

        Assert.Equal(2L, ZoneMapHelper.PolygonsCount)
        Assert.InRange(Double.Parse(ZoneMapHelper.GetCurrentZoneSizeAsText()), 0.49, 0.51)
        Dim south = Grid(0.5, 0.25), north = Grid(0.5, 0.75)
        Assert.NotEqual(ZoneMapHelper.FindPolygon(south.X, south.Y), ZoneMapHelper.FindPolygon(north.X, north.Y))

        ' Edit Polygon: the zone's corners get markers, and a corner dragged on the map moves with
        ' the same corner closing the outline.
        MapHelper.ClearEditZoneMapOverlay()
        MapHelper.AddZoneMapOverlayFromLocalJobFileForEditFromPolygons()
        Dim overlay = MapHelper.MainMap.Overlays(MapHelper.FindLayerByName("EditZoneMap"))
        Dim zone = ZoneMapHelper.Polygons(CInt(ZoneMapHelper.CurrentPolygon))
        For corner As Integer = 1 To CInt(zone.PolyPointCount)
            overlay.Markers.Add(New GMap.NET.WindowsForms.Markers.GMarkerGoogle(New GMap.NET.PointLatLng(zone.PolyPoints(corner).gpsy, zone.PolyPoints(corner).gpsx), New Bitmap(8, 8)))
        Next
        Dim before As ZoneMapHelper.ZoneMapPoint = zone.PolyPoints(1)
        Dim movedLng As Double = before.gpsx - LngStep * 0.05
        ZoneMapHelper.MovePoint(ZoneMapHelper.CurrentPolygon, 1, movedLng, before.gpsy)
        zone = ZoneMapHelper.Polygons(CInt(ZoneMapHelper.CurrentPolygon))
        Assert.Equal(zone.PolyPoints(1), zone.PolyPoints(CInt(zone.PolyPointCount)))
        Assert.InRange(before.gridx - zone.PolyPoints(1).gridx, 4.9, 5.1)
        Assert.Equal(movedLng, overlay.Markers(0).Position.Lng, 5)
        Assert.Equal(movedLng, overlay.Polygons(CInt(ZoneMapHelper.CurrentPolygon) - 1).Points(CInt(zone.PolyPointCount) - 1).Lng, 5)

        ZoneMapHelper.UpdateLocalZoneMapWithPolygons(zoneFile)
        Dim saved As New PWXML
        saved.LoadXMLFile(FileHelper.LocalStorage & zoneFile)
        saved.ReadWholeJob()
        Assert.Equal(2, saved.PWXMLPolyLineCount)
        saved.ConvertThisZoneMapToSamplePlan("PointJob")
        Assert.Equal(2, saved.PWXMLPointCount)
    End Sub

    <Fact>
    Public Sub APhContourMapFromSampleValuesGetsItsPictureLegendAndALimeGrid()
        DrawAndKeepTheField()
        CustomerData.BuildXmlFileForBoundary(0, 0, 0)
        ColorRanges.ColorRangeList.Clear()
        ColorRanges.BuildpHRange()
        ColorRanges.SaveColorRanges()
        CustomerData.SampleResults.Clear()
        For Each sample In {(0.25, 0.25, 5.5), (0.75, 0.25, 6.1), (0.25, 0.75, 6.3), (0.75, 0.75, 7.2)}
            CustomerData.SampleResults.Add(New BBCoreWS.SampleResultDTO With {.Longitude = WestLng + sample.Item1 * LngStep, .Latitude = SouthLat + sample.Item2 * LatStep, .SamplePhValue = CSng(sample.Item3)})
        Next
        CustomerData.BuildXmlFileForSamples(0, 0, 0, "pH")
        Assert.Equal(5.5, CustomerData.CalcMinpHSampleValue(), 5)
        Assert.Equal(6.275, CustomerData.CalcAveragepHSampleValue(), 5)

        pHMapBuilder.BuildpHMapGrid()

        Dim map As String = FileHelper.DataFolder & "output.xml"
        Using picture As New Bitmap(Snapshot.SnapShotFileNameFromFilename(map))
            Assert.Equal(New Size(1000, 1000), picture.Size)
            ' The middle of the field is drawn in a pH colour; the corner outside it is clear.
            Assert.Equal(255, picture.GetPixel(500, 500).A)
            Assert.Equal(0, picture.GetPixel(2, 2).A)
        End Using
        Dim legend As New SnapshotLegend(map)
        Assert.Equal(12, legend.colors.Count)
        Assert.Equal("< 5.0", legend.text.Last())
        Assert.Equal(ColorTranslator.FromHtml("#FF0000").ToArgb(), legend.colors.Last().ToArgb())
        Dim covered As String() = File.ReadAllLines(New SnapshotExtents().ExtentsFileNameFromFilename(map))
        Assert.InRange(Double.Parse(covered(0), Globalization.CultureInfo.InvariantCulture), WestLng - LngStep, WestLng)

        ' Lime at 1 t/ha for each 0.1 pH below 6.5, on 20 m cells over the field (25 to 36 of them).
        LimeProducts.LimeProductList.Clear()
        LimeProducts.LimeProductList.Add(New LimeProduct With {.Name = "Lime", .TargetPh = 6.5, .AmountPerPointOne = 1, .HighestRateBeforeSeperateMap = 100, .RangeMethod = 0})
        Dim overflow As Boolean
        Dim limeFile As String = ""
        Dim tonnes As Single = pHMapBuilder.BuildLimeFrompHMapGrid(FileHelper.DataFolder & "boundary.xml", map, "", 0, overflow, False, limeFile)

        Dim lime As New PWXML
        Assert.True(lime.LoadXMLFile(FileHelper.DataFolder & limeFile))
        lime.ReadWholeJob()
        Dim cells = lime.PWXMLPolyVRTPolygons
        Assert.InRange(cells.Length, 25, 36)
        Assert.Equal(cells.Length, File.ReadAllLines(Path.ChangeExtension(FileHelper.DataFolder & limeFile, "gdv")).Length)
        Assert.InRange(tonnes, 1.0F, CSng(cells.Sum(Function(c) c.Rates(0) * 0.04)))
        ' No lime is black in the legend; the rates from 1 t/ha up are blues.
        Assert.Contains(cells, Function(c) c.Rates(0) = 0)
        Assert.All(cells, Sub(c) Assert.Equal(c.Rates(0) = 0, c.Colour = "000000"))
        Assert.Equal(16, New SnapshotLegend(FileHelper.DataFolder & limeFile).colors.Count)
    End Sub

    ''' <summary>
    ''' A position of the field on the UTM grid, given as fractions of its width and height.
    ''' </summary>
    Private Shared Function Grid(east As Double, north As Double) As PointF
        Dim x, y As Double
        GPSHelper.ConvertGPSToMap(WestLng + east * LngStep, SouthLat + north * LatStep, x, y)
        Return New PointF(CSng(x), CSng(y))
    End Function

    Private Shared Sub InsertNearestPoint()
        Dim lng, lat As Double
        GPSHelper.ConvertMapToGPS(ZoneMapHelper.NearestPointX, ZoneMapHelper.NearestPointY, lng, lat)
        ZoneMapHelper.InsertPointIntoPolygon(ZoneMapHelper.NearestPointX, ZoneMapHelper.NearestPointY, lng, lat, ZoneMapHelper.CurrentPolygon, ZoneMapHelper.NearestPointDownStream)
    End Sub

    ''' <summary>
    ''' The field's boundary as a job, its outline closed.
    ''' </summary>
    Private Shared Function FieldJob() As PWXML
        Dim job As New PWXML
        For Each corner In {(0, 0), (1, 0), (1, 1), (0, 1), (0, 0)}
            job.AddPointToJob(WestLng + corner.Item1 * LngStep, SouthLat + corner.Item2 * LatStep, 0, 0, 0, 0, 0, 0, "")
        Next
        Return job
    End Function

End Class
