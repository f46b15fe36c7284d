' Stand-in for the maker's shape-file class in Patchwork.Libraries.PWXML.Win32: reads polygon and
' point .shp files and writes polygon and PointZ .shp/.shx files, handing on to
' NetTopologySuite.IO.Esri.Shapefile. Written from the program's callers (MapBase,
' ShapeImportHelper, ShapeExportHelper, the shape import forms).
Imports System.IO
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.IO.Esri
Imports NetTopologySuite.IO.Esri.Shapefiles.Readers
Imports NetTopologySuite.IO.Esri.Shp
Imports NetTopologySuite.IO.Esri.Shp.Writers

Namespace Patchwork.Libraries.PWXML.Win32

    Public Class ShapeLibarary
        ''' <summary>The shape types the program writes, by their shape-file codes.</summary>
        Public Enum ShapeType
            POLYGON = 5
            POINTZ = 11
        End Enum
    End Class

    Public Class PWShapeHeaderType
        Public PWShapeType As ShapeLibarary.ShapeType = ShapeLibarary.ShapeType.POLYGON
        Public PWShapeMinX As Double
        Public PWShapeMinY As Double
        Public PWShapeMaxX As Double
        Public PWShapeMaxY As Double
    End Class

    Public Class PWShapePointType
        Public PWShapeX As Double
        Public PWShapeY As Double
    End Class

    ''' <summary>
    ''' One polygon record: the points of all its rings in file order, and the index where each
    ''' ring (part) starts.
    ''' </summary>
    Public Class PWShapePolygonType
        Public PWShapeNumParts As Integer
        Public PWShapeParts As New List(Of Integer)
        Public PWShapePoints As New List(Of PWShapePointType)
    End Class

    ''' <summary>
    ''' A shape file in memory. Reading fills PWShapePolygons (polygon files) or PWShapePoints
    ''' (point files) in record order, so record i pairs with row i of the .dbf. Writing takes one
    ''' object per AddPWShapeRecord, in order.
    ''' </summary>
    Public Class PWShape
        Public PWShapeHeader As New PWShapeHeaderType
        Public PWShapePolygons As New List(Of PWShapePolygonType)
        Public PWShapePoints As New List(Of PWShapePointType)
        Private ReadOnly Records As New List(Of ShapeLibarary.ShapeType)

        Public Sub New()
        End Sub

        ''' <summary>
        ''' A new file of one shape type. Version is the shape-file version (1000); the Z and M
        ''' ranges are worked out from the shapes on writing.
        ''' </summary>
        Public Sub New(ByVal Version As Integer, ByVal ShapeType As ShapeLibarary.ShapeType, ByVal XMin As Double, ByVal YMin As Double, ByVal XMax As Double, ByVal YMax As Double,
                       ByVal ZMin As Double, ByVal ZMax As Double, ByVal MMin As Double, ByVal MMax As Double)
            PWShapeHeader.PWShapeType = ShapeType
            PWShapeHeader.PWShapeMinX = XMin
            PWShapeHeader.PWShapeMinY = YMin
            PWShapeHeader.PWShapeMaxX = XMax
            PWShapeHeader.PWShapeMaxY = YMax
        End Sub

        Public Sub ReadShapeFile(ByVal Filename As String)
            PWShapePolygons.Clear()
            PWShapePoints.Clear()
            Using stream As FileStream = File.OpenRead(Filename), reader As Readers.ShpReader = Shp.OpenRead(stream, New ShapefileReaderOptions())
                PWShapeHeader.PWShapeMinX = reader.BoundingBox.MinX
                PWShapeHeader.PWShapeMinY = reader.BoundingBox.MinY
                PWShapeHeader.PWShapeMaxX = reader.BoundingBox.MaxX
                PWShapeHeader.PWShapeMaxY = reader.BoundingBox.MaxY
                While reader.Read()
                    Dim shape As Geometry = reader.Geometry
                    If TypeOf shape Is Polygon OrElse TypeOf shape Is MultiPolygon Then
                        PWShapeHeader.PWShapeType = ShapeLibarary.ShapeType.POLYGON
                        Dim record As New PWShapePolygonType
                        For n As Integer = 0 To shape.NumGeometries - 1
                            Dim part As Polygon = DirectCast(shape.GetGeometryN(n), Polygon)
                            If part.IsEmpty Then Continue For
                            AddRing(record, part.ExteriorRing)
                            For Each hole In part.InteriorRings
                                AddRing(record, hole)
                            Next
                        Next
                        PWShapePolygons.Add(record)
                    ElseIf TypeOf shape Is Point OrElse TypeOf shape Is MultiPoint Then
                        PWShapeHeader.PWShapeType = ShapeLibarary.ShapeType.POINTZ
                        For Each c In shape.Coordinates
                            PWShapePoints.Add(New PWShapePointType With {.PWShapeX = c.X, .PWShapeY = c.Y})
                        Next
                    End If
                End While
            End Using
        End Sub

        Private Shared Sub AddRing(ByVal Record As PWShapePolygonType, ByVal Ring As LineString)
            Record.PWShapeParts.Add(Record.PWShapePoints.Count)
            Record.PWShapeNumParts += 1
            For Each c In Ring.Coordinates
                Record.PWShapePoints.Add(New PWShapePointType With {.PWShapeX = c.X, .PWShapeY = c.Y})
            Next
        End Sub

        ''' <summary>
        ''' Starts a new polygon; its bounding box is worked out from its points on writing.
        ''' </summary>
        Public Sub AddPolygonObject(ByVal XMin As Double, ByVal YMin As Double, ByVal XMax As Double, ByVal YMax As Double)
            Dim record As New PWShapePolygonType With {.PWShapeNumParts = 1}
            record.PWShapeParts.Add(0)
            PWShapePolygons.Add(record)
        End Sub

        Public Sub AddPointToPolygonObject(ByVal PolygonIndex As Integer, ByVal X As Double, ByVal Y As Double)
            PWShapePolygons(PolygonIndex).PWShapePoints.Add(New PWShapePointType With {.PWShapeX = X, .PWShapeY = Y})
        End Sub

        ''' <summary>
        ''' Adds a point; the file's bounding box passed with it is worked out again on writing.
        ''' </summary>
        Public Sub AddPointObject(ByVal X As Double, ByVal Y As Double, ByVal XMin As Double, ByVal YMin As Double, ByVal XMax As Double, ByVal YMax As Double)
            PWShapePoints.Add(New PWShapePointType With {.PWShapeX = X, .PWShapeY = Y})
        End Sub

        ''' <summary>
        ''' Adds record RecordNumber (1-based, in order) holding the next object of its type.
        ''' </summary>
        Public Sub AddPWShapeRecord(ByVal RecordNumber As Integer, ByVal ShapeType As ShapeLibarary.ShapeType)
            Records.Add(ShapeType)
        End Sub

        Public Sub WriteShapeFile(ByVal Filename As String)
            WriteFiles(Filename, Nothing)
        End Sub

        Public Sub WriteShxFile(ByVal Filename As String)
            WriteFiles(Nothing, Filename)
        End Sub

        ''' <summary>
        ''' Writes the records to the .shp, the .shx or both (Nothing leaves one out).
        ''' </summary>
        Private Sub WriteFiles(ByVal ShpFilename As String, ByVal ShxFilename As String)
            Dim factory As New GeometryFactory()
            Using shp As Stream = If(ShpFilename Is Nothing, New MemoryStream(), File.Create(ShpFilename)),
                  shx As Stream = If(ShxFilename Is Nothing, New MemoryStream(), File.Create(ShxFilename))
                If PWShapeHeader.PWShapeType = ShapeLibarary.ShapeType.POINTZ Then
                    Using writer As New ShpPointWriter(shp, shx, NetTopologySuite.IO.Esri.ShapeType.PointZM)
                        Dim nextPoint As Integer = 0
                        For Each record In Records.Where(Function(r) r = ShapeLibarary.ShapeType.POINTZ)
                            Dim p As PWShapePointType = PWShapePoints(nextPoint)
                            writer.Geometry = factory.CreatePoint(New CoordinateZM(p.PWShapeX, p.PWShapeY, 0, 0))
                            writer.Write()
                            nextPoint += 1
                        Next
                    End Using
                Else
                    Using writer As New ShpPolygonWriter(shp, shx, NetTopologySuite.IO.Esri.ShapeType.Polygon)
                        Dim nextPolygon As Integer = 0
                        For Each record In Records.Where(Function(r) r = ShapeLibarary.ShapeType.POLYGON)
                            Dim coords As List(Of Coordinate) = PWShapePolygons(nextPolygon).PWShapePoints.Select(Function(p) New Coordinate(p.PWShapeX, p.PWShapeY)).ToList()
                            If Not coords(0).Equals2D(coords(coords.Count - 1)) Then coords.Add(coords(0).Copy())
                            writer.Geometry = factory.CreateMultiPolygon({factory.CreatePolygon(coords.ToArray())})
                            writer.Write()
                            nextPolygon += 1
                        Next
                    End Using
                End If
            End Using
        End Sub

    End Class

End Namespace
