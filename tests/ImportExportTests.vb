Imports System.IO
Imports System.Windows.Forms
Imports System.Xml.Linq
Imports Newtonsoft.Json.Linq
Imports Patchwork.Libraries.PWXML.Win32

''' <summary>
''' Imports and exports against the WebTrack stand-in, through the program's own helpers as the
''' import forms, the job toolbar and the export wizards call them. Each test has a customer, farm
''' and field of its own, selected as in the tree, and a data folder of its own.
''' </summary>
<Collection("WebTrack")>
Public Class ImportExportTests

    ''' <summary>
    ''' A field of about 1.5 ha: 0.001° of latitude by 0.002° of longitude at 52° N.
    ''' </summary>
    Private Shared ReadOnly Corners As Double(,) = {{-1.0, 52.0}, {-1.0, 52.001}, {-0.998, 52.001}, {-0.998, 52.0}}
    Private Const FieldName As String = "North Field"

    Private ReadOnly customer As Customer
    Private ReadOnly farm As Farm
    Private ReadOnly field As Field
    Private ReadOnly work As String

    Public Sub New(webTrack As WebTrackFixture)
        webTrack.SignIn()
        FileHelper.DataFolder = Path.Combine(Path.GetTempPath(), "ImportExportTest" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        SetupProgramDirectories()
        work = FileHelper.DataFolder

        Dim customerGuid As String = CustomerInfoWS.AddCustomerWithExternalId("Import Test " & Guid.NewGuid().ToString("N"), "").data.CustomerGuid
        Dim farmGuid As String = FarmInfoWS.AddFarmWithExternalId(customerGuid, "Home Farm", "").data.FarmGuid
        BBCoreWSHelper.AddField(farmGuid, FieldName)
        BBCoreWSHelper.UpdateListOfCustomersFaster()
        BBCoreWSHelper.UpdateListOfFarmsFaster(customerGuid)
        BBCoreWSHelper.UpdateListOfFieldsFaster(customerGuid, farmGuid)
        customer = CustomerData.GetCustomerFromGuid(customerGuid)
        farm = customer.Farms.Single()
        field = farm.Fields.Single()
        CustomerStore.SetState(New CustomerAction(CustomerActionType.UPDATE_SELECTED_FIELD, New CustomerPayload(customer, farm, field)))
    End Sub

    ''' <summary>
    ''' A shape file of polygons (with its .dbf holding a RATE column) in the work folder.
    ''' </summary>
    Private Function WriteShapeFile(name As String, polygons As List(Of Double(,)), rates As Double()) As String
        Dim shape As New PWShape(1000, ShapeLibarary.ShapeType.POLYGON, 0, 0, 0, 0, 0, 0, 0, 0)
        Dim table As New PWDBase(3, 2024, 1, 1)
        table.AddDBFField("RATE", FieldType.Numeric, 8, 1)
        For i As Integer = 0 To polygons.Count - 1
            shape.AddPolygonObject(0, 0, 0, 0)
            shape.AddPWShapeRecord(i + 1, ShapeLibarary.ShapeType.POLYGON)
            For corner As Integer = 0 To polygons(i).GetLength(0) - 1
                shape.AddPointToPolygonObject(i, polygons(i)(corner, 0), polygons(i)(corner, 1))
            Next
            table.SetRecordValueForColumnForNumber(0, table.AddDBFRecord(), rates(i).ToString(), 8)
        Next
        Dim filename As String = work & name & ".shp"
        shape.WriteShapeFile(filename)
        shape.WriteShxFile(Path.ChangeExtension(filename, "shx"))
        table.DBFWriteFile(Path.ChangeExtension(filename, "dbf"))
        Return filename
    End Function

    ''' <summary>
    ''' The field's jobs of one type, as the job list loads them.
    ''' </summary>
    Private Function JobsOfType(operationTypeId As Integer) As List(Of Job)
        BBCoreWSHelper.GetListOfJobs(field.Guid)
        Return CustomerData.Jobs.FindAll(Function(job) job.OperationTypeId = operationTypeId)
    End Function

    ''' <summary>
    ''' The field's boundary, imported from a shape file by the shape import wizard and fetched into
    ''' local storage; returns its job file's name.
    ''' </summary>
    Private Function ImportBoundary() As String
        ShapeImportHelper.ImportBoundary(WriteShapeFile("boundary", New List(Of Double(,)) From {Corners}, {0}))
        Dim filename As String = JobsOfType(0).Single().XMLFilename
        Assert.True(WebSync.CheckLocalFileAndDownload(filename, False))
        Return filename
    End Function

    <Fact>
    Public Sub CsvBoundaryIsUploadedAndProcessedIntoAJobOfItsField()
        Dim csv As String = work & "boundary.csv"
        File.WriteAllLines(csv, {"Point,Latitude,Longitude", "1,52.000,-1.000", "2,52.001,-1.000", "3,52.001,-0.998", "4,52.000,-0.998"})
        Assert.True(CSVData.ImportCSVData(csv))
        ImportHelper.CsvPWXML = CSVData.ConvertCSVDataToBoundaryPwxml()

        ' In frmImportCSVData a field chosen under one farm is dropped when another farm, here one
        ' without fields, is picked.
        FarmInfoWS.AddFarmWithExternalId(customer.Guid, "Empty Farm", "")
        BBCoreWSHelper.UpdateListOfFarmsFaster(customer.Guid)
        Using form As New frmImportCSVData
            form.Show()
            Find(Of ComboBox)(form, "drpCustomers").SelectedIndex = CustomerData.GetCustomerIndexFromGuid(customer.Guid) + 1
            Dim farms As ComboBox = Find(Of ComboBox)(form, "drpFarms")
            farms.SelectedIndex = farms.Items.IndexOf(farm.Name)
            Find(Of ComboBox)(form, "drpFields").SelectedIndex = 1
            farms.SelectedIndex = farms.Items.IndexOf("Empty Farm")
            Assert.Equal(-1, form.SelectedField)
        End Using

        ' As frmImportCSVData's Import button does once a field is chosen.
        ImportHelper.CsvPWXML.PWXMLHeader.CustomerName = customer.CompanyName
        ImportHelper.CsvPWXML.PWXMLHeader.FarmName = farm.Name
        ImportHelper.CsvPWXML.PWXMLHeader.FieldName = field.Name
        Dim xmlFilename As String = ImportHelper.CsvPWXML.CreateXMLFileNameOnly()
        ImportHelper.CsvPWXML.WriteXMLDataToDisk(FileHelper.TempFolder & xmlFilename, "converter program", True, "WT3")
        BBCoreWSHelper.UploadFileToInbox(FileHelper.TempFolder & xmlFilename, xmlFilename)
        BBCoreWSHelper.ProcessInbox(True)

        Dim boundary As Job = JobsOfType(0).Single()
        Assert.Equal(1.5, boundary.JobSize, 1)
        Assert.True(WebSync.CheckLocalFileAndDownload(boundary.XMLFilename, False))
        Dim job As New PWXML
        Assert.True(job.LoadXMLFile(FileHelper.LocalStorage & boundary.XMLFilename))
        job.ReadBoundaryJob()
        Assert.Equal(4, job.PWXMLPointCount)
        Assert.Equal(-0.998, job.PWXMLPoints(2).Longitude)
    End Sub

    <Fact>
    Public Sub CsvFileWithoutPositionColumnsIsRefused()
        Dim csv As String = work & "samples.csv"
        File.WriteAllLines(csv, {"Sample,Northing,Easting", "1,240000,330000"})
        Assert.False(CSVData.ImportCSVData(csv))
    End Sub

    <Fact>
    Public Sub ShapeBoundaryIsImportedForTheSelectedField()
        ImportBoundary()
        Assert.Equal(1.5, JobsOfType(0).Single().JobSize, 1)
    End Sub

    <Fact>
    Public Sub ShapeYieldPotentialRatesComeFromTheColumnPicked()
        ' A label column before the rates.
        Dim shape As New PWShape(1000, ShapeLibarary.ShapeType.POLYGON, 0, 0, 0, 0, 0, 0, 0, 0)
        Dim table As New PWDBase(3, 2024, 1, 1)
        table.AddDBFField("ZONE", FieldType.Charactor, 10, 0)
        table.AddDBFField("RATE", FieldType.Numeric, 8, 1)
        Dim zones As New List(Of Double(,)) From {New Double(,) {{-1.0, 52.0}, {-1.0, 52.001}, {-0.999, 52.001}, {-0.999, 52.0}}, New Double(,) {{-0.999, 52.0}, {-0.999, 52.001}, {-0.998, 52.001}, {-0.998, 52.0}}}
        For i As Integer = 0 To 1
            shape.AddPolygonObject(0, 0, 0, 0)
            shape.AddPWShapeRecord(i + 1, ShapeLibarary.ShapeType.POLYGON)
            For corner As Integer = 0 To 3
                shape.AddPointToPolygonObject(i, zones(i)(corner, 0), zones(i)(corner, 1))
            Next
            Dim record As Integer = table.AddDBFRecord()
            table.SetRecordValueForColumnForText(0, record, "Zone " & i, 10)
            table.SetRecordValueForColumnForNumber(1, record, (120 - 40 * i).ToString(), 8)
        Next
        shape.WriteShapeFile(work & "zones.shp")
        shape.WriteShxFile(work & "zones.shx")
        table.DBFWriteFile(work & "zones.dbf")

        ' As File > Import Shape Boundary reads the file before it shows the dialog.
        ImportHelper.ShapeObject = New PWShape
        ImportHelper.DBaseObject = New PWDBase
        ImportHelper.ShapeObject.ReadShapeFile(work & "zones.shp")
        ImportHelper.DBaseObject.DBFReadFile(work & "zones.dbf")
        ImportHelper.SelectedFilename = work & "zones.shp"
        Using form As New frmImportShapeBoundaryPolygons, closer As New Timer With {.Interval = 50}
            form.Show()
            Find(Of ComboBox)(form, "drpCustomers").SelectedIndex = CustomerData.GetCustomerIndexFromGuid(customer.Guid) + 1
            Find(Of ComboBox)(form, "drpFarms").SelectedIndex = 1
            Find(Of ComboBox)(form, "drpFields").SelectedIndex = 1
            Find(Of ComboBox)(form, "drpDataTypes").SelectedIndex = 3
            Find(Of ComboBox)(form, "drpColumn1").SelectedIndex = 1
            ' Closes the "Import complete" message.
            AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(open) open.Modal).ToList().ForEach(Sub(message) message.Close())
            closer.Start()
            Find(Of Button)(form, "btnConvertAndUpload").PerformClick()
        End Using

        Dim filename As String = JobsOfType(7).Single().XMLFilename
        Assert.True(WebSync.CheckLocalFileAndDownload(filename, False))
        Dim job As New PWXML
        Assert.True(job.LoadXMLFile(FileHelper.LocalStorage & filename))
        job.ReadVRTPolyJob()
        Assert.Equal({120.0, 80.0}, job.PWXMLPolyVRTPolygons.Select(Function(zone) CDbl(zone.Rates(0))))
    End Sub

    <Fact>
    Public Sub BoundaryJobIsExportedToShapeFilesAndKml()
        Dim filename As String = ImportBoundary()
        Dim outputFolder As String = work & "export" & Path.DirectorySeparatorChar
        Directory.CreateDirectory(outputFolder)

        ' As the job toolbar's shape and KML exports call them.
        ImportHelper.ConvertPWXMLToBoundaryShape(FileHelper.LocalStorage, filename, outputFolder)
        KMLHelper.ExportBoundaryAsKML(FileHelper.LocalStorage + "\" + filename, outputFolder + FieldName + "-boundary.kml", FieldName)

        Dim shape As New PWShape
        shape.ReadShapeFile(outputFolder & "NorthField-BoundaryJob.shp")
        Dim ring As List(Of PWShapePointType) = shape.PWShapePolygons.Single().PWShapePoints
        Assert.Equal(5, ring.Count)
        Assert.Contains(ring, Function(p) p.PWShapeX = Corners(2, 0) And p.PWShapeY = Corners(2, 1))
        Dim table As New PWDBase
        table.DBFReadFile(outputFolder & "NorthField-BoundaryJob.dbf")
        Assert.Equal(FieldName, table.DBFRecords.Single().DBFRecordField(1).Trim())

        Dim kml As XDocument = XDocument.Load(outputFolder & FieldName & "-boundary.kml")
        Dim coordinates As String() = kml.Descendants().Single(Function(e) e.Name.LocalName = "coordinates").Value.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal(5, coordinates.Length)
        Assert.Equal({-0.998, 52.001, 0}, coordinates(2).Split(","c).Select(Function(v) Double.Parse(v, Globalization.CultureInfo.InvariantCulture)).ToArray())
    End Sub

    <Fact>
    Public Sub IsoXmlTaskDataIsWrittenForAVrtJob()
        Dim boundaryFilename As String = ImportBoundary()
        ' Two rate zones side by side: 120 kg/ha in the west half, 80 in the east.
        Dim west As Double(,) = {{-1.0, 52.0}, {-1.0, 52.001}, {-0.999, 52.001}, {-0.999, 52.0}}
        Dim east As Double(,) = {{-0.999, 52.0}, {-0.999, 52.001}, {-0.998, 52.001}, {-0.998, 52.0}}
        ShapeImportHelper.ImportVRTFile(WriteShapeFile("rates", New List(Of Double(,)) From {west, east}, {120, 80}), 0)
        Dim vrtFilename As String = JobsOfType(7).Single().XMLFilename
        ' The map is the year 1 TSP recommendation of a sample plan's P results.
        Dim samples As New PWShape(1000, ShapeLibarary.ShapeType.POINTZ, 0, 0, 0, 0, 0, 0, 0, 0)
        samples.AddPointObject(-0.9995, 52.0005, 0, 0, 0, 0)
        samples.AddPWShapeRecord(1, ShapeLibarary.ShapeType.POINTZ)
        samples.WriteShapeFile(work & "samples.shp")
        samples.WriteShxFile(work & "samples.shx")
        ShapeImportHelper.ImportSampleJob(work & "samples.shp")
        BBCoreWSHelper.GetListOfSamplePlans(field.Guid)
        BBCoreWSHelper.AddPKMgSummaryRecord(CustomerData.SamplePlans.Single().JobId, "", vrtFilename, "", "", "", 1.5, Today, "TSP", 10, 30, 20, 150, 0, 0, 0, "", "P")

        ' As ISOXMLExportSelectFields' Export button does for a template of TSP year 1 with the
        ' boundary and grid type 1.
        Dim records As DataExchangeImportExportWS.ISOXMLExportDTO() = ISOXMLExportHelperWS.GetListOfJobsToExport(New List(Of String) From {field.Guid})
        Dim record As DataExchangeImportExportWS.ISOXMLExportDTO = records.Single()
        Assert.Equal(boundaryFilename, record.FieldBoundaryFilename)
        Assert.Equal(vrtFilename, record.TSP.Year1FileName)
        Assert.Equal("", record.MOP.Year1FileName)
        WebSync.CheckLocalFileAndDownload(record.TSP.Year1FileName, False)
        Dim outputFolder As String = work & "iso"
        Directory.CreateDirectory(outputFolder)
        ISOXMLHelper.ConvertPWXMLVRTToISOXMLTaskDataFile(outputFolder + "\", New List(Of ISOVRTandBoundary) From {
            New ISOVRTandBoundary(FileHelper.LocalStorage & record.FieldBoundaryFilename, FileHelper.LocalStorage & record.TSP.Year1FileName)}, 1, 100, True, False, farm.Name)

        Dim taskData As XElement = XElement.Load(Path.Combine(outputFolder, "TASKDATA", "TASKDATA.XML"))
        Assert.Equal(5, taskData.Element("PFD").Descendants("PNT").Count())
        Dim task As XElement = taskData.Element("TSK")
        Assert.Equal({"0", "8000", "12000"}, task.Elements("TZN").Select(Function(zone) zone.Element("PDV").Attribute("B").Value).ToArray())
        Dim grid As XElement = task.Element("GRD")
        Dim cells() As Byte = File.ReadAllBytes(Path.Combine(outputFolder, "TASKDATA", grid.Attribute("G").Value & ".BIN"))
        Assert.Equal(CInt(grid.Attribute("E")) * CInt(grid.Attribute("F")), cells.Length)
        ' The south-west cell lies in the west zone (120) and the last cell of the first row in
        ' the east zone (80).
        Assert.Equal(2, cells(0))
        Assert.Equal(1, cells(CInt(grid.Attribute("E")) - 1))
        Assert.True(File.Exists(Path.Combine(outputFolder, "Home Farm.zip")))
    End Sub

    <Fact>
    Public Sub RhizaExportConvertsAJobToGeoJsonAndUploadsIt()
        Dim filename As String = ImportBoundary()
        Dim jsonFilename As String = "boundary.json"
        ' An FTP site of this test's own, holding the folder the export is sent to. FTPAxService
        ' keeps one connection for the whole program, so the upload goes through the FTPClient it
        ' sends each file with.
        Dim site As String = work & "ftpsite"
        Directory.CreateDirectory(site & FTPAxService.GetAxRemoteFolder())
        Environment.SetEnvironmentVariable("FTP_SITE_FOLDER", site)

        ' As RhizaExport's Export button does for each job.
        Assert.True(PWXMLToGeoJson.ExportPWXMLToGeoJson(FileHelper.LocalStorage & filename, FileHelper.ExportFolder & jsonFilename, New Date(2024, 3, 1)))
        Dim ftp As New FTPClient
        Assert.True(ftp.Connect(BuildConfig.AxIP, BuildConfig.AxUser, BuildConfig.AxPWD))
        Assert.True(ftp.PutFile(FTPAxService.GetAxRemoteFolder(), jsonFilename, FileHelper.ExportFolder & jsonFilename))

        Dim geoJson As JObject = JObject.Parse(File.ReadAllText(site & FTPAxService.GetAxRemoteFolder() & jsonFilename))
        Assert.Equal(New Date(2024, 3, 1), geoJson("scanDate").ToObject(Of Date)())
        Dim ring As JArray = geoJson("features").Single()("geometry")("coordinates")(0)
        Assert.Equal(5, ring.Count)
        Assert.Equal(ring.First.ToString(), ring.Last.ToString())
    End Sub

End Class
