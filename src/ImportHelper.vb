Imports BlackBoxCore.DataExchangeImportExportWS
Imports Patchwork.Libraries.PWXML.Win32

''' <summary>
''' What the import forms share: the chosen file and what was read from it (a converted CSV file,
''' or a shape file with its .dbf), set by the File > Import menu before the form opens. Also the
''' job toolbar's shape exports, each writing one job (read from folder) as a .shp, .shx and .dbf
''' set into outputFolder, which ends with a path separator. The sets are named after the job's
''' field without spaces: "-BoundaryJob", "-pointjob", "-ZoneMap" and "-VRT". The John Deere
''' exports write their .dbf in John Deere's form.
''' </summary>
Public Class ImportHelper

    Public Shared SelectedFilename As String
    Public Shared CsvPWXML As PWXML
    Public Shared ShapeObject As PWShape
    Public Shared DBaseObject As PWDBase

    Public Shared Sub ConvertPWXMLToBoundaryShape(ByVal folder As String, ByVal filename As String, ByVal outputFolder As String)
        ExportJobAsShape(folder, filename, outputFolder, New ShapeExportTemplate With {.ExportBoundary = True}, Sub(field) field.FieldBoundaryFilename = filename)
    End Sub

    Public Shared Sub ConvertPWXMLToBoundaryJDShape(ByVal folder As String, ByVal filename As String, ByVal outputFolder As String)
        ExportJobAsShape(folder, filename, outputFolder, New ShapeExportTemplate With {.ExportBoundary = True, .OptionJohnDeereFormat = True}, Sub(field) field.FieldBoundaryFilename = filename)
    End Sub

    Public Shared Sub ConvertPWXMLToSoilSampleShape(ByVal folder As String, ByVal filename As String, ByVal outputFolder As String)
        ExportJobAsShape(folder, filename, outputFolder, New ShapeExportTemplate With {.ExportSamples = True}, Sub(field) field.SampleFilename = filename)
    End Sub

    Public Shared Sub ConvertPWXMLToZoneMapShape(ByVal folder As String, ByVal filename As String, ByVal outputFolder As String)
        ExportJobAsShape(folder, filename, outputFolder, New ShapeExportTemplate With {.ExportZoneMaps = True}, Sub(field) field.ZoneMapFilename = filename)
    End Sub

    ''' <summary>
    ''' Exports the job as the farm-wide shape export does for one field of its own (job files are
    ''' read from the local storage folder, where the job toolbar's folder points).
    ''' </summary>
    Private Shared Sub ExportJobAsShape(ByVal folder As String, ByVal filename As String, ByVal outputFolder As String, ByVal template As ShapeExportTemplate, ByVal setJobFile As Action(Of ShapeExportDTO))
        Dim job As New PWXML
        If Not job.LoadXMLFile(folder & filename) Then Return
        job.ReadXMLHeaderRecord()
        Dim field As New ShapeExportDTO With {.FieldName = job.PWXMLHeader.FieldName}
        setJobFile(field)
        ShapeExportHelper.ExportShapeForFarm({field}, outputFolder, template, Nothing)
    End Sub

    Public Shared Sub ConvertPWXMLToVRTShape(ByVal folder As String, ByVal filename As String, ByVal outputFolder As String)
        ExportVRTAsShape(folder & filename, outputFolder, False)
    End Sub

    Public Shared Sub ConvertPWXMLToVRTJDShape(ByVal folder As String, ByVal filename As String, ByVal outputFolder As String)
        ExportVRTAsShape(folder & filename, outputFolder, True)
    End Sub

    ''' <summary>
    ''' One polygon per rate polygon of the map; the .dbf holds its number (ID) and its rate in a
    ''' column named after the map's rate column.
    ''' </summary>
    Private Shared Sub ExportVRTAsShape(ByVal xmlFilename As String, ByVal outputFolder As String, ByVal johnDeereFormat As Boolean)
        Dim job As New PWXML
        If Not job.LoadXMLFile(xmlFilename) Then Return
        job.ReadVRTPolyJob()
        job.CalcSquareExtents()

        Dim dbaseFile As New PWDBase(3, Now.Year, Now.Month, Now.Day)
        dbaseFile.AddDBFField("ID", FieldType.Numeric, 5, 1)
        dbaseFile.AddDBFField(If(job.PWXMLPolyVRTRateColumnNames(0) = "", "RATE", job.PWXMLPolyVRTRateColumnNames(0)), FieldType.Numeric, 8, 1)
        Dim shapeFile As New PWShape(1000, ShapeLibarary.ShapeType.POLYGON, job.PWXMLHeader.MinX, job.PWXMLHeader.MinY, job.PWXMLHeader.MaxX, job.PWXMLHeader.MaxY, 0, 0, 0, 0)

        For polygon As Integer = 0 To job.PWXMLPolyVRTPolygonsCount - 1
            Dim vrt As PWXMLPolyVRTPoly = job.PWXMLPolyVRTPolygons(polygon)
            Dim points = vrt.Points.Take(vrt.PointsCount)
            shapeFile.AddPolygonObject(points.Min(Function(p) p.Longitude), points.Min(Function(p) p.Latitude), points.Max(Function(p) p.Longitude), points.Max(Function(p) p.Latitude))
            shapeFile.AddPWShapeRecord(polygon + 1, ShapeLibarary.ShapeType.POLYGON)
            For Each point In points
                shapeFile.AddPointToPolygonObject(polygon, point.Longitude, point.Latitude)
            Next
            Dim record As Integer = dbaseFile.AddDBFRecord()
            dbaseFile.SetRecordValueForColumnForNumber(0, record, polygon.ToString("0.0"), 5)
            dbaseFile.SetRecordValueForColumnForNumber(1, record, vrt.Rates(0).ToString("0.0"), 8)
        Next

        Dim name As String = outputFolder & job.PWXMLHeader.FieldName.Replace(" ", "") & "-VRT"
        shapeFile.WriteShapeFile(name & ".shp")
        shapeFile.WriteShxFile(name & ".shx")
        If johnDeereFormat Then
            dbaseFile.DBFWriteJohnDeereFile(name & ".dbf")
        Else
            dbaseFile.DBFWriteFile(name & ".dbf")
        End If
    End Sub

End Class
