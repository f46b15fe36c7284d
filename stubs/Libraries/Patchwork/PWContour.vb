' Stand-in for the maker's Patchwork.Libraries.PWContour.Win32 library, which made contour maps by
' running the gstat program. This one works in managed code: inverse-distance interpolation of a
' point-values job on a grid over the field, banded into the caller's colour ranges, written as a
' PWXML contour map and a .grd value file. Written from the program's callers (PKMapBuilder,
' pHMapBuilder, frmBuildContourMap).
Imports System.Drawing
Imports System.Globalization
Imports System.IO
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.Geometries.Prepared
Imports NetTopologySuite.Operation.Union
Imports Patchwork.Libraries.PWXML.Win32
Imports Patchwork.Libraries.UTMConversion
Imports Job = Patchwork.Libraries.PWXML.Win32.PWXML

Namespace Patchwork.Libraries.PWContour.Win32

    ''' <summary>
    ''' Set the files and options, then GStatRunInverseDistance (or GStatRun). InputFile is a
    ''' point-values job whose column DataColumn is mapped inside the ring of BoundaryFile.
    ''' OutputFile gets a contour map (job type 9): one polygon per connected area of a band,
    ''' with the band's mean value and colour; beside it a .grd file of "lon,lat,value" lines, one
    ''' per grid cell inside the field.
    ''' </summary>
    Public Class PWContour
        ''' <summary>Grid cells along the longer side of the field.</summary>
        Private Const CellsAcross As Integer = 100

        Public BoundaryFile As String
        Public InputFile As String
        Public OutputFile As String
        Public DataColumn As String
        ''' <summary>Number of equal bands when there is no colour range file.</summary>
        Public ColourCount As Short
        ''' <summary>
        ''' A file saved by the program's colour ranges (the set named DataColumn gives the bands),
        ''' or "" for ColourCount equal bands from yellow (low) to dark brown (high).
        ''' </summary>
        Public ColorRangeFileName As String = ""
        ''' <summary>Percentage of samples left out at each end of the value range.</summary>
        Public FilterPercentage As Single
        ''' <summary>Smallest polygon kept, in square metres.</summary>
        Public SizeFilter As Double
        ''' <summary>Kept for the callers, which always pass 0 (no central banding).</summary>
        Public Central3ColourPercentage As Single
        ''' <summary>Kept for the callers, which always pass False (no extra filtering).</summary>
        Public MostAgressiveFilter As Boolean
        ''' <summary>When set, samples outside MinZ to MaxZ are left out and equal bands span MinZ to MaxZ.</summary>
        Public CustomZFilter As Boolean
        Public MinZ As Double
        Public MaxZ As Double

        Private ReadOnly BandLower As New List(Of Double)
        Private ReadOnly BandColour As New List(Of Color)

        ''' <summary>
        ''' Bands of the last run plus one: index 0 is not a band.
        ''' </summary>
        Public Function GetNumColours() As Integer
            Return BandLower.Count + 1
        End Function

        ''' <summary>
        ''' Colour (ARGB) of band Index, 1 being the lowest.
        ''' </summary>
        Public Function GetColor(ByVal Index As Integer) As Integer
            Return BandColour(Index - 1).ToArgb()
        End Function

        ''' <summary>
        ''' Lower bound of band Index, 1 being the lowest.
        ''' </summary>
        Public Function GetRange(ByVal Index As Integer) As Double
            Return BandLower(Index - 1)
        End Function

        ''' <summary>
        ''' The same interpolation; WorkFolder was the external program's folder and is not needed.
        ''' </summary>
        Public Function GStatRun(ByVal WorkFolder As String) As Boolean
            Return GStatRunInverseDistance(WorkFolder)
        End Function

        ''' <summary>
        ''' Builds the map. False when a file can't be read, the boundary has fewer than three
        ''' points, the column is missing or no sample is left after filtering.
        ''' </summary>
        Public Function GStatRunInverseDistance(ByVal WorkFolder As String) As Boolean
            Dim boundary As New Job
            Dim input As New Job
            If Not boundary.LoadXMLFile(BoundaryFile) OrElse Not input.LoadXMLFile(InputFile) Then Return False
            boundary.ReadWholeJob()
            input.ReadWholeJob()
            If boundary.PWXMLPointCount < 3 Then Return False
            Dim column As Integer = Array.FindIndex(input.PWXMLPointValues.ValueNames, Function(n) String.Equals(n, DataColumn, StringComparison.OrdinalIgnoreCase))
            If column < 0 Then Return False

            ' Everything is worked in UTM metres, in the zone of the boundary's first point.
            Dim utm As New UTMConvert With {.Lon = boundary.PWXMLPoints(0).Longitude}
            utm.CalcUTMZone()

            Dim samples As New List(Of CoordinateZ)
            For Each reading In input.PWXMLPointValues.PointValues.Take(input.PWXMLPointValues.PointValuesCount)
                If column >= reading.Values.Length Then Continue For
                Dim value As Double = reading.Values(column)
                If CustomZFilter AndAlso (value < MinZ OrElse value > MaxZ) Then Continue For
                Dim grid As Coordinate = ToGrid(utm, reading.Point.Longitude, reading.Point.Latitude)
                samples.Add(New CoordinateZ(grid.X, grid.Y, value))
            Next
            If FilterPercentage > 0 Then
                Dim cut As Integer = CInt(Math.Floor(samples.Count * FilterPercentage / 100))
                samples = samples.OrderBy(Function(s) s.Z).Skip(cut).Take(samples.Count - 2 * cut).ToList()
            End If
            If samples.Count = 0 Then Return False
            SetBands(samples.Min(Function(s) s.Z), samples.Max(Function(s) s.Z))

            Dim factory As New GeometryFactory()
            Dim ring As List(Of Coordinate) = boundary.PWXMLPoints.Take(boundary.PWXMLPointCount).Select(Function(p) ToGrid(utm, p.Longitude, p.Latitude)).ToList()
            If Not ring(0).Equals2D(ring(ring.Count - 1)) Then ring.Add(ring(0).Copy())
            Dim field As Geometry = factory.CreatePolygon(ring.ToArray())
            If Not field.IsValid Then field = field.Buffer(0)
            Dim preparedField As IPreparedGeometry = PreparedGeometryFactory.Prepare(field)

            ' Each cell touching the field takes the inverse-distance value at its centre.
            Dim extent As Envelope = field.EnvelopeInternal
            Dim cell As Double = Math.Max(Math.Max(extent.Width, extent.Height) / CellsAcross, 1.0)
            Dim cellsOfBand = BandLower.Select(Function(b) New List(Of Geometry)).ToList()
            Dim sumOfBand(BandLower.Count - 1) As Double
            Using grd As New StreamWriter(Path.ChangeExtension(OutputFile, "grd"))
                For y As Double = extent.MinY To extent.MaxY Step cell
                    For x As Double = extent.MinX To extent.MaxX Step cell
                        Dim square As Geometry = factory.ToGeometry(New Envelope(x, x + cell, y, y + cell))
                        If Not preparedField.Intersects(square) Then Continue For
                        Dim value As Double = InverseDistance(samples, x + cell / 2, y + cell / 2)
                        Dim band As Integer = BandOf(value)
                        cellsOfBand(band).Add(square)
                        sumOfBand(band) += value
                        If preparedField.Contains(factory.CreatePoint(New Coordinate(x + cell / 2, y + cell / 2))) Then
                            Dim centre As Coordinate = ToLatLng(utm, x + cell / 2, y + cell / 2)
                            grd.WriteLine(String.Format(CultureInfo.InvariantCulture, "{0:R},{1:R},{2:R}", centre.X, centre.Y, value))
                        End If
                    Next
                Next
            End Using

            Dim output As New Job
            output.PWXMLHeader = input.PWXMLHeader
            output.PWXMLHeader.OptypeId = 9
            output.PWXMLHeader.OpTypeName = "Contour"
            output.PWXMLHeader.OpSubtypename = DataColumn
            output.AddContourMapColumn(DataColumn)
            For band As Integer = 0 To BandLower.Count - 1
                If cellsOfBand(band).Count = 0 Then Continue For
                Dim mean As Double = sumOfBand(band) / cellsOfBand(band).Count
                Dim colour As String = String.Format("{0:X2}{1:X2}{2:X2}", BandColour(band).R, BandColour(band).G, BandColour(band).B)
                Dim area As Geometry = CascadedPolygonUnion.Union(cellsOfBand(band)).Intersection(field)
                For Each piece In WithoutHoles(area)
                    If piece.Area < SizeFilter Then Continue For
                    Dim points = piece.ExteriorRing.Coordinates.Select(Function(c)
                                                                           Dim ll As Coordinate = ToLatLng(utm, c.X, c.Y)
                                                                           Return New PWXMLPolyPointType With {.Longitude = ll.X, .Latitude = ll.Y, .GridX = c.X, .GridY = c.Y}
                                                                       End Function).ToArray()
                    Dim map As PWXMLContourMapType = output.PWXMLContourMap
                    ReDim Preserve map.Polygons(map.PolygonCount)
                    map.Polygons(map.PolygonCount) = New PWXMLContourMapPolygonType With {.PointCount = points.Length, .Points = points, .Values = {mean}, .Colour = colour}
                    map.PolygonCount += 1
                Next
            Next
            Return output.WriteXMLDataToDisk(OutputFile, "PWContour", True, "WT3")
        End Function

        Private Shared Function ToGrid(ByVal Utm As UTMConvert, ByVal Longitude As Double, ByVal Latitude As Double) As Coordinate
            Utm.Lon = Longitude
            Utm.Lat = Latitude
            Utm.LLtoUTM()
            Return New Coordinate(Utm.UTMEasting, Utm.UTMNorthing)
        End Function

        ''' <summary>
        ''' Longitude as X, latitude as Y.
        ''' </summary>
        Private Shared Function ToLatLng(ByVal Utm As UTMConvert, ByVal X As Double, ByVal Y As Double) As Coordinate
            Utm.UTMEasting = X
            Utm.UTMNorthing = Y
            Utm.UTMtoLL()
            Return New Coordinate(Utm.Lon, Utm.Lat)
        End Function

        ''' <summary>
        ''' Weights 1/d²; a sample on the spot gives its own value.
        ''' </summary>
        Private Shared Function InverseDistance(ByVal Samples As List(Of CoordinateZ), ByVal X As Double, ByVal Y As Double) As Double
            Dim weighted As Double = 0
            Dim weights As Double = 0
            For Each s In Samples
                Dim d2 As Double = (s.X - X) ^ 2 + (s.Y - Y) ^ 2
                If d2 < 0.000001 Then Return s.Z
                weighted += s.Z / d2
                weights += 1 / d2
            Next
            Return weighted / weights
        End Function

        ''' <summary>
        ''' A band runs from its lower bound up to the next band's; values below the first band go
        ''' in it, values above the last in the last.
        ''' </summary>
        Private Function BandOf(ByVal Value As Double) As Integer
            Dim band As Integer = 0
            For i As Integer = 1 To BandLower.Count - 1
                If Value >= BandLower(i) Then band = i
            Next
            Return band
        End Function

        Private Sub SetBands(ByVal Lowest As Double, ByVal Highest As Double)
            BandLower.Clear()
            BandColour.Clear()
            If ColorRangeFileName <> "" AndAlso ReadColourSet() Then Return
            If CustomZFilter Then
                Lowest = MinZ
                Highest = MaxZ
            End If
            Dim count As Integer = Math.Max(1, CInt(ColourCount))
            For i As Integer = 0 To count - 1
                BandLower.Add(Lowest + (Highest - Lowest) * i / count)
                Dim f As Double = If(count = 1, 0, i / (count - 1))
                BandColour.Add(Color.FromArgb(CInt(255 - 195 * f), CInt(255 - 225 * f), 0))
            Next
        End Sub

        ''' <summary>
        ''' Reads the bands of the set named DataColumn: a count of sets, then per set nine lines
        ''' (name first, colour count last) and four lines per colour (RRGGBB, lower, upper, text).
        ''' </summary>
        Private Function ReadColourSet() As Boolean
            If Not File.Exists(ColorRangeFileName) Then Return False
            Dim lines() As String = File.ReadAllLines(ColorRangeFileName)
            Dim at As Integer = 1
            For setIndex As Integer = 1 To CInt(lines(0))
                Dim name As String = lines(at)
                Dim colours As Integer = CInt(lines(at + 8))
                at += 9
                If name = DataColumn Then
                    For c As Integer = 0 To colours - 1
                        BandColour.Add(ColorTranslator.FromHtml("#" & lines(at + 4 * c)))
                        BandLower.Add(Double.Parse(lines(at + 4 * c + 1), CultureInfo.CurrentCulture))
                    Next
                    Return colours > 0
                End If
                at += 4 * colours
            Next
            Return False
        End Function

        ''' <summary>
        ''' The polygons of an area, each polygon with holes cut across its first hole until none
        ''' has a hole, so every piece is a plain ring.
        ''' </summary>
        Private Shared Function WithoutHoles(ByVal Area As Geometry) As List(Of Polygon)
            Dim pieces As New List(Of Polygon)
            For i As Integer = 0 To Area.NumGeometries - 1
                Dim part As Geometry = Area.GetGeometryN(i)
                If TypeOf part Is GeometryCollection Then
                    pieces.AddRange(WithoutHoles(part))
                    Continue For
                End If
                Dim poly As Polygon = TryCast(part, Polygon)
                If poly Is Nothing OrElse poly.IsEmpty Then Continue For
                If poly.NumInteriorRings = 0 Then
                    pieces.Add(poly)
                    Continue For
                End If
                Dim cutX As Double = poly.GetInteriorRingN(0).EnvelopeInternal.Centre.X
                Dim extent As Envelope = poly.EnvelopeInternal
                pieces.AddRange(WithoutHoles(poly.Intersection(poly.Factory.ToGeometry(New Envelope(extent.MinX, cutX, extent.MinY, extent.MaxY)))))
                pieces.AddRange(WithoutHoles(poly.Intersection(poly.Factory.ToGeometry(New Envelope(cutX, extent.MaxX, extent.MinY, extent.MaxY)))))
            Next
            Return pieces
        End Function

    End Class

End Namespace
