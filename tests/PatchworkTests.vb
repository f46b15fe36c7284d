Imports System.IO
Imports Patchwork.Libraries.PWContour.Win32
Imports Patchwork.Libraries.PWXML.Win32

''' <summary>
''' Job files, grid positions, contour maps and shape files through the stand-ins of the maker's
''' libraries. Where the program's own caller does not compile yet, the test goes through the
''' library the way that caller does (named on each test).
''' </summary>
Public Class PatchworkTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "pw-" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar

    Public Sub New()
        Directory.CreateDirectory(Folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub

    ''' <summary>
    ''' A 200 m square field near 52° N, 1.5° W, corners in degrees (longitude, latitude).
    ''' </summary>
    Private Shared ReadOnly Field As Double(,) = {{-1.5, 52.0}, {-1.497079, 52.0}, {-1.497079, 52.0017986}, {-1.5, 52.0017986}}

    Private Function WriteBoundary() As String
        Dim boundary As New PWXML
        boundary.PWXMLHeader.OptypeId = 0
        boundary.PWXMLHeader.OpTypeName = "Boundary"
        For i As Integer = 0 To 3
            boundary.AddPointToJob(Field(i, 0), Field(i, 1), 0, 0, 0, 0, 0, 0, "")
        Next
        Dim file As String = Folder & "boundary.xml"
        boundary.WriteXMLDataToDisk(file, "BBCore", True, "WT3")
        Return file
    End Function

    ''' <summary>
    ''' Written as CSVImportHelper.ImportSampleJob writes a sample plan; read back by the program's
    ''' KMLHelper.ExportPointJobAsKML.
    ''' </summary>
    <Fact>
    Public Sub SamplePlanIsWrittenAndReadBackWithItsPoints()
        Dim plan As New PWXML
        plan.PWXMLHeader.FieldName = "North Hill"
        plan.PWXMLHeader.OptypeId = 3
        plan.PWXMLHeader.OpTypeName = "PointJob"
        plan.AddPointToJob(-1.25, 52.5, 0, 0, 0, 0, 0, 0, "1")
        plan.AddPointToJob(-1.5, 52.75, 0, 0, 0, 0, 0, 0, "2")
        Dim name As String = plan.CreateXMLFileNameOnly()
        Assert.EndsWith(".xml", name)
        plan.WriteXMLDataToDisk(Folder & name, "BBCore", True, "WT3")

        KMLHelper.ExportPointJobAsKML(Folder & name, Folder & "plan.kml", "North Hill")

        Dim kml As String = File.ReadAllText(Folder & "plan.kml")
        Assert.Contains("<name>1</name>", kml)
        Assert.Contains("<coordinates>" & (-1.25).ToString() & "," & (52.5).ToString() & ",0</coordinates>", kml)
        Assert.Contains("<name>2</name>", kml)
        Assert.Contains("<coordinates>" & (-1.5).ToString() & "," & (52.75).ToString() & ",0</coordinates>", kml)
        ' A field name with an ampersand still gives a well-formed file.
        KMLHelper.ExportPointJobAsKML(Folder & name, Folder & "plan.kml", "Hill & Dale")
        Assert.Contains("<name>Hill &amp; Dale</name>", File.ReadAllText(Folder & "plan.kml"))
        System.Xml.Linq.XDocument.Load(Folder & "plan.kml")
        Dim loaded As New PWXML
        Assert.True(loaded.LoadXMLFile(Folder & name))
        loaded.ReadWholeJob()
        Assert.Equal(2, loaded.PWXMLPointCount)
        Assert.Equal(-1.5, loaded.PWXMLHeader.MinX)
        Assert.Equal(52.75, loaded.PWXMLHeader.MaxY)
        Assert.False(loaded.LoadXMLFile(Folder & "plan.kml"))
    End Sub

    ''' <summary>
    ''' MapHelper.UpdateLocalPointJobFileFromMarkers reads only the header, adds the markers and
    ''' saves over the file: the points saved before must not come back twice. pHMapBuilder
    ''' empties contour polygons with ReDim (0) and a count of 0: the file must hold none.
    ''' </summary>
    <Fact>
    Public Sub SavingAfterHeaderOnlyReadKeepsJustTheNewRecords()
        Dim file As String = WriteBoundary()
        Dim job As New PWXML
        Assert.True(job.LoadXMLFile(file))
        job.ReadXMLHeaderRecord()
        Assert.Equal(0, job.PWXMLPointCount)
        Assert.Equal("Boundary", job.PWXMLHeader.OpTypeName)
        job.AddPointToJob(-1.49, 52.001, 0, 0, 0, 0, 0, 0, "1")
        job.PWXMLContourMap.PolygonCount = 0
        ReDim job.PWXMLContourMap.Polygons(0)
        job.WriteXMLDataToDisk(file, "BB Core", True, "WT3")

        Dim reread As New PWXML
        reread.LoadXMLFile(file)
        reread.ReadWholeJob()
        Assert.Equal(1, reread.PWXMLPointCount)
        Assert.Single(reread.PWXMLPoints)
        Assert.True(reread.PWXMLPoints(0).Use)
        Assert.Empty(reread.PWXMLContourMap.Polygons)
    End Sub

    ''' <summary>
    ''' Through the program's GPSHelper, as the map and the sample grids use it.
    ''' </summary>
    <Fact>
    Public Sub GridPositionsConvertBackWithinAMetre()
        GPSHelper.ResetUTMZone()
        Dim x, y, lon, lat As Double
        GPSHelper.ConvertGPSToMap(-1.5, 52.0, x, y)
        Assert.Equal(30, GPSHelper.GetUTMZone())
        GPSHelper.ConvertGPSToMap(-3.0, 52.0, x, y)
        Assert.Equal(500000.0, x, 3)
        GPSHelper.ConvertGPSToMap(-1.51234, 52.04321, x, y)
        GPSHelper.ConvertMapToGPS(x, y, lon, lat)
        Assert.InRange(GPSHelper.CalcDistance(lat, lon, 52.04321, -1.51234, ""), 0.0, 1.0)
        ' 0.01° of latitude at 52° N is 1112.67 m on the ground, 1112.37 m on the grid here.
        Assert.Equal(1112.37, GPSHelper.CalcDistance(52.0, -1.5, 52.01, -1.5, ""), 1)
        GPSHelper.ResetUTMZone()
    End Sub

    ''' <summary>
    ''' As frmBuildContourMap.Build runs it (equal bands, Z filter), then the .grd file read by the
    ''' program's PointData and the bands summed as PKMapBuilder.BuildVRTMapZone sums them.
    ''' </summary>
    <Fact>
    Public Sub ContourMapIsBuiltFromSamplePoints()
        Dim boundaryFile As String = WriteBoundary()
        Dim samples As New PWXML
        samples.PWXMLHeader.OptypeId = 8
        samples.AddPointValueColumn("Shallow")
        samples.AddPointValueColumn("Deep")
        Dim readings As Double(,) = {{-1.4995, 52.0003, 10}, {-1.4975, 52.0003, 20}, {-1.4995, 52.0015, 30}, {-1.4975, 52.0015, 40}, {-1.4985, 52.0009, 99}}
        For i As Integer = 0 To 4
            Dim id As Long = samples.AddPointValuePoint(readings(i, 0), readings(i, 1))
            samples.SetPointValueValue(id, 1, readings(i, 2))
        Next
        samples.WriteXMLDataToDisk(Folder & "sample.xml", "BBCore", True, "WT3")

        Dim contour As New PWContour With {
            .BoundaryFile = boundaryFile, .InputFile = Folder & "sample.xml", .DataColumn = "Deep", .ColourCount = 5,
            .OutputFile = Folder & "output_Deep.xml", .ColorRangeFileName = "", .CustomZFilter = True, .MinZ = 0, .MaxZ = 50}
        Assert.True(contour.GStatRun(Folder & "gstat" & Path.DirectorySeparatorChar))
        Assert.Equal(6, contour.GetNumColours())
        Assert.Equal(Drawing.Color.FromArgb(255, 255, 0).ToArgb(), contour.GetColor(1))
        Assert.Equal(40.0, contour.GetRange(5))

        Dim grid As New PointData
        Assert.True(grid.ReadGridValues(Folder & "output_Deep.grd", boundaryFile))
        Assert.InRange(grid.PointValues.Count, 5000, 10000)
        Assert.InRange(grid.PointValues.Min(Function(p) p.Value), 10.0, 11.0)
        Assert.InRange(grid.PointValues.Max(Function(p) p.Value), 39.0, 40.0)
        Dim nearFirst = grid.PointValues.OrderBy(Function(p) (p.GPSx + 1.4995) ^ 2 + (p.GPSy - 52.0003) ^ 2).First()
        Assert.InRange(nearFirst.Value, 10.0, 11.0)

        Dim map As New PWXML
        Assert.True(map.LoadXMLFile(contour.OutputFile))
        map.ReadContourMapJob()
        Assert.Equal(9, map.PWXMLHeader.OptypeId)
        Dim area As Double = 0
        For Each band In map.PWXMLContourMap.Polygons
            Dim poly As Integer = map.AddShapeVRTPolygon()
            For Each p In band.Points
                map.AddShapeVRTPoint(poly, p.Longitude, p.Latitude)
            Next
            area += map.CalcVRTPolySize(poly)
            Assert.InRange(band.Values(0), 10.0, 40.0)
        Next
        Assert.Equal(4.0, area, 1)
    End Sub

    ''' <summary>
    ''' NewPointJob.CreateSamplePlanFromZoneXML and PKMapBuilder.BuildNutrientMapZone: one sample
    ''' point per zone, the one of a zone with an island outside the island, and a position in the
    ''' island found in the island.
    ''' </summary>
    <Fact>
    Public Sub ZoneSamplePointsAvoidIslandsAndFindTheirZones()
        Dim zones As New PWXML
        Dim outer As Integer = zones.AddNewZonePolygon()
        For i As Integer = 0 To 3
            zones.AddPointToZonePolygonAsLatLng(outer, Field(i, 0), Field(i, 1))
        Next
        Dim island As Integer = zones.AddNewZonePolygon()
        zones.PWXMLPolyLine(island).Island = "True"
        For Each corner In {({-1.4999, 52.0001}), ({-1.4972, 52.0001}), ({-1.4972, 52.0017}), ({-1.4999, 52.0017})}
            zones.AddPointToZonePolygonAsLatLng(island, corner(0), corner(1))
        Next
        Assert.Equal(island, zones.WhichZoneAmIIn(-1.498, 52.001))
        Assert.Equal(outer, zones.WhichZoneAmIIn(-1.49995, 52.001))
        Assert.Equal(-1, zones.WhichZoneAmIIn(-1.6, 52.001))

        zones.ConvertThisZoneMapToSamplePlan("PointJob")

        Assert.Equal(3, zones.PWXMLHeader.OptypeId)
        Assert.Equal(2, zones.PWXMLPointCount)
        Dim first = zones.PWXMLPoints(0)
        Dim second = zones.PWXMLPoints(1)
        Assert.False(first.Longitude > -1.4999 AndAlso first.Longitude < -1.4972 AndAlso first.Latitude > 52.0001 AndAlso first.Latitude < 52.0017)
        Assert.InRange(first.Longitude, -1.5, -1.497079)
        Assert.InRange(second.Longitude, -1.4999, -1.4972)
        Assert.InRange(second.Latitude, 52.0001, 52.0017)
    End Sub

    ''' <summary>
    ''' Written as ShapeExportHelper exports a boundary, read as ShapeImportHelper and frmMain
    ''' import one.
    ''' </summary>
    <Fact>
    Public Sub BoundaryShapeFilesAreWrittenAndReadBack()
        Dim shape As New PWShape(1000, ShapeLibarary.ShapeType.POLYGON, -1.5, 52.0, -1.497079, 52.0017986, 0, 0, 0, 0)
        Dim table As New PWDBase(3, 2024, 5, 1)
        table.AddDBFField("ID", FieldType.Numeric, 5, 1)
        table.AddDBFField("FIELD", FieldType.Charactor, 30, 0)
        shape.AddPolygonObject(-1.5, 52.0, -1.497079, 52.0017986)
        shape.AddPWShapeRecord(1, ShapeLibarary.ShapeType.POLYGON)
        For i As Integer = 0 To 3
            shape.AddPointToPolygonObject(0, Field(i, 0), Field(i, 1))
        Next
        Dim row As Integer = table.AddDBFRecord()
        table.SetRecordValueForColumnForNumber(0, row, (7).ToString("0.0"), 5)
        table.SetRecordValueForColumnForText(1, row, "North Hill", 30)
        shape.WriteShapeFile(Folder & "b.shp")
        shape.WriteShxFile(Folder & "b.shx")
        table.DBFWriteFile(Folder & "b.dbf")

        Dim readShape As New PWShape
        readShape.ReadShapeFile(Folder & "b.shp")
        Dim readTable As New PWDBase
        readTable.DBFReadFile(Folder & "b.dbf")

        Assert.Single(readShape.PWShapePolygons)
        Assert.Equal(5, readShape.PWShapePolygons(0).PWShapePoints.Count)
        Assert.Equal(1, readShape.PWShapePolygons(0).PWShapeNumParts)
        Assert.Equal(-1.497079, readShape.PWShapeHeader.PWShapeMaxX)
        Dim corners = readShape.PWShapePolygons(0).PWShapePoints.Select(Function(p) (p.PWShapeX, p.PWShapeY)).ToList()
        For i As Integer = 0 To 3
            Assert.Contains((Field(i, 0), Field(i, 1)), corners)
        Next
        Assert.Equal(2, readTable.DBFFieldCount)
        Assert.Equal("FIELD", readTable.DBFFields(1).FieldName)
        Assert.Equal("North Hill", readTable.DBFRecords(0).DBFRecordField(1).Trim())
        Assert.Equal(7.0, Convert.ToDouble(readTable.DBFRecords(0).DBFRecordField(0)))
    End Sub

End Class
