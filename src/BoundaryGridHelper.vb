Imports System.Globalization
Imports System.IO
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.Geometries.Prepared
Imports Patchwork.Libraries.PWXML.Win32
Imports Patchwork.Libraries.UTMConversion

''' <summary>
''' A corner of a grid cell: X longitude, Y latitude.
''' </summary>
Public Class BoundaryCellCoord
    Public X As Double
    Public Y As Double
End Class

''' <summary>
''' Square cells of GridCellSizeM metres laid over a field boundary on the UTM grid (zone of the
''' boundary's first point), row by row from the south-west corner of its extents. Point values
''' are gathered into the cells they fall in, averaged, and empty cells take their nearest
''' neighbour's value; the VRT builders then make one polygon and rate from each cell.
''' </summary>
Public Class BoundaryGridHelper

    Public GridCellSizeM As Single = 20
    Public GridCells As New List(Of BoundaryGridCell)

    Public Class BoundaryGridCell
        Public CellValue As Double
        ''' <summary>Sum and number of the values gathered in the cell.</summary>
        Friend Total As Double
        Friend Count As Integer
        ''' <summary>The cell's square in UTM metres.</summary>
        Friend Square As Geometry
    End Class

    Private ReadOnly Utm As New UTMConvert
    Private Field As IPreparedGeometry
    Private FieldArea As Geometry
    Private OriginX As Double
    Private OriginY As Double
    Private Columns As Integer
    Private Rows As Integer

    ''' <summary>
    ''' Lays the grid over the boundary job in boundaryXmlFilename. A boundary that doesn't load
    ''' gives no cells.
    ''' </summary>
    Public Sub LoadBoundaryGrid(ByVal boundaryXmlFilename As String)
        GridCells.Clear()
        Dim boundary As New PWXML
        If Not boundary.LoadXMLFile(boundaryXmlFilename) Then Return
        boundary.ReadBoundaryJob()
        If boundary.PWXMLPointCount < 3 Then Return

        Utm.Lon = boundary.PWXMLPoints(0).Longitude
        Utm.CalcUTMZone()
        Dim ring As List(Of Coordinate) = boundary.PWXMLPoints.Take(boundary.PWXMLPointCount).Select(Function(p) ToGrid(p.Longitude, p.Latitude)).ToList()
        If Not ring(0).Equals2D(ring(ring.Count - 1)) Then ring.Add(ring(0).Copy())
        Dim factory As New GeometryFactory()
        FieldArea = factory.CreatePolygon(ring.ToArray())
        If Not FieldArea.IsValid Then FieldArea = FieldArea.Buffer(0)
        Field = PreparedGeometryFactory.Prepare(FieldArea)

        Dim extent As Envelope = FieldArea.EnvelopeInternal
        OriginX = extent.MinX
        OriginY = extent.MinY
        Columns = CInt(Math.Ceiling(extent.Width / GridCellSizeM))
        Rows = CInt(Math.Ceiling(extent.Height / GridCellSizeM))
        For row As Integer = 0 To Rows - 1
            For column As Integer = 0 To Columns - 1
                Dim x As Double = OriginX + column * GridCellSizeM
                Dim y As Double = OriginY + row * GridCellSizeM
                GridCells.Add(New BoundaryGridCell With {.Square = factory.ToGeometry(New Envelope(x, x + GridCellSizeM, y, y + GridCellSizeM))})
            Next
        Next
    End Sub

    Private Function ToGrid(ByVal longitude As Double, ByVal latitude As Double) As Coordinate
        Utm.Lon = longitude
        Utm.Lat = latitude
        Utm.LLtoUTM()
        Return New Coordinate(Utm.UTMEasting, Utm.UTMNorthing)
    End Function

    Private Function ToLatLng(ByVal corner As Coordinate) As BoundaryCellCoord
        Utm.UTMEasting = corner.X
        Utm.UTMNorthing = corner.Y
        Utm.UTMtoLL()
        Return New BoundaryCellCoord With {.X = Utm.Lon, .Y = Utm.Lat}
    End Function

    ''' <summary>
    ''' Adds a value to the cell the position falls in; positions off the grid are left out.
    ''' </summary>
    Public Sub SetCellValueFromLatLong(ByVal longitude As Double, ByVal latitude As Double, ByVal value As Double)
        Dim position As Coordinate = ToGrid(longitude, latitude)
        Dim column As Integer = CInt(Math.Floor((position.X - OriginX) / GridCellSizeM))
        Dim row As Integer = CInt(Math.Floor((position.Y - OriginY) / GridCellSizeM))
        If column < 0 Or column >= Columns Or row < 0 Or row >= Rows Then Return
        Dim cell As BoundaryGridCell = GridCells(row * Columns + column)
        cell.Total += value
        cell.Count += 1
    End Sub

    Public Sub FinallyAverageAllValues()
        For Each cell As BoundaryGridCell In GridCells.Where(Function(c) c.Count > 0)
            cell.CellValue = cell.Total / cell.Count
        Next
    End Sub

    ''' <summary>
    ''' Each cell of the field with no value takes the value of the nearest cell (centre to
    ''' centre) that had values of its own.
    ''' </summary>
    Public Sub ScanForCellsWithNoValuesAndUseNearestNeighbourToCorrect()
        Dim valued As List(Of BoundaryGridCell) = GridCells.Where(Function(c) c.Count > 0).ToList()
        If valued.Count = 0 Then Return
        For i As Integer = 0 To GridCells.Count - 1
            Dim cell As BoundaryGridCell = GridCells(i)
            If cell.Count > 0 OrElse CalcAllPointsOutsideBoundaryForThisCell(i) Then Continue For
            Dim centre As Point = cell.Square.Centroid
            cell.CellValue = valued.OrderBy(Function(c) c.Square.Centroid.Distance(centre)).First().CellValue
        Next
    End Sub

    ''' <summary>
    ''' True when no part of the cell lies inside the boundary.
    ''' </summary>
    Public Function CalcAllPointsOutsideBoundaryForThisCell(ByVal cellNumber As Integer) As Boolean
        Return Not Field.Intersects(GridCells(cellNumber).Square)
    End Function

    ''' <summary>
    ''' How much of the cell lies inside the boundary, 0 to 100.
    ''' </summary>
    Public Function GetPercentageForCell(ByVal cellNumber As Integer) As Double
        Return GridCells(cellNumber).Square.Intersection(FieldArea).Area / (GridCellSizeM * GridCellSizeM) * 100
    End Function

    ''' <summary>
    ''' The cell's corners in degrees, the first repeated last to close the ring (five in all).
    ''' </summary>
    Public Function GetCoordsOfCell(ByVal cellNumber As Integer) As BoundaryCellCoord()
        Return GridCells(cellNumber).Square.Coordinates.Select(AddressOf ToLatLng).ToArray()
    End Function

    ''' <summary>
    ''' Writes "longitude,latitude,value" for the centre of each cell of the field to a .gdv file
    ''' beside filename.
    ''' </summary>
    Public Sub WriteGridValuesToFile(ByVal filename As String)
        Dim lines As New List(Of String)
        For i As Integer = 0 To GridCells.Count - 1
            If CalcAllPointsOutsideBoundaryForThisCell(i) Then Continue For
            Dim centre As BoundaryCellCoord = ToLatLng(GridCells(i).Square.Centroid.Coordinate)
            lines.Add(String.Format(CultureInfo.InvariantCulture, "{0:R},{1:R},{2:R}", centre.X, centre.Y, GridCells(i).CellValue))
        Next
        File.WriteAllLines(Path.ChangeExtension(filename, "gdv"), lines)
    End Sub

End Class
