Imports System.IO
Imports System.IO.Compression
Imports System.Xml.Linq
Imports NetTopologySuite.Algorithm
Imports NetTopologySuite.Geometries
Imports Patchwork.Libraries.PWXML.Win32

''' <summary>
''' Writes variable rate maps as ISO 11783-10 task data for a tractor terminal: a TASKDATA folder
''' holding TASKDATA.XML and a grid file (GRD00001.BIN, ...) for each map. Each map becomes a
''' planned task on its field (with the field's boundary when one is given) whose grid of
''' GridCellSizeM cells covers the map. Grid type 1 stores one treatment zone code per cell (a
''' byte), with a zone for each rate; grid type 2 stores the rate of each cell (four bytes).
''' </summary>
Public Class ISOXMLHelper

    Private Const GridCellSizeM As Double = 10
    Private Const MetresPerDegree As Double = 111320

    ''' <summary>
    ''' Process data 6: the set point of an application rate by mass per area, in mg/m².
    ''' </summary>
    Private Const RateDDI As String = "0006"

    ''' <summary>
    ''' jobs hold full file names; a job without a boundary has BoundaryFilename "". Rates are
    ''' multiplied by rateFactor into the unit of the task data (100 for kg/ha into mg/m²). With
    ''' zipAtEnd the TASKDATA folder is also zipped into "farmName.zip" in outputFolder.
    ''' </summary>
    Public Shared Sub ConvertPWXMLVRTToISOXMLTaskDataFile(ByVal outputFolder As String, ByVal jobs As List(Of ISOVRTandBoundary), ByVal gridType As Short, ByVal rateFactor As Integer,
                                                          ByVal zipAtEnd As Boolean, ByVal addFieldNameToTask As Boolean, ByVal farmName As String)
        outputFolder = outputFolder.TrimEnd("\"c, "/"c)
        Dim taskDataFolder As String = Path.Combine(outputFolder, "TASKDATA")
        Directory.CreateDirectory(taskDataFolder)

        Dim taskData As New XElement("ISO11783_TaskData",
                                     New XAttribute("VersionMajor", 3), New XAttribute("VersionMinor", 3),
                                     New XAttribute("ManagementSoftwareManufacturer", "BlackBoxCore"),
                                     New XAttribute("ManagementSoftwareVersion", Application.ProductVersion),
                                     New XAttribute("DataTransferOrigin", 1))
        ' Customers, farms, fields and products are written once each, under ids like "CTR1".
        Dim ids As New Dictionary(Of String, String)
        Dim RefOf = Function(code As String, key As String, make As Func(Of String, XElement)) As String
                        If Not ids.ContainsKey(code & "|" & key) Then
                            Dim id As String = code & (ids.Keys.Where(Function(k) k.StartsWith(code & "|")).Count() + 1).ToString()
                            ids(code & "|" & key) = id
                            taskData.Add(make(id))
                        End If
                        Return ids(code & "|" & key)
                    End Function

        Dim tasks As New List(Of XElement)
        For Each job As ISOVRTandBoundary In jobs
            Dim vrt As New PWXML
            If Not vrt.LoadXMLFile(job.VRTFilename) Then Continue For
            vrt.ReadVRTPolyJob()
            vrt.CalcSquareExtents()
            Dim header As PWXMLHeaderType = vrt.PWXMLHeader

            Dim customerId As String = RefOf("CTR", header.CustomerName, Function(id) New XElement("CTR", New XAttribute("A", id), New XAttribute("B", header.CustomerName)))
            Dim farmId As String = RefOf("FRM", header.FarmName, Function(id) New XElement("FRM", New XAttribute("A", id), New XAttribute("B", header.FarmName), New XAttribute("I", customerId)))
            Dim fieldId As String = RefOf("PFD", header.FarmName & "|" & header.FieldName, Function(id) FieldElement(id, header.FieldName, customerId, farmId, job.BoundaryFilename))
            Dim productName As String = If(String.IsNullOrEmpty(header.OpSubtypename), vrt.PWXMLPolyVRTRateColumnNames(0), header.OpSubtypename)
            Dim productId As String = RefOf("PDT", productName, Function(id) New XElement("PDT", New XAttribute("A", id), New XAttribute("B", productName)))

            Dim gridName As String = "GRD" & (tasks.Count + 1).ToString("00000")
            Dim taskName As String = If(addFieldNameToTask, header.FieldName & " - " & header.OpTypeName, header.OpTypeName)
            Dim task As New XElement("TSK", New XAttribute("A", "TSK" & (tasks.Count + 1).ToString()), New XAttribute("B", taskName),
                                     New XAttribute("C", customerId), New XAttribute("D", farmId), New XAttribute("E", fieldId), New XAttribute("G", 1))
            AddGrid(task, vrt, gridType, rateFactor, productId, Path.Combine(taskDataFolder, gridName & ".BIN"), gridName)
            tasks.Add(task)
        Next
        taskData.Add(tasks)
        Using writer As New StreamWriter(Path.Combine(taskDataFolder, "TASKDATA.XML"), False, New Text.UTF8Encoding(False))
            taskData.Save(writer)
        End Using

        If zipAtEnd Then
            Dim zipFilename As String = Path.Combine(outputFolder, FileHelper.SanitizeFileName(farmName, " ") & ".zip")
            FileHelper.DeleteFile(zipFilename)
            ZipFile.CreateFromDirectory(taskDataFolder, zipFilename, CompressionLevel.Optimal, True)
        End If
    End Sub

    ''' <summary>
    ''' The field, with its boundary as the outline of its area when the boundary file loads.
    ''' </summary>
    Private Shared Function FieldElement(ByVal id As String, ByVal fieldName As String, ByVal customerId As String, ByVal farmId As String, ByVal boundaryFilename As String) As XElement
        Dim field As New XElement("PFD", New XAttribute("A", id), New XAttribute("C", fieldName), New XAttribute("D", 0), New XAttribute("E", customerId), New XAttribute("F", farmId))
        Dim boundary As New PWXML
        If boundaryFilename <> "" AndAlso boundary.LoadXMLFile(boundaryFilename) Then
            boundary.ReadBoundaryJob()
            Dim areaM2 As Long = CLng(boundary.CalcAreaOfPolygon() * 10000)
            field.SetAttributeValue("D", areaM2)
            field.Add(New XElement("PLN", New XAttribute("A", 1), New XAttribute("C", areaM2),
                                   New XElement("LSG", New XAttribute("A", 1),
                                                From point In boundary.PWXMLPoints.Take(boundary.PWXMLPointCount)
                                                Select New XElement("PNT", New XAttribute("A", 2), New XAttribute("C", DecimalText(point.Latitude)), New XAttribute("D", DecimalText(point.Longitude))))))
        End If
        Return field
    End Function

    ''' <summary>
    ''' Covers the map's extents with cells, rows from the south and columns from the west, gives
    ''' each cell the rate of the polygon holding its centre (0 outside them all) and writes the
    ''' grid file with the task's zones and grid.
    ''' </summary>
    Private Shared Sub AddGrid(ByVal task As XElement, ByVal vrt As PWXML, ByVal gridType As Short, ByVal rateFactor As Integer, ByVal productId As String, ByVal gridFilename As String, ByVal gridName As String)
        Dim header As PWXMLHeaderType = vrt.PWXMLHeader
        Dim cellNorth As Double = GridCellSizeM / MetresPerDegree
        Dim cellEast As Double = GridCellSizeM / (MetresPerDegree * Math.Cos((header.MinY + header.MaxY) / 2 * Math.PI / 180))
        Dim columns As Integer = Math.Max(1, CInt(Math.Ceiling((header.MaxX - header.MinX) / cellEast)))
        Dim rows As Integer = Math.Max(1, CInt(Math.Ceiling((header.MaxY - header.MinY) / cellNorth)))

        Dim polygons = (From polygon In vrt.PWXMLPolyVRTPolygons.Take(vrt.PWXMLPolyVRTPolygonsCount)
                        Let corners = ClosedRing(polygon.Points.Take(polygon.PointsCount))
                        Select Ring = corners, Extents = New Envelope(corners), Rate = polygon.Rates(0)).ToList()
        Dim cellRates As New List(Of Double)
        For row As Integer = 0 To rows - 1
            For column As Integer = 0 To columns - 1
                Dim centre As New Coordinate(header.MinX + (column + 0.5) * cellEast, header.MinY + (row + 0.5) * cellNorth)
                Dim holder = polygons.FirstOrDefault(Function(p) p.Extents.Contains(centre) AndAlso PointLocation.IsInRing(centre, p.Ring))
                cellRates.Add(If(holder Is Nothing, 0, holder.Rate))
            Next
        Next

        Dim Zone = Function(code As Integer, rate As Double) New XElement("TZN", New XAttribute("A", code), New XAttribute("B", rate.ToString()),
                                                                        New XElement("PDV", New XAttribute("A", RateDDI), New XAttribute("B", CLng(rate * rateFactor)), New XAttribute("C", productId)))
        Dim grid As New XElement("GRD", New XAttribute("A", DecimalText(header.MinY)), New XAttribute("B", DecimalText(header.MinX)),
                                 New XAttribute("C", DecimalText(cellNorth)), New XAttribute("D", DecimalText(cellEast)),
                                 New XAttribute("E", columns), New XAttribute("F", rows), New XAttribute("G", gridName))
        Using writer As New BinaryWriter(File.Create(gridFilename))
            If gridType = 1 Then
                ' Zone 0 holds the cells without a rate; each rate has a zone of its own.
                Dim rates As List(Of Double) = cellRates.Where(Function(rate) rate <> 0).Distinct().OrderBy(Function(rate) rate).ToList()
                task.Add(Zone(0, 0))
                For i As Integer = 0 To rates.Count - 1
                    task.Add(Zone(i + 1, rates(i)))
                Next
                For Each rate As Double In cellRates
                    writer.Write(CByte(rates.IndexOf(rate) + 1))
                Next
            Else
                ' Zone 1 names the product and process data that every cell gives a value of.
                task.Add(Zone(1, 0))
                grid.Add(New XAttribute("J", 1))
                For Each rate As Double In cellRates
                    writer.Write(CInt(rate * rateFactor))
                Next
            End If
        End Using
        grid.Add(New XAttribute("H", New FileInfo(gridFilename).Length), New XAttribute("I", gridType))
        task.Add(grid)
    End Sub

    ''' <summary>
    ''' Degrees as the task data's decimals hold them: nine places at most, never an exponent.
    ''' </summary>
    Private Shared Function DecimalText(ByVal value As Double) As String
        Return value.ToString("0.#########", Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Shared Function ClosedRing(ByVal points As IEnumerable(Of PWXMLPolyPointType)) As Coordinate()
        Dim ring As List(Of Coordinate) = points.Select(Function(p) New Coordinate(p.Longitude, p.Latitude)).ToList()
        If ring.Count > 0 AndAlso Not ring(0).Equals2D(ring(ring.Count - 1)) Then ring.Add(ring(0).Copy())
        Return ring.ToArray()
    End Function

End Class
