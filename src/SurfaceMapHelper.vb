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

End Class
