''' <summary>
''' The grid of positions of the surface map: NumRows rows of NumCols cells, GridPoints(row).Cell(col),
''' each with its position and whether it lies inside the field boundary.
''' </summary>
Public Class SurfaceMapHelper

    Public Shared NumCols As Integer
    Public Shared NumRows As Integer
    Public Shared GridPoints() As SurfaceGridRow = {}

    Public Class SurfaceGridRow
        Public Cell() As SurfaceGridCell = {}
    End Class

    ''' <summary>
    ''' GpsX is longitude and GpsY latitude.
    ''' </summary>
    Public Class SurfaceGridCell
        Public GpsX As Double
        Public GpsY As Double
        Public InBoundary As Boolean
    End Class

    ''' <summary>
    ''' Lays the grid over CustomerData.CurrentBoundary, a cell every GridSize metres on the UTM
    ''' grid from half a step outside its extents, as NewPointJob's grids run: row 0 along the
    ''' north, column 0 along the west, each cell marked by whether it lies inside the boundary.
    ''' </summary>
    Public Shared Sub BuildGrid(ByVal GridSize As Double)
        CustomerData.CalcExtentsOfCurrentBoundaryInGridCoords()
        NumCols = CInt(Math.Floor((CustomerData.BoundaryGridMaxX - CustomerData.BoundaryGridMinX) / GridSize)) + 2
        NumRows = CInt(Math.Floor((CustomerData.BoundaryGridMaxY - CustomerData.BoundaryGridMinY) / GridSize)) + 2

        ReDim GridPoints(NumRows - 1)
        For row As Integer = 0 To NumRows - 1
            GridPoints(row) = New SurfaceGridRow
            ReDim GridPoints(row).Cell(NumCols - 1)
            For col As Integer = 0 To NumCols - 1
                Dim gridx As Double = CustomerData.BoundaryGridMinX - GridSize / 2 + col * GridSize
                Dim gridy As Double = CustomerData.BoundaryGridMaxY + GridSize / 2 - row * GridSize
                Dim cell As New SurfaceGridCell
                GPSHelper.ConvertMapToGPS(gridx, gridy, cell.GpsX, cell.GpsY)
                cell.InBoundary = CustomerData.InBoundaryPolygon(gridx, gridy)
                GridPoints(row).Cell(col) = cell
            Next
        Next
    End Sub

End Class
