' Stand-in for the maker's Patchwork.Libraries.PWXML.Win32 job-file library: the PWXML class that
' builds, saves and loads a job (boundary, sample plan, zone map, VRT, point values, contour map) and
' does the geometry the program asks of it. Written from the program's callers; the file on disk is
' the XmlSerializer form of PWXMLDocument.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Xml.Serialization
Imports NetTopologySuite.Geometries
Imports Patchwork.Libraries.UTMConversion

Namespace Patchwork.Libraries.PWXML.Win32

    ''' <summary>
    ''' One job. LoadXMLFile only checks and keeps the file; ReadXMLHeaderRecord fills the header
    ''' alone, and every other Read call fills the whole job afresh from the file. Each array's
    ''' length may run ahead of its count; only the counted elements are saved.
    ''' </summary>
    Public Class PWXML
        Public PWXMLHeader As New PWXMLHeaderType
        Public PWXMLPoints() As PWXMLPointType = {}
        Public PWXMLPointCount As Integer
        Public PWXMLPolyLine() As PWXMLPolyLineType = {}
        Public PWXMLPolyLineCount As Integer
        Public PWXMLPolyVRTPolygons() As PWXMLPolyVRTPoly = {}
        Public PWXMLPolyVRTPolygonsCount As Integer
        Public PWXMLPolyVRTRateColumnNames() As String = {""}
        Public PWXMLContourMap As New PWXMLContourMapType
        Public PWXMLPointValues As New PWXMLPointValuesType
        Public PWXMLPassthroughTags() As PWXMLPassthroughTagType = {}
        Public PWXMLPassthroughTagCount As Integer
        Public PWXMLNotesAndResults As New List(Of PWXMLNoteType)

        Private Shared ReadOnly Serializer As New XmlSerializer(GetType(PWXMLDocument))
        Private LoadedXml As String
        ''' <summary>Contour polygon made from each zone by ConvertZoneMapToContourNutrientMap.</summary>
        Private ReadOnly ContourPolygonOfZone As New Dictionary(Of Integer, Integer)

#Region "File"

        ''' <summary>
        ''' False when the file is missing or is not a job file. Fills nothing.
        ''' </summary>
        Public Function LoadXMLFile(ByVal Filename As String) As Boolean
            LoadedXml = Nothing
            If Not File.Exists(Filename) Then Return False
            Try
                Dim text As String = File.ReadAllText(Filename)
                Parse(text)
                LoadedXml = text
                Return True
            Catch ex As InvalidOperationException
                Return False
            Catch ex As IOException
                Return False
            End Try
        End Function

        Public Sub ReleaseXMLFile()
            LoadedXml = Nothing
        End Sub

        Private Shared Function Parse(ByVal text As String) As PWXMLDocument
            Using reader As New StringReader(text)
                Return DirectCast(Serializer.Deserialize(reader), PWXMLDocument)
            End Using
        End Function

        Public Sub ReadXMLHeaderRecord()
            If LoadedXml Is Nothing Then Return
            PWXMLHeader = If(Parse(LoadedXml).Header, New PWXMLHeaderType)
        End Sub

        ''' <summary>
        ''' Replaces every record with the file's. Points saved without grid coordinates get UTM
        ''' ones, all in the zone of the first point.
        ''' </summary>
        Public Sub ReadWholeJob()
            If LoadedXml Is Nothing Then Return
            Dim doc As PWXMLDocument = Parse(LoadedXml)
            PWXMLHeader = If(doc.Header, New PWXMLHeaderType)
            PWXMLPoints = If(doc.Points, {})
            PWXMLPointCount = PWXMLPoints.Length
            PWXMLPolyLine = If(doc.Zones, {})
            PWXMLPolyLineCount = PWXMLPolyLine.Length
            PWXMLPolyVRTPolygons = If(doc.VRTPolygons, {})
            PWXMLPolyVRTPolygonsCount = PWXMLPolyVRTPolygons.Length
            PWXMLPolyVRTRateColumnNames = If(doc.VRTRateColumnNames Is Nothing OrElse doc.VRTRateColumnNames.Length = 0, {""}, doc.VRTRateColumnNames)
            PWXMLContourMap = If(doc.ContourMap, New PWXMLContourMapType)
            PWXMLPointValues = If(doc.PointValues, New PWXMLPointValuesType)
            PWXMLPassthroughTags = If(doc.PassthroughTags, {})
            PWXMLPassthroughTagCount = PWXMLPassthroughTags.Length
            PWXMLNotesAndResults = New List(Of PWXMLNoteType)(If(doc.NotesAndResults, {}))
            ContourPolygonOfZone.Clear()

            Dim utm As UTMConvert = Nothing
            For i As Integer = 0 To PWXMLPointCount - 1
                If PWXMLPoints(i).GridX = 0 AndAlso PWXMLPoints(i).GridY = 0 Then
                    If utm Is Nothing Then
                        utm = New UTMConvert With {.Lon = PWXMLPoints(0).Longitude}
                        utm.CalcUTMZone()
                    End If
                    utm.Lon = PWXMLPoints(i).Longitude
                    utm.Lat = PWXMLPoints(i).Latitude
                    utm.LLtoUTM()
                    PWXMLPoints(i).GridX = utm.UTMEasting
                    PWXMLPoints(i).GridY = utm.UTMNorthing
                End If
            Next
        End Sub

        Public Sub ReadBoundaryJob()
            ReadWholeJob()
        End Sub

        Public Sub ReadPointJob()
            ReadWholeJob()
        End Sub

        Public Sub ReadContourMapJob()
            ReadWholeJob()
        End Sub

        Public Sub ReadVRTPolyJob()
            ReadWholeJob()
        End Sub

        Public Sub ReadPointValueJob()
            ReadWholeJob()
        End Sub

        ''' <summary>
        ''' Loads the zones that WhichZoneAmIIn looks in (with the rest of the job).
        ''' </summary>
        Public Sub ReadBackgroundMap()
            ReadWholeJob()
        End Sub

        ''' <summary>
        ''' Saves every record, with the header extents set from the job's coordinates. Creator
        ''' and Target name the writing program and the system the file is for. An existing file
        ''' is replaced only when Overwrite is set.
        ''' </summary>
        Public Function WriteXMLDataToDisk(ByVal Filename As String, ByVal Creator As String, ByVal Overwrite As Boolean, ByVal Target As String) As Boolean
            If File.Exists(Filename) AndAlso Not Overwrite Then Return False
            CalcSquareExtents()

            Dim doc As New PWXMLDocument With {
                .Creator = Creator,
                .Target = Target,
                .Header = PWXMLHeader,
                .Points = Counted(PWXMLPoints, PWXMLPointCount),
                .Zones = Counted(PWXMLPolyLine, PWXMLPolyLineCount),
                .VRTRateColumnNames = PWXMLPolyVRTRateColumnNames,
                .VRTPolygons = Counted(PWXMLPolyVRTPolygons, PWXMLPolyVRTPolygonsCount),
                .ContourMap = New PWXMLContourMapType With {
                    .PolygonCount = PWXMLContourMap.PolygonCount,
                    .Polygons = Counted(PWXMLContourMap.Polygons, PWXMLContourMap.PolygonCount),
                    .ValueCount = PWXMLContourMap.ValueCount,
                    .ValueNames = Counted(PWXMLContourMap.ValueNames, PWXMLContourMap.ValueCount)},
                .PointValues = New PWXMLPointValuesType With {
                    .PointValuesCount = PWXMLPointValues.PointValuesCount,
                    .PointValues = Counted(PWXMLPointValues.PointValues, PWXMLPointValues.PointValuesCount),
                    .ValueNames = PWXMLPointValues.ValueNames},
                .PassthroughTags = Counted(PWXMLPassthroughTags, PWXMLPassthroughTagCount),
                .NotesAndResults = PWXMLNotesAndResults.ToArray()}
            For i As Integer = 0 To doc.Zones.Length - 1
                doc.Zones(i).Points = Counted(doc.Zones(i).Points, doc.Zones(i).NumPoints)
            Next
            For i As Integer = 0 To doc.VRTPolygons.Length - 1
                doc.VRTPolygons(i).Points = Counted(doc.VRTPolygons(i).Points, doc.VRTPolygons(i).PointsCount)
            Next
            For i As Integer = 0 To doc.ContourMap.Polygons.Length - 1
                doc.ContourMap.Polygons(i).Points = Counted(doc.ContourMap.Polygons(i).Points, doc.ContourMap.Polygons(i).PointCount)
            Next

            Using writer As New StreamWriter(Filename, False, New UTF8Encoding(False))
                Serializer.Serialize(writer, doc)
            End Using
            Return True
        End Function

        ''' <summary>
        ''' The first count elements (fewer if the array is shorter); never Nothing.
        ''' </summary>
        Private Shared Function Counted(Of T)(ByVal items() As T, ByVal count As Integer) As T()
            If items Is Nothing Then Return New T() {}
            Dim result(Math.Max(0, Math.Min(count, items.Length)) - 1) As T
            Array.Copy(items, result, result.Length)
            Return result
        End Function

        ''' <summary>
        ''' A new unique name for a job file, ending ".xml".
        ''' </summary>
        Public Function CreateXMLFileNameOnly() As String
            Return Guid.NewGuid().ToString("N") & ".xml"
        End Function

        ''' <summary>
        ''' Drops the characters an XML file can't hold, e.g. Chr(0) from a dBase field.
        ''' </summary>
        Public Function ValidateXMLString(ByVal Text As String) As String
            If Text Is Nothing Then Return ""
            Return New String(Text.Where(Function(c) XmlConvert.IsXmlChar(c)).ToArray())
        End Function

        Public Function ConvertNowToISODateandTime() As String
            Return ConvertDateToISODateandTime(Now)
        End Function

        Public Function ConvertDateToISODateandTime(ByVal Value As Date) As String
            Return Value.ToString("yyyy-MM-dd'T'HH:mm:ss", CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' Reads "yyyy-MM-ddTHH:mm:ss" (or any invariant date text); Date.MinValue if unreadable.
        ''' </summary>
        Public Function ConvertISODateTimeToDateTime(ByVal IsoDate As String) As Date
            Dim result As Date
            If Date.TryParse(IsoDate, CultureInfo.InvariantCulture, DateTimeStyles.None, result) Then Return result
            Return Date.MinValue
        End Function

#End Region

#Region "Points"

        ''' <summary>
        ''' Appends a point, longitude first. Every added point has Use set.
        ''' </summary>
        Public Sub AddPointToJob(ByVal Longitude As Double, ByVal Latitude As Double, ByVal Altitude As Double, ByVal GridX As Double, ByVal GridY As Double,
                                 ByVal Speed As Double, ByVal TargetRate As Double, ByVal ActualRate As Double, ByVal Text As String)
            ReDim Preserve PWXMLPoints(PWXMLPointCount)
            PWXMLPoints(PWXMLPointCount) = New PWXMLPointType With {
                .Longitude = Longitude, .Latitude = Latitude, .Altitude = Altitude, .GridX = GridX, .GridY = GridY,
                .Speed = Speed, .TargetRate = TargetRate, .ActualRate = ActualRate, .Text = Text, .Use = True}
            PWXMLPointCount += 1
        End Sub

        ''' <summary>
        ''' Area of the ring of points in hectares (UTM, zone of the first point).
        ''' </summary>
        Public Function CalcAreaOfPolygon() As Double
            Dim pts = PWXMLPoints.Take(PWXMLPointCount)
            Return AreaHa(pts.Select(Function(p) p.Longitude).ToArray(), pts.Select(Function(p) p.Latitude).ToArray())
        End Function

        Public Function InBoundaryByLatLng(ByVal Longitude As Double, ByVal Latitude As Double) As Boolean
            Dim pts = PWXMLPoints.Take(PWXMLPointCount)
            Return InRing(Longitude, Latitude, pts.Select(Function(p) p.Longitude).ToArray(), pts.Select(Function(p) p.Latitude).ToArray())
        End Function

        ''' <summary>
        ''' Whether a grid position (UTM metres) lies inside the ring of points' GridX and GridY.
        ''' </summary>
        Public Function InPoly(ByVal GridX As Double, ByVal GridY As Double) As Boolean
            Dim pts = PWXMLPoints.Take(PWXMLPointCount)
            Return InRing(GridX, GridY, pts.Select(Function(p) p.GridX).ToArray(), pts.Select(Function(p) p.GridY).ToArray())
        End Function

        Public Sub CalMinMaxOfPoints()
            CalcSquareExtents()
        End Sub

        ''' <summary>
        ''' Sets the header's MinX, MinY, MaxX and MaxY (longitude X, latitude Y) around every
        ''' coordinate of the job. A job with none keeps its extents.
        ''' </summary>
        Public Sub CalcSquareExtents()
            Dim lons As New List(Of Double)
            Dim lats As New List(Of Double)
            For Each p In PWXMLPoints.Take(PWXMLPointCount)
                lons.Add(p.Longitude) : lats.Add(p.Latitude)
            Next
            Dim rings As New List(Of IEnumerable(Of PWXMLPolyPointType))
            For Each z In PWXMLPolyLine.Take(PWXMLPolyLineCount)
                rings.Add(z.Points.Take(z.NumPoints))
            Next
            For Each v In PWXMLPolyVRTPolygons.Take(PWXMLPolyVRTPolygonsCount)
                rings.Add(v.Points.Take(v.PointsCount))
            Next
            For Each c In PWXMLContourMap.Polygons.Take(PWXMLContourMap.PolygonCount)
                rings.Add(c.Points.Take(c.PointCount))
            Next
            rings.Add(PWXMLPointValues.PointValues.Take(PWXMLPointValues.PointValuesCount).Select(Function(v) v.Point))
            For Each p In rings.SelectMany(Function(r) r)
                lons.Add(p.Longitude) : lats.Add(p.Latitude)
            Next
            If lons.Count = 0 Then Return
            PWXMLHeader.MinX = lons.Min() : PWXMLHeader.MaxX = lons.Max()
            PWXMLHeader.MinY = lats.Min() : PWXMLHeader.MaxY = lats.Max()
        End Sub

#End Region

#Region "Zones"

        ''' <summary>
        ''' A new empty zone (not an island); returns its 0-based index.
        ''' </summary>
        Public Function AddNewZonePolygon() As Integer
            ReDim Preserve PWXMLPolyLine(PWXMLPolyLineCount)
            PWXMLPolyLine(PWXMLPolyLineCount) = New PWXMLPolyLineType With {.Island = "False", .Points = {}}
            PWXMLPolyLineCount += 1
            Return PWXMLPolyLineCount - 1
        End Function

        Public Sub AddPointToZonePolygonAsLatLng(ByVal Zone As Integer, ByVal Longitude As Double, ByVal Latitude As Double)
            AppendPoint(PWXMLPolyLine(Zone).Points, PWXMLPolyLine(Zone).NumPoints, Longitude, Latitude)
        End Sub

        Private Shared Sub AppendPoint(ByRef Points() As PWXMLPolyPointType, ByRef Count As Integer, ByVal Longitude As Double, ByVal Latitude As Double)
            ReDim Preserve Points(Count)
            Points(Count) = New PWXMLPolyPointType With {.Longitude = Longitude, .Latitude = Latitude}
            Count += 1
        End Sub

        ''' <summary>
        ''' The boundary ring becomes the one zone of a zone map, closed: its first point is
        ''' repeated at the end when the boundary left the ring open.
        ''' </summary>
        Public Sub ConvertThisBoundaryJobToZoneJob()
            Dim zone As Integer = AddNewZonePolygon()
            For i As Integer = 0 To PWXMLPointCount - 1
                AddPointToZonePolygonAsLatLng(zone, PWXMLPoints(i).Longitude, PWXMLPoints(i).Latitude)
            Next
            Dim last As Integer = PWXMLPointCount - 1
            If last > 0 AndAlso (PWXMLPoints(0).Longitude <> PWXMLPoints(last).Longitude OrElse PWXMLPoints(0).Latitude <> PWXMLPoints(last).Latitude) Then
                AddPointToZonePolygonAsLatLng(zone, PWXMLPoints(0).Longitude, PWXMLPoints(0).Latitude)
            End If
            PWXMLPoints = {}
            PWXMLPointCount = 0
            PWXMLHeader.OptypeId = 6
            PWXMLHeader.OpTypeName = "ZoneMap"
        End Sub

        ''' <summary>
        ''' Makes a sample plan with one point inside each zone (outside the islands within it),
        ''' numbered in zone order. The zones are dropped.
        ''' </summary>
        Public Sub ConvertThisZoneMapToSamplePlan(ByVal OpTypeName As String)
            Dim zones As New List(Of Geometry)
            For i As Integer = 0 To PWXMLPolyLineCount - 1
                zones.Add(ZoneGeometry(i))
            Next
            PWXMLPoints = {}
            PWXMLPointCount = 0
            For i As Integer = 0 To zones.Count - 1
                Dim area As Geometry = zones(i)
                If area Is Nothing Then Continue For
                If PWXMLPolyLine(i).Island <> "True" Then
                    For j As Integer = 0 To zones.Count - 1
                        If j <> i AndAlso PWXMLPolyLine(j).Island = "True" AndAlso zones(j) IsNot Nothing AndAlso area.Intersects(zones(j)) Then
                            area = area.Difference(zones(j))
                        End If
                    Next
                End If
                If area.IsEmpty Then Continue For
                Dim inside As Point = area.InteriorPoint
                AddPointToJob(inside.X, inside.Y, 0, 0, 0, 0, 0, 0, (PWXMLPointCount + 1).ToString())
            Next
            PWXMLPolyLine = {}
            PWXMLPolyLineCount = 0
            PWXMLHeader.OptypeId = 3
            PWXMLHeader.OpTypeName = OpTypeName
        End Sub

        ''' <summary>
        ''' The zone as a valid polygon in degrees, or Nothing when it has fewer than three corners.
        ''' </summary>
        Private Function ZoneGeometry(ByVal Zone As Integer) As Geometry
            Dim coords As New List(Of Coordinate)
            For Each p In PWXMLPolyLine(Zone).Points.Take(PWXMLPolyLine(Zone).NumPoints)
                coords.Add(New Coordinate(p.Longitude, p.Latitude))
            Next
            If coords.Distinct().Count() < 3 Then Return Nothing
            If Not coords(0).Equals2D(coords(coords.Count - 1)) Then coords.Add(coords(0).Copy())
            Dim poly As Geometry = New GeometryFactory().CreatePolygon(coords.ToArray())
            Return If(poly.IsValid, poly, poly.Buffer(0))
        End Function

        ''' <summary>
        ''' The 0-based zone holding the position, islands before the zones around them; -1 if none.
        ''' </summary>
        Public Function WhichZoneAmIIn(ByVal Longitude As Double, ByVal Latitude As Double) As Integer
            For Each islands In {True, False}
                For i As Integer = 0 To PWXMLPolyLineCount - 1
                    If (PWXMLPolyLine(i).Island = "True") = islands Then
                        Dim pts = PWXMLPolyLine(i).Points.Take(PWXMLPolyLine(i).NumPoints)
                        If InRing(Longitude, Latitude, pts.Select(Function(p) p.Longitude).ToArray(), pts.Select(Function(p) p.Latitude).ToArray()) Then Return i
                    End If
                Next
            Next
            Return -1
        End Function

#End Region

#Region "Contour maps"

        Public Sub AddContourMapColumn(ByVal Name As String)
            ReDim Preserve PWXMLContourMap.ValueNames(PWXMLContourMap.ValueCount)
            PWXMLContourMap.ValueNames(PWXMLContourMap.ValueCount) = Name
            PWXMLContourMap.ValueCount += 1
        End Sub

        Public Sub ConvertZoneMapHeaderToThisContourMapHeader()
            PWXMLHeader.OptypeId = 9
            PWXMLHeader.OpTypeName = "Contour"
        End Sub

        ''' <summary>
        ''' Gives the zone a contour polygon (made once per zone, later calls replace its value and
        ''' colour) with Value in the last contour map column.
        ''' </summary>
        Public Sub ConvertZoneMapToContourNutrientMap(ByVal Zone As Long, ByVal Value As Double, ByVal Colour As String)
            Dim index As Integer
            If Not ContourPolygonOfZone.TryGetValue(CInt(Zone), index) Then
                Dim source As PWXMLPolyLineType = PWXMLPolyLine(CInt(Zone))
                index = PWXMLContourMap.PolygonCount
                ReDim Preserve PWXMLContourMap.Polygons(index)
                PWXMLContourMap.Polygons(index) = New PWXMLContourMapPolygonType With {
                    .PointCount = source.NumPoints,
                    .Points = Counted(source.Points, source.NumPoints),
                    .Values = New Double(Math.Max(PWXMLContourMap.ValueCount, 1) - 1) {}}
                PWXMLContourMap.PolygonCount += 1
                ContourPolygonOfZone(CInt(Zone)) = index
            End If
            Dim values() As Double = PWXMLContourMap.Polygons(index).Values
            values(values.Length - 1) = Value
            PWXMLContourMap.Polygons(index).Colour = Colour
        End Sub

#End Region

#Region "VRT polygons"

        ''' <summary>
        ''' A new empty VRT polygon; returns its 0-based index.
        ''' </summary>
        Public Function AddShapeVRTPolygon() As Integer
            ReDim Preserve PWXMLPolyVRTPolygons(PWXMLPolyVRTPolygonsCount)
            PWXMLPolyVRTPolygons(PWXMLPolyVRTPolygonsCount) = New PWXMLPolyVRTPoly With {.Points = {}, .Rates = {}}
            PWXMLPolyVRTPolygonsCount += 1
            Return PWXMLPolyVRTPolygonsCount - 1
        End Function

        Public Sub AddShapeVRTPoint(ByVal Polygon As Integer, ByVal Longitude As Double, ByVal Latitude As Double)
            AppendPoint(PWXMLPolyVRTPolygons(Polygon).Points, PWXMLPolyVRTPolygons(Polygon).PointsCount, Longitude, Latitude)
        End Sub

        ''' <summary>
        ''' Rate goes in Rates(0) and the five others after it (the callers pass -1 or 0, or the
        ''' source cell as the second).
        ''' </summary>
        Public Sub AddRateToShapeVRTPolygon(ByVal Polygon As Integer, ByVal Rate As Double, ByVal Rate2 As Double, ByVal Rate3 As Double, ByVal Rate4 As Double, ByVal Rate5 As Double, ByVal Rate6 As Double)
            PWXMLPolyVRTPolygons(Polygon).Rates = {Rate, Rate2, Rate3, Rate4, Rate5, Rate6}
        End Sub

        Public Sub SetShapeVRTPolygonColour(ByVal Polygon As Integer, ByVal Colour As String)
            PWXMLPolyVRTPolygons(Polygon).Colour = Colour
        End Sub

        Public Sub ClearShapeVRTPolygons()
            PWXMLPolyVRTPolygons = {}
            PWXMLPolyVRTPolygonsCount = 0
        End Sub

        ''' <summary>
        ''' The polygon's area in hectares.
        ''' </summary>
        Public Function CalcVRTPolySize(ByVal Polygon As Integer) As Double
            Dim pts = PWXMLPolyVRTPolygons(Polygon).Points.Take(PWXMLPolyVRTPolygons(Polygon).PointsCount)
            Return AreaHa(pts.Select(Function(p) p.Longitude).ToArray(), pts.Select(Function(p) p.Latitude).ToArray())
        End Function

#End Region

#Region "Point values and notes"

        ''' <summary>
        ''' Adds a named value column; points added afterwards have a value for it.
        ''' </summary>
        Public Sub AddPointValueColumn(ByVal Name As String)
            Dim names As List(Of String) = PWXMLPointValues.ValueNames.ToList()
            names.Add(Name)
            PWXMLPointValues.ValueNames = names.ToArray()
        End Sub

        ''' <summary>
        ''' Adds a position with every value 0; returns its 0-based id.
        ''' </summary>
        Public Function AddPointValuePoint(ByVal Longitude As Double, ByVal Latitude As Double) As Long
            Dim index As Integer = PWXMLPointValues.PointValuesCount
            ReDim Preserve PWXMLPointValues.PointValues(index)
            PWXMLPointValues.PointValues(index) = New PWXMLPointValueType With {
                .Point = New PWXMLPolyPointType With {.Longitude = Longitude, .Latitude = Latitude},
                .Values = New Double(PWXMLPointValues.ValueNames.Length - 1) {}}
            PWXMLPointValues.PointValuesCount += 1
            Return index
        End Function

        Public Sub SetPointValueValue(ByVal Point As Long, ByVal Column As Integer, ByVal Value As Double)
            If Column >= PWXMLPointValues.PointValues(CInt(Point)).Values.Length Then
                ReDim Preserve PWXMLPointValues.PointValues(CInt(Point)).Values(Column)
            End If
            PWXMLPointValues.PointValues(CInt(Point)).Values(Column) = Value
        End Sub

        Public Sub AddNoteAndResultAsText(ByVal Name As String, ByVal Value As String)
            PWXMLNotesAndResults.Add(New PWXMLNoteType With {.Name = Name, .Value = Value})
        End Sub

#End Region

#Region "Geometry"

        ''' <summary>
        ''' Shoelace area in hectares of a ring given in degrees, projected to UTM in the zone of
        ''' its first point. The ring may be open or closed.
        ''' </summary>
        Friend Shared Function AreaHa(ByVal Longitudes() As Double, ByVal Latitudes() As Double) As Double
            If Longitudes.Length < 3 Then Return 0
            Dim utm As New UTMConvert With {.Lon = Longitudes(0)}
            utm.CalcUTMZone()
            Dim xs(Longitudes.Length - 1) As Double
            Dim ys(Longitudes.Length - 1) As Double
            For i As Integer = 0 To Longitudes.Length - 1
                utm.Lon = Longitudes(i)
                utm.Lat = Latitudes(i)
                utm.LLtoUTM()
                xs(i) = utm.UTMEasting
                ys(i) = utm.UTMNorthing
            Next
            Dim sum As Double = 0
            For i As Integer = 0 To xs.Length - 1
                Dim j As Integer = (i + 1) Mod xs.Length
                sum += xs(i) * ys(j) - xs(j) * ys(i)
            Next
            Return Math.Abs(sum) / 2.0 / 10000.0
        End Function

        ''' <summary>
        ''' Even-odd ray test of a position against a ring (open or closed).
        ''' </summary>
        Friend Shared Function InRing(ByVal X As Double, ByVal Y As Double, ByVal Xs() As Double, ByVal Ys() As Double) As Boolean
            Dim inside As Boolean = False
            Dim j As Integer = Xs.Length - 1
            For i As Integer = 0 To Xs.Length - 1
                If (Ys(i) > Y) <> (Ys(j) > Y) AndAlso X < (Xs(j) - Xs(i)) * (Y - Ys(i)) / (Ys(j) - Ys(i)) + Xs(i) Then
                    inside = Not inside
                End If
                j = i
            Next
            Return inside
        End Function

#End Region

    End Class

End Namespace
