Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO
Imports Patchwork.Libraries.PWXML.Win32

''' <summary>
''' Draws job files as map pictures on the Web Mercator projection, so a picture lines up with a
''' web map: a transparent PNG beside the job file, with the area it covers in a .ext file
''' (SnapshotExtents). The server shows these beside the job; the reports print them.
''' </summary>
Partial Public Class Snapshot

    Public Shared Function SnapShotFileNameFromFilename(ByVal filename As String) As String
        Return Path.ChangeExtension(filename, "png")
    End Function

    ''' <summary>
    ''' Draws the job in xmlFilename: contour and VRT polygons filled with their own colours, zone
    ''' outlines, a boundary ring, and any other points as dots; lines and dots are in colour. The
    ''' points of samplesFilename ("" for none) go on top in colour, labelled, when labelSamples is
    ''' set, with their valueName column (point values) or their text (sample plans). A title is
    ''' written at the top left, and extents (Nothing for the job's own) choose the area shown.
    ''' Nothing is drawn when the job file doesn't load.
    ''' </summary>
    Public Shared Sub CreateSnapshotFromPWXMLUsingMercator(ByVal xmlFilename As String, ByVal samplesFilename As String, ByVal width As Integer, ByVal height As Integer,
                                                           ByVal labelSamples As Boolean, ByVal valueName As String, ByVal colour As Color, ByVal title As String, ByVal extents As MapExtents)
        Dim job As PWXML = LoadJob(xmlFilename)
        If job Is Nothing Then Return
        Dim samples As PWXML = If(samplesFilename = "", Nothing, LoadJob(samplesFilename))

        Using canvas As New SnapshotCanvas(If(extents, JobExtents(job)), width, height)
            canvas.DrawJob(job, colour)
            If samples IsNot Nothing Then
                Dim column As Integer = Array.IndexOf(samples.PWXMLPointValues.ValueNames, valueName)
                For i As Integer = 0 To samples.PWXMLPointCount - 1
                    canvas.DrawDot(samples.PWXMLPoints(i).Longitude, samples.PWXMLPoints(i).Latitude, colour, 4)
                    If labelSamples Then canvas.DrawLabel(samples.PWXMLPoints(i).Longitude, samples.PWXMLPoints(i).Latitude, samples.PWXMLPoints(i).Text, 0)
                Next
                For i As Integer = 0 To samples.PWXMLPointValues.PointValuesCount - 1
                    Dim reading As PWXMLPointValueType = samples.PWXMLPointValues.PointValues(i)
                    canvas.DrawDot(reading.Point.Longitude, reading.Point.Latitude, colour, 4)
                    If labelSamples AndAlso column >= 0 AndAlso column < reading.Values.Length Then canvas.DrawLabel(reading.Point.Longitude, reading.Point.Latitude, reading.Values(column).ToString("0.##"), 0)
                Next
            End If
            If title <> "" Then canvas.Surface.DrawString(title, New Font("Arial", 10, FontStyle.Bold), Brushes.Black, 5, 5)
            canvas.Save(xmlFilename)
        End Using
    End Sub

    ''' <summary>
    ''' The whole job, or Nothing when the file doesn't load.
    ''' </summary>
    Private Shared Function LoadJob(ByVal filename As String) As PWXML
        Dim job As New PWXML
        If Not job.LoadXMLFile(filename) Then Return Nothing
        job.ReadWholeJob()
        Return job
    End Function

    Private Shared Function JobExtents(ByVal job As PWXML) As MapExtents
        Return New MapExtents(job.PWXMLHeader.MinX, job.PWXMLHeader.MinY, job.PWXMLHeader.MaxX, job.PWXMLHeader.MaxY)
    End Function

    ''' <summary>
    ''' A transparent picture of an area, positions placed by Web Mercator. The area is widened by
    ''' a margin and fitted into the picture with its shape kept, centred.
    ''' </summary>
    Private Class SnapshotCanvas
        Implements IDisposable

        Public ReadOnly Picture As Bitmap
        Public ReadOnly Surface As Graphics
        ''' <summary>The area the whole picture covers, in degrees.</summary>
        Public ReadOnly Covered As New SnapshotExtents
        Private ReadOnly Left As Double
        Private ReadOnly Top As Double
        ''' <summary>Pixels per unit of Mercator X and Y (both run 0 to 1 round the world).</summary>
        Private ReadOnly Scale As Double

        Public Sub New(ByVal area As MapExtents, ByVal width As Integer, ByVal height As Integer)
            ' 5% margin each side; a single point gets about 50 m.
            Dim padX As Double = If(area.MaxX > area.MinX, (area.MaxX - area.MinX) * 0.05, 0.0005)
            Dim padY As Double = If(area.MaxY > area.MinY, (area.MaxY - area.MinY) * 0.05, 0.0005)
            Dim x0 As Double = MercatorX(area.MinX - padX), x1 As Double = MercatorX(area.MaxX + padX)
            Dim y0 As Double = MercatorY(area.MaxY + padY), y1 As Double = MercatorY(area.MinY - padY)
            Scale = Math.Min(width / (x1 - x0), height / (y1 - y0))
            Left = (x0 + x1) / 2 - width / 2 / Scale
            Top = (y0 + y1) / 2 - height / 2 / Scale
            Covered.MinX = Left * 360 - 180
            Covered.MaxX = (Left + width / Scale) * 360 - 180
            Covered.MaxY = Latitude(Top)
            Covered.MinY = Latitude(Top + height / Scale)

            Picture = New Bitmap(width, height, PixelFormat.Format32bppArgb)
            Surface = Graphics.FromImage(Picture)
            Surface.SmoothingMode = SmoothingMode.AntiAlias
            Surface.Clear(Color.Transparent)
        End Sub

        Private Shared Function MercatorX(ByVal longitude As Double) As Double
            Return (longitude + 180) / 360
        End Function

        Private Shared Function MercatorY(ByVal latitude As Double) As Double
            Dim phi As Double = latitude * Math.PI / 180
            Return (1 - Math.Log(Math.Tan(phi) + 1 / Math.Cos(phi)) / Math.PI) / 2
        End Function

        Private Shared Function Latitude(ByVal mercatorY As Double) As Double
            Return Math.Atan(Math.Sinh(Math.PI * (1 - 2 * mercatorY))) * 180 / Math.PI
        End Function

        Public Function ToPixel(ByVal longitude As Double, ByVal latitude As Double) As PointF
            Return New PointF(CSng((MercatorX(longitude) - Left) * Scale), CSng((MercatorY(latitude) - Top) * Scale))
        End Function

        Private Function Ring(ByVal points As IEnumerable(Of PWXMLPolyPointType)) As PointF()
            Return points.Select(Function(p) ToPixel(p.Longitude, p.Latitude)).ToArray()
        End Function

        ''' <summary>
        ''' Fills a ring with an "RRGGBB" colour, edged in the same colour so neighbours show no
        ''' seam.
        ''' </summary>
        Public Sub FillRing(ByVal ring As PointF(), ByVal hexColour As String)
            If ring.Length < 3 Then Return
            Dim fill As Color = ColourHelper.HexStringToARGB(hexColour)
            Surface.FillPolygon(New SolidBrush(fill), ring)
            Surface.DrawPolygon(New Pen(fill, 1), ring)
        End Sub

        Public Sub DrawRing(ByVal ring As PointF(), ByVal colour As Color, ByVal thickness As Single)
            If ring.Length >= 2 Then Surface.DrawPolygon(New Pen(colour, thickness), ring)
        End Sub

        Public Sub DrawDot(ByVal longitude As Double, ByVal latitude As Double, ByVal colour As Color, ByVal radius As Single)
            Dim centre As PointF = ToPixel(longitude, latitude)
            Surface.FillEllipse(New SolidBrush(colour), centre.X - radius, centre.Y - radius, radius * 2, radius * 2)
        End Sub

        ''' <summary>
        ''' Text centred lineOffset pixels below a position.
        ''' </summary>
        Public Sub DrawLabel(ByVal longitude As Double, ByVal latitude As Double, ByVal text As String, ByVal lineOffset As Single)
            Dim centre As PointF = ToPixel(longitude, latitude)
            Dim format As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
            Surface.DrawString(text, New Font("Arial", 9), Brushes.Black, centre.X, centre.Y + lineOffset, format)
        End Sub

        ''' <summary>
        ''' Everything the job holds; a boundary's points as a ring, other points as dots.
        ''' </summary>
        Public Sub DrawJob(ByVal job As PWXML, ByVal colour As Color)
            For i As Integer = 0 To job.PWXMLContourMap.PolygonCount - 1
                Dim polygon As PWXMLContourMapPolygonType = job.PWXMLContourMap.Polygons(i)
                FillRing(Ring(polygon.Points.Take(polygon.PointCount)), polygon.Colour)
            Next
            For i As Integer = 0 To job.PWXMLPolyVRTPolygonsCount - 1
                Dim polygon As PWXMLPolyVRTPoly = job.PWXMLPolyVRTPolygons(i)
                FillRing(Ring(polygon.Points.Take(polygon.PointsCount)), polygon.Colour)
            Next
            For i As Integer = 0 To job.PWXMLPolyLineCount - 1
                DrawRing(Ring(job.PWXMLPolyLine(i).Points.Take(job.PWXMLPolyLine(i).NumPoints)), colour, 2)
            Next
            If job.PWXMLHeader.OptypeId = 0 Then
                DrawRing(job.PWXMLPoints.Take(job.PWXMLPointCount).Select(Function(p) ToPixel(p.Longitude, p.Latitude)).ToArray(), colour, 2)
            Else
                For i As Integer = 0 To job.PWXMLPointCount - 1
                    DrawDot(job.PWXMLPoints(i).Longitude, job.PWXMLPoints(i).Latitude, colour, 3)
                Next
            End If
            For i As Integer = 0 To job.PWXMLPointValues.PointValuesCount - 1
                DrawDot(job.PWXMLPointValues.PointValues(i).Point.Longitude, job.PWXMLPointValues.PointValues(i).Point.Latitude, colour, 3)
            Next
        End Sub

        ''' <summary>
        ''' The picture beside the job file and the area it covers in the .ext file.
        ''' </summary>
        Public Sub Save(ByVal xmlFilename As String)
            Picture.Save(SnapShotFileNameFromFilename(xmlFilename), ImageFormat.Png)
            Covered.WriteExtentsFile(xmlFilename)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Surface.Dispose()
            Picture.Dispose()
        End Sub
    End Class

End Class
