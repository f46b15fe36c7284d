' Converts a shapefile into a job XML document for the customer, farm and field currently selected
' in CustomerStore; some imports also use the matching .dbf attribute table. Each import writes
' the XML to the temp folder, uploads it to the server inbox, asks the server to process the
' inbox, and then deletes the local copy. The public imports fill the same header fields. They
' differ in operation type and in how geometry and attribute values become boundary points, zone
' polygons, rate polygons or point values. ImportMultiFieldBoundary instead finds or creates one
' field per polygon by name and sends each polygon through AddMultiBoundaryFile. ImportVRTFile
' depends on shared ImportShapeHelper color and rate state, which BuildVRTLegend reads after it
' has been prepared.
Imports Patchwork.Libraries.PWXML.Win32

Public Class ShapeImportHelper

    ''' <summary>
    ''' Sends only the first polygon of the shapefile, as a boundary for the selected field; further
    ''' polygons are ignored. Customer, farm and field must all be selected, because the header
    ''' reads members of each, and the shapefile must hold at least one polygon for the index 0
    ''' below.
    ''' </summary>
    Public Shared Sub ImportBoundary(ByVal shapefilename As String)


        Dim xmlFileName As String = ""
        Dim xmlFileFullPath As String = ""
        Dim shapefile As New PWShape
        Dim p As New PWDBase 'database file

        'read in the shape file
        shapefile.ReadShapeFile(shapefilename)

        'create the xml file using current information
        Dim selectedCustomer As Customer = CustomerStore.GetState().selectedCustomer
        Dim selectedFarm As Farm = CustomerStore.GetState().selectedFarm
        Dim selectedField As Field = CustomerStore.GetState().selectedField
        Dim xml As New PWXML

        ' Every header identity value comes from the current selection, not from the shapefile, so
        ' the import always lands on whatever field is selected when this runs.
        xml.PWXMLHeader.CustomerId = selectedCustomer.Guid.ToString()
        xml.PWXMLHeader.CustomerName = selectedCustomer.CompanyName
        xml.PWXMLHeader.FarmId = selectedFarm.Guid
        xml.PWXMLHeader.FarmName = selectedFarm.Name
        xml.PWXMLHeader.FieldId = selectedField.Guid
        xml.PWXMLHeader.FieldName = selectedField.Name
        ' The part field, operator, implement and vehicle are filled with -1 ids and empty names,
        ' since none of them is taken from the shapefile. Only the operator name is set, to
        ' "Import".
        xml.PWXMLHeader.PartFieldId = -1
        xml.PWXMLHeader.PartFieldName = ""
        xml.PWXMLHeader.OperatorId = -1
        xml.PWXMLHeader.OperatorName = "Import"
        xml.PWXMLHeader.ImplementId = -1
        xml.PWXMLHeader.ImplementName = ""
        xml.PWXMLHeader.VehicleId = -1
        xml.PWXMLHeader.VehicleName = ""
        xml.PWXMLHeader.Units = 1
        xml.PWXMLHeader.Country = 0
        ' Start and end are both taken from the current time, so the job has no duration.
        xml.PWXMLHeader.StartOfJob = xml.ConvertNowToISODateandTime()
        xml.PWXMLHeader.EndOfJob = xml.ConvertNowToISODateandTime()
        ' This 0 is only a starting value; it is replaced after the points are added, once an area
        ' can be computed.
        xml.PWXMLHeader.JobSizeHa = 0
        xml.PWXMLHeader.OptypeId = 0
        xml.PWXMLHeader.OpTypeName = "Boundary"


        ' Copies each vertex of polygon 0 in file order as X then Y. The six zeros and the empty
        ' string are the same for every point.
        For i As Integer = 0 To shapefile.PWShapePolygons(0).PWShapePoints.Count - 1
            xml.AddPointToJob(shapefile.PWShapePolygons(0).PWShapePoints(i).PWShapeX, shapefile.PWShapePolygons(0).PWShapePoints(i).PWShapeY, 0, 0, 0, 0, 0, 0, "")
        Next

        ' The area is computed from the points added above, so this must follow the loop. It is
        ' rounded to one decimal, e.g. 12.34 becomes 12.3.
        xml.PWXMLHeader.JobSizeHa = Math.Round(xml.CalcAreaOfPolygon(), 1)

        ' The generated file name is appended to TempFolder by plain concatenation, so TempFolder
        ' is expected to end with a path separator.
        xmlFileName = xml.CreateXMLFileNameOnly()
        xmlFileFullPath = FileHelper.TempFolder & xmlFileName
        xml.WriteXMLDataToDisk(xmlFileFullPath, "BBCore", True, "WT3")

        ' The upload must come before ProcessInbox, or processing would run without this file in
        ' the inbox. The temp copy is deleted only after both calls return.
        BBCoreWSHelper.UploadFileToInbox(xmlFileFullPath, xmlFileName)
        BBCoreWSHelper.ProcessInbox(True)

        '.xml file is uploaded to server and processed so we can delete the temp version of the file
        FileHelper.DeleteFile(xmlFileFullPath)

    End Sub

    ''' <summary>
    ''' Reads the shapefile and the .dbf with the same base name, pairing polygon i with record i.
    ''' The text in the selectedColumn of each record names the field to use. A field with that name
    ''' is reused, or created if none exists. Each polygon is then sent as its own boundary file,
    ''' and a progress window is shown throughout. Returns the customer that was selected at the
    ''' start.
    ''' </summary>
    Public Shared Function ImportMultiFieldBoundary(ByVal shapefilename As String, ByVal selectedColumn As Short) As Customer

        Dim shapefile As New PWShape
        Dim p As New PWDBase 'database file
        Dim selectedCustomer As Customer

        'read in the shape file
        shapefile.ReadShapeFile(shapefilename)

        'read database file
        p.DBFReadFile(System.IO.Path.ChangeExtension(shapefilename, "dbf"))

        'create the xml file using current information
        selectedCustomer = CustomerStore.GetState().selectedCustomer
        ' Only the customer and farm come from the store. The selected field is not used, because
        ' each polygon's field is chosen by name below.
        Dim selectedFarm As Farm = CustomerStore.GetState().selectedFarm

        frmStatus.UpdateProgressText("Importing files")
        ' The bar's count is the last polygon index, so the final SetProgressValue fills it: 5
        ' polygons give a count of 4 and values 0 to 4. CShort throws OverflowException when that
        ' index exceeds 32767.
        frmStatus.SetProgressBarCount(CShort(shapefile.PWShapePolygons.Count - 1))
        frmStatus.TopMost = True
        frmStatus.Show()
        ' DoEvents lets the status window paint before the loop below keeps the UI thread busy
        ' with web calls.
        Application.DoEvents()
        System.Threading.Thread.Sleep(10)

        ' Polygon i is paired with dbf record i, so both files must list their features in the
        ' same order.
        For i = 0 To shapefile.PWShapePolygons.Count - 1

            'get the field name from the selected database column
            Dim CustomerName As String = New Patchwork.Libraries.PWXML.Win32.PWXML().ValidateXMLString(p.DBFRecords.Item(i).DBFRecordField(selectedColumn).Replace(Chr(0), "").Trim())
            ' fieldId stays empty unless a new field is created below. CustomerName above holds
            ' the field name taken from record i, with NUL padding removed and trimmed before it
            ' is validated for XML.
            Dim fieldId As String = ""
            Dim selectedField As Field = Nothing

            'ensure that all webservice data is up to date!
            BBCoreWSHelper.UpdateListOfFieldsFaster(selectedCustomer.Guid, selectedFarm.Guid)

            'for potential duplicate field names an option should be created to test for duplicates
            'quick solution: always test if the name exists
            For Each _field In selectedFarm.Fields
                ' The loop does not stop at a match, so when several fields share the name, the
                ' last one in selectedFarm.Fields is used.
                If _field.Name = CustomerName Then
                    selectedField = _field
                End If
            Next

            'if field does not exist create a new one
            If selectedField Is Nothing Then
                ' AddField returns the new field's id. An empty result leaves selectedField as
                ' Nothing, so this polygon is skipped without error.
                fieldId = BBCoreWSHelper.AddField(selectedFarm.Guid, CustomerName)
                If Not fieldId = "" Then
                    ' The Field built here carries only the returned id and the name, which is all
                    ' that AddMultiBoundaryFile reads from it.
                    selectedField = New Field
                    selectedField.Guid = fieldId
                    selectedField.Name = CustomerName
                End If
            End If

            'add the boundary data
            If Not selectedField Is Nothing Then
                'update the selected field
                BBCoreWSHelper.UpdateListOfFieldsFaster(selectedCustomer.Guid, selectedFarm.Guid)
                'add the file
                AddMultiBoundaryFile(selectedCustomer, selectedFarm, selectedField, shapefile, CShort(i))
            End If

            ' Progress advances for every polygon, including those skipped because no field could
            ' be found or created.
            frmStatus.SetProgressValue(CShort(i))
        Next

        ' The status window is hidden only on normal completion; an exception in the loop leaves
        ' it shown.
        frmStatus.Hide()

        ' Returns the customer read at the start, not a fresh read of the store.
        Return selectedCustomer

    End Function

    ''' <summary>
    ''' Builds and sends a boundary file for one polygon, chosen by shapePolygonIndex, using the
    ''' farm and field passed in rather than the store's selection. The header matches
    ''' ImportBoundary except for the writer argument below.
    ''' </summary>
    Private Shared Sub AddMultiBoundaryFile(ByVal selectedCustomer As Customer, ByVal selectedFarm As Farm, ByVal selectedField As Field, ByVal shapefile As PWShape, ByVal shapePolygonIndex As Short)

        Dim xmlFileName As String = ""
        Dim xmlFileFullPath As String = ""

        'create the xml file using current information
        Dim xml As New PWXML
        xml.PWXMLHeader.CustomerId = selectedCustomer.Guid
        xml.PWXMLHeader.CustomerName = selectedCustomer.CompanyName
        xml.PWXMLHeader.FarmId = selectedFarm.Guid
        xml.PWXMLHeader.FarmName = selectedFarm.Name
        xml.PWXMLHeader.FieldId = selectedField.Guid
        xml.PWXMLHeader.FieldName = selectedField.Name
        xml.PWXMLHeader.PartFieldId = -1
        xml.PWXMLHeader.PartFieldName = ""
        xml.PWXMLHeader.OperatorId = -1
        xml.PWXMLHeader.OperatorName = "Import"
        xml.PWXMLHeader.ImplementId = -1
        xml.PWXMLHeader.ImplementName = ""
        xml.PWXMLHeader.VehicleId = -1
        xml.PWXMLHeader.VehicleName = ""
        xml.PWXMLHeader.Units = 1
        xml.PWXMLHeader.Country = 0
        xml.PWXMLHeader.StartOfJob = xml.ConvertNowToISODateandTime()
        xml.PWXMLHeader.EndOfJob = xml.ConvertNowToISODateandTime()
        xml.PWXMLHeader.OptypeId = 0
        xml.PWXMLHeader.OpTypeName = "Boundary"

        ' Copies the vertices of the chosen polygon in file order, X then Y, with the same fixed
        ' trailing arguments as ImportBoundary.
        For i As Integer = 0 To shapefile.PWShapePolygons(shapePolygonIndex).PWShapePoints.Count - 1
            xml.AddPointToJob(shapefile.PWShapePolygons(shapePolygonIndex).PWShapePoints(i).PWShapeX, shapefile.PWShapePolygons(shapePolygonIndex).PWShapePoints(i).PWShapeY, 0, 0, 0, 0, 0, 0, "")
        Next

        ' Must follow the point loop, since the area is computed from the points just added.
        xml.PWXMLHeader.JobSizeHa = Math.Round(xml.CalcAreaOfPolygon(), 1)

        'write the xml file to temp then send the complete xml data stream to the server
        xmlFileName = xml.CreateXMLFileNameOnly()
        xmlFileFullPath = FileHelper.TempFolder & xmlFileName
        xml.WriteXMLDataToDisk(xmlFileFullPath, "converter program", True, "WT3")

        BBCoreWSHelper.UploadFileToInbox(xmlFileFullPath, xmlFileName)
        ' The inbox is processed after each upload, so processing runs once per polygon rather
        ' than once per import.
        BBCoreWSHelper.ProcessInbox(False)

        FileHelper.DeleteFile(xmlFileFullPath)

    End Sub


    ''' <summary>
    ''' Turns each shapefile polygon into one zone polygon of a zone map for the selected field.
    ''' Only points before the second part's start index are used, so holes and extra rings are left
    ''' out.
    ''' </summary>
    Public Shared Sub ImportZoneMap(ByVal shapefilename As String)

        Dim xmlFileName As String = ""
        Dim xmlFileFullPath As String = ""
        Dim shapefile As New PWShape
        Dim p As New PWDBase 'database file

        'read in the shape file
        shapefile.ReadShapeFile(shapefilename)

        'create the xml file using current information
        Dim selectedCustomer As Customer = CustomerStore.GetState().selectedCustomer
        Dim selectedFarm As Farm = CustomerStore.GetState().selectedFarm
        Dim selectedField As Field = CustomerStore.GetState().selectedField
        Dim xml As New PWXML

        xml.PWXMLHeader.CustomerId = selectedCustomer.Guid.ToString()
        xml.PWXMLHeader.CustomerName = selectedCustomer.CompanyName
        xml.PWXMLHeader.FarmId = selectedFarm.Guid
        xml.PWXMLHeader.FarmName = selectedFarm.Name
        xml.PWXMLHeader.FieldId = selectedField.Guid
        xml.PWXMLHeader.FieldName = selectedField.Name
        xml.PWXMLHeader.PartFieldId = -1
        xml.PWXMLHeader.PartFieldName = ""
        xml.PWXMLHeader.OperatorId = -1
        xml.PWXMLHeader.OperatorName = "Import"
        xml.PWXMLHeader.ImplementId = -1
        xml.PWXMLHeader.ImplementName = ""
        xml.PWXMLHeader.VehicleId = -1
        xml.PWXMLHeader.VehicleName = ""
        xml.PWXMLHeader.Units = 1
        xml.PWXMLHeader.Country = 0
        xml.PWXMLHeader.StartOfJob = xml.ConvertNowToISODateandTime()
        xml.PWXMLHeader.EndOfJob = xml.ConvertNowToISODateandTime()
        xml.PWXMLHeader.JobSizeHa = 0
        xml.PWXMLHeader.OptypeId = 6
        xml.PWXMLHeader.OpTypeName = "Zone Map"

        Dim tempNumPoints As Integer

        ' AddNewZonePolygon returns the number of the zone it created; the points below are
        ' attached to that zone.
        Dim zoneNumber As Short = 0
        For i As Integer = 0 To shapefile.PWShapePolygons.Count - 1
            zoneNumber = xml.AddNewZonePolygon()

            ' With one part, every point is copied. With several, if part 1 starts at index 10,
            ' tempNumPoints is 9 and points 0 to 8 are copied, so point 9, the last one of the
            ' first ring, is not included.
            If shapefile.PWShapePolygons(i).PWShapeNumParts = 1 Then
                tempNumPoints = shapefile.PWShapePolygons(i).PWShapePoints.Count
            Else
                tempNumPoints = shapefile.PWShapePolygons(i).PWShapeParts(1) - 1
            End If

            For j As Integer = 0 To (tempNumPoints - 1)
                ' X is passed first and Y second, as in the other imports.
                xml.AddPointToZonePolygonAsLatLng(zoneNumber, shapefile.PWShapePolygons(i).PWShapePoints(j).PWShapeX, shapefile.PWShapePolygons(i).PWShapePoints(j).PWShapeY)
            Next

        Next


        ' The zone map's size is left at 0; no area is computed for zone polygons.
        xml.PWXMLHeader.JobSizeHa = 0


        xmlFileName = xml.CreateXMLFileNameOnly()
        xmlFileFullPath = FileHelper.TempFolder & xmlFileName
        xml.WriteXMLDataToDisk(xmlFileFullPath, "BBCore", True, "WT3")

        BBCoreWSHelper.UploadFileToInbox(xmlFileFullPath, xmlFileName)
        BBCoreWSHelper.ProcessInbox(True)

        'xml file is uploaded to server and processed so we can delete the temp version of the file
        FileHelper.DeleteFile(xmlFileFullPath)

    End Sub

    ''' <summary>
    ''' Sends the shapefile's plain point collection, not its polygons, as a point job. Each point
    ''' is labelled with its 1-based position, so the third point is labelled "3". No .dbf values
    ''' are used.
    ''' </summary>
    Public Shared Sub ImportSampleJob(ByVal shapefilename As String)

        Dim xmlFileName As String = ""
        Dim xmlFileFullPath As String = ""
        Dim shapefile As New PWShape
        Dim p As New PWDBase 'database file

        'read in the shape file
        shapefile.ReadShapeFile(shapefilename)

        'create the xml file using current information
        Dim selectedCustomer As Customer = CustomerStore.GetState().selectedCustomer
        Dim selectedFarm As Farm = CustomerStore.GetState().selectedFarm
        Dim selectedField As Field = CustomerStore.GetState().selectedField
        Dim xml As New PWXML

        xml.PWXMLHeader.CustomerId = selectedCustomer.Guid.ToString()
        xml.PWXMLHeader.CustomerName = selectedCustomer.CompanyName
        xml.PWXMLHeader.FarmId = selectedFarm.Guid
        xml.PWXMLHeader.FarmName = selectedFarm.Name
        xml.PWXMLHeader.FieldId = selectedField.Guid
        xml.PWXMLHeader.FieldName = selectedField.Name
        xml.PWXMLHeader.PartFieldId = -1
        xml.PWXMLHeader.PartFieldName = ""
        xml.PWXMLHeader.OperatorId = -1
        xml.PWXMLHeader.OperatorName = "Import"
        xml.PWXMLHeader.ImplementId = -1
        xml.PWXMLHeader.ImplementName = ""
        xml.PWXMLHeader.VehicleId = -1
        xml.PWXMLHeader.VehicleName = ""
        xml.PWXMLHeader.Units = 1
        xml.PWXMLHeader.Country = 0
        xml.PWXMLHeader.StartOfJob = xml.ConvertNowToISODateandTime()
        xml.PWXMLHeader.EndOfJob = xml.ConvertNowToISODateandTime()
        xml.PWXMLHeader.JobSizeHa = 0
        xml.PWXMLHeader.OptypeId = 3
        xml.PWXMLHeader.OpTypeName = "PointJob"


        'add all points to the job file
        For i As Integer = 0 To shapefile.PWShapePoints.Count - 1
            xml.AddPointToJob(shapefile.PWShapePoints(i).PWShapeX, shapefile.PWShapePoints(i).PWShapeY, 0, 0, 0, 0, 0, 0, (i + 1).ToString)
        Next


        xmlFileName = xml.CreateXMLFileNameOnly()
        xmlFileFullPath = FileHelper.TempFolder & xmlFileName
        xml.WriteXMLDataToDisk(xmlFileFullPath, "BBCore", True, "WT3")

        BBCoreWSHelper.UploadFileToInbox(xmlFileFullPath, xmlFileName)
        BBCoreWSHelper.ProcessInbox(True)

        'xml file is uploaded to server and processed so we can delete the temp version of the file
        FileHelper.DeleteFile(xmlFileFullPath)

    End Sub

    ''-----------------------------------------------------------------------
    ''
    ''   Purpose:    converts shape of points into variable rate files
    ''               uses the shape boundary points to create polygons
    ''               uses the database column values to create the different rates
    ''
    ''   Added:      8 Apr 2014
    ''-----------------------------------------------------------------------
    Public Shared Sub ImportVRTFile(ByVal shapefilename As String, ByVal selectedColumn As Short)

        ' Each polygon becomes a rate polygon whose rate comes from the selected .dbf column and
        ' whose color comes from ImportShapeHelper. Polygons are sorted largest first before
        ' writing, and a .leg legend is written beside the XML and uploaded separately.
        Dim xmlFileName As String = ""
        Dim xmlFileFullPath As String = ""
        Dim shapefile As New PWShape
        Dim p As New PWDBase 'database file

        'read in the shape file
        shapefile.ReadShapeFile(shapefilename)

        ' The .dbf is read before the header is built, because the column name is needed for the
        ' operation type name.
        p.DBFReadFile(System.IO.Path.ChangeExtension(shapefilename, "dbf"))


        ' The column name has NUL padding removed, so a column named RATE yields the operation
        ' type name "VRT-RATE".
        Dim columnName As String = p.DBFFields.Item(selectedColumn).FieldName.Replace(Chr(0), "")

        'create the xml file using current information
        Dim selectedCustomer As Customer = CustomerStore.GetState().selectedCustomer
        Dim selectedFarm As Farm = CustomerStore.GetState().selectedFarm
        Dim selectedField As Field = CustomerStore.GetState().selectedField
        Dim xml As New PWXML

        xml.PWXMLHeader.CustomerId = selectedCustomer.Guid.ToString()
        xml.PWXMLHeader.CustomerName = selectedCustomer.CompanyName
        xml.PWXMLHeader.FarmId = selectedFarm.Guid
        xml.PWXMLHeader.FarmName = selectedFarm.Name
        xml.PWXMLHeader.FieldId = selectedField.Guid
        xml.PWXMLHeader.FieldName = selectedField.Name
        xml.PWXMLHeader.PartFieldId = -1
        xml.PWXMLHeader.PartFieldName = ""
        xml.PWXMLHeader.OperatorId = -1
        xml.PWXMLHeader.OperatorName = "Import"
        xml.PWXMLHeader.ImplementId = -1
        xml.PWXMLHeader.ImplementName = ""
        xml.PWXMLHeader.VehicleId = -1
        xml.PWXMLHeader.VehicleName = ""
        xml.PWXMLHeader.Units = 1
        xml.PWXMLHeader.Country = 0
        xml.PWXMLHeader.StartOfJob = xml.ConvertNowToISODateandTime()
        xml.PWXMLHeader.EndOfJob = xml.ConvertNowToISODateandTime()
        xml.PWXMLHeader.JobSizeHa = 0
        xml.PWXMLHeader.OptypeId = 7
        xml.PWXMLHeader.OpTypeName = "VRT-" + columnName
        xml.PWXMLPolyVRTRateColumnNames(0) = columnName

        Dim tempNumPoints As Integer

        ' Prepares the shared ImportShapeHelper color and rate state, which GetColorForRate and
        ' BuildVRTLegend read later. These two calls must come before the loop.
        ImportShapeHelper.BuildColorList()
        ImportShapeHelper.CalcNumberOfColors(selectedColumn, p)

        Dim vrtNumber As Short = 0
        Dim rateValue As Double = 0.0
        Dim colorName As String = ""

        For i As Integer = 0 To shapefile.PWShapePolygons.Count - 1
            vrtNumber = xml.AddShapeVRTPolygon()
            rateValue = Convert.ToDouble(p.DBFRecords(vrtNumber).DBFRecordField(selectedColumn))

            ' Only the rate value is supplied; the remaining five arguments are -1 for every
            ' polygon.
            xml.AddRateToShapeVRTPolygon(vrtNumber, rateValue, -1, -1, -1, -1, -1)
            colorName = ImportShapeHelper.GetColorForRate(rateValue)
            xml.PWXMLPolyVRTPolygons(vrtNumber).Colour = colorName

            ' Uses the same first-part rule as ImportZoneMap: with a second part starting at 10,
            ' points 0 to 8 are copied.
            If shapefile.PWShapePolygons(i).PWShapeNumParts = 1 Then
                tempNumPoints = shapefile.PWShapePolygons(i).PWShapePoints.Count
            Else
                tempNumPoints = shapefile.PWShapePolygons(i).PWShapeParts(1) - 1
            End If

            For j As Integer = 0 To (tempNumPoints - 1)
                xml.AddShapeVRTPoint(vrtNumber, shapefile.PWShapePolygons(i).PWShapePoints(j).PWShapeX, shapefile.PWShapePolygons(i).PWShapePoints(j).PWShapeY)
            Next

            ' The size is computed after all of the polygon's points are added; the sort below
            ' depends on it.
            xml.PWXMLPolyVRTPolygons(vrtNumber).PolygonSize = xml.CalcVRTPolySize(vrtNumber)

        Next

        Dim lstImport As List(Of PWXMLPolyVRTPoly)
        lstImport = xml.PWXMLPolyVRTPolygons.ToList()
        ' The comparison takes y before x, so the order is descending: sizes 2, 9 and 5 end up as
        ' 9, 5, 2. List.Sort is not stable, so equal sizes may swap places.
        lstImport.Sort(Function(x, y) y.PolygonSize.CompareTo(x.PolygonSize))
        xml.PWXMLPolyVRTPolygons = lstImport.ToArray()

        xmlFileName = xml.CreateXMLFileNameOnly()
        xmlFileFullPath = FileHelper.TempFolder & xmlFileName
        xml.WriteXMLDataToDisk(xmlFileFullPath, "BBCore", True, "WT3")

        ' The legend is written only after the XML exists at xmlFileFullPath, because its file
        ' name is derived from that path.
        BuildVRTLegend(xmlFileFullPath)

        BBCoreWSHelper.UploadFileToInbox(xmlFileFullPath, xmlFileName)
        BBCoreWSHelper.ProcessInbox(True)

        'xml file is uploaded to server and processed so we can delete the temp version of the file
        FileHelper.DeleteFile(xmlFileFullPath)

        'now copy the legend file to the server
        Dim flist As New List(Of String)
        ' This path must match the one LegendFileNameFromFilename produced in BuildVRTLegend:
        ' temp\job.xml becomes temp\job.leg.
        Dim flegend = FileHelper.ReplaceFileExtention(xmlFileFullPath, "leg")
        flist.Add(flegend)
        ' The legend goes straight to the Processed folder, not the inbox, and is uploaded only
        ' after the XML has been processed. Its temp copy is deleted afterwards.
        WebSync.UploadListOfFiles(flist.ToArray(), ServerFolder.Processed, False)
        FileHelper.DeleteFile(flegend)

    End Sub

    ''-----------------------------------------------------------------------
    ''
    ''   Purpose:    convert icons from the shape file into a vrt style legend
    ''
    ''   Added:      8 Apr 2014
    ''-----------------------------------------------------------------------
    Private Shared Sub BuildVRTLegend(ByVal xmlfilename As String)

        'create the legend
        Dim legend As New SnapshotLegend(False)

        'fill it with the gathered rates and the legend color object
        For i As Integer = 0 To ImportShapeHelper.Rates.Count - 1
            ' Rates and Colors are read pairwise by index, so Colors must hold at least as many
            ' entries as Rates. Entry i of each forms one legend line.
            legend.AddNewTextAndColor(ImportShapeHelper.Rates(i), ImportShapeHelper.Colors(i))
        Next

        ' The legend file's name is derived from the XML file name, which keeps the two files
        ' paired by base name.
        legend.WriteLegendFile(legend.LegendFileNameFromFilename(xmlfilename))

    End Sub

    ''-----------------------------------------------------------------------
    ''
    ''   Purpose:    converts shape file data into point values (EC data)
    ''
    ''   Added:      7 Apr 2014
    ''-----------------------------------------------------------------------
    Public Shared Sub ImportECData(ByVal shapefilename As String, ByVal shallowColumn As Short, ByVal deepColumn As Short, ByVal altitudeColumn As Short)

        ' Creates one point value per .dbf record, placed at the shape point with the same index,
        ' with three value columns. The loop follows the record count, so the shapefile must have
        ' at least as many points as there are records.
        Dim xmlFileName As String = ""
        Dim xmlFileFullPath As String = ""
        Dim shapefile As New PWShape
        Dim p As New PWDBase 'database file

        'read in the shape file
        shapefile.ReadShapeFile(shapefilename)

        p.DBFReadFile(System.IO.Path.ChangeExtension(shapefilename, "dbf"))

        'create the xml file using current information
        Dim selectedCustomer As Customer = CustomerStore.GetState().selectedCustomer
        Dim selectedFarm As Farm = CustomerStore.GetState().selectedFarm
        Dim selectedField As Field = CustomerStore.GetState().selectedField
        Dim xml As New PWXML

        xml.PWXMLHeader.CustomerId = selectedCustomer.Guid.ToString()
        xml.PWXMLHeader.CustomerName = selectedCustomer.CompanyName
        xml.PWXMLHeader.FarmId = selectedFarm.Guid
        xml.PWXMLHeader.FarmName = selectedFarm.Name
        xml.PWXMLHeader.FieldId = selectedField.Guid
        xml.PWXMLHeader.FieldName = selectedField.Name
        xml.PWXMLHeader.PartFieldId = -1
        xml.PWXMLHeader.PartFieldName = ""
        xml.PWXMLHeader.OperatorId = -1
        xml.PWXMLHeader.OperatorName = "Import"
        xml.PWXMLHeader.ImplementId = -1
        xml.PWXMLHeader.ImplementName = ""
        xml.PWXMLHeader.VehicleId = -1
        xml.PWXMLHeader.VehicleName = ""
        xml.PWXMLHeader.Units = 1
        xml.PWXMLHeader.Country = 0
        xml.PWXMLHeader.StartOfJob = xml.ConvertNowToISODateandTime()
        xml.PWXMLHeader.EndOfJob = xml.ConvertNowToISODateandTime()
        xml.PWXMLHeader.JobSizeHa = 0
        xml.PWXMLHeader.OptypeId = 8
        xml.PWXMLHeader.OpTypeName = "PointValues"
        xml.PWXMLHeader.OpSubtypename = "EC Data"

        ' The order of these calls sets the column indices used below: Shallow is 0, Deep is 1 and
        ' Altitude is 2.
        xml.AddPointValueColumn("Shallow")
        xml.AddPointValueColumn("Deep")
        xml.AddPointValueColumn("Altitude")

        For i As Integer = 0 To p.DBFRecords.Count - 1
            ' AddPointValuePoint returns the index of the new point, which addresses it in the
            ' SetPointValueValue calls.
            Dim PWPointValue As Long = xml.AddPointValuePoint(shapefile.PWShapePoints.Item(i).PWShapeX, shapefile.PWShapePoints.Item(i).PWShapeY)
            xml.SetPointValueValue(PWPointValue, 0, Convert.ToDouble(p.DBFRecords.Item(i).DBFRecordField(shallowColumn)))
            xml.SetPointValueValue(PWPointValue, 1, Convert.ToDouble(p.DBFRecords.Item(i).DBFRecordField(deepColumn)))
            xml.SetPointValueValue(PWPointValue, 2, Convert.ToDouble(p.DBFRecords.Item(i).DBFRecordField(altitudeColumn)))
        Next

        xmlFileName = xml.CreateXMLFileNameOnly()
        xmlFileFullPath = FileHelper.TempFolder & xmlFileName
        xml.WriteXMLDataToDisk(xmlFileFullPath, "BBCore", True, "WT3")

        BBCoreWSHelper.UploadFileToInbox(xmlFileFullPath, xmlFileName)
        BBCoreWSHelper.ProcessInbox(True)

        'xml file is uploaded to server and processed so we can delete the temp version of the file
        FileHelper.DeleteFile(xmlFileFullPath)

    End Sub

    ''-----------------------------------------------------------------------
    ''
    ''   Purpose:    converts shape file data into point values (EMI data)
    ''
    ''   Added:      7 Apr 2014
    ''-----------------------------------------------------------------------
    Public Shared Sub ImportEMIData(ByVal shapefilename As String, ByVal emiColumn As Short, ByVal altitudeColumn As Short)

        ' Same flow as ImportECData, with two value columns. Point i takes its values from record
        ' i, so the shapefile needs at least as many points as the .dbf has records.
        Dim xmlFileName As String = ""
        Dim xmlFileFullPath As String = ""
        Dim shapefile As New PWShape
        Dim p As New PWDBase 'database file

        'read in the shape file
        shapefile.ReadShapeFile(shapefilename)

        p.DBFReadFile(System.IO.Path.ChangeExtension(shapefilename, "dbf"))

        'create the xml file using current information
        Dim selectedCustomer As Customer = CustomerStore.GetState().selectedCustomer
        Dim selectedFarm As Farm = CustomerStore.GetState().selectedFarm
        Dim selectedField As Field = CustomerStore.GetState().selectedField
        Dim xml As New PWXML

        xml.PWXMLHeader.CustomerId = selectedCustomer.Guid.ToString()
        xml.PWXMLHeader.CustomerName = selectedCustomer.CompanyName
        xml.PWXMLHeader.FarmId = selectedFarm.Guid
        xml.PWXMLHeader.FarmName = selectedFarm.Name
        xml.PWXMLHeader.FieldId = selectedField.Guid
        xml.PWXMLHeader.FieldName = selectedField.Name
        xml.PWXMLHeader.PartFieldId = -1
        xml.PWXMLHeader.PartFieldName = ""
        xml.PWXMLHeader.OperatorId = -1
        xml.PWXMLHeader.OperatorName = "Import"
        xml.PWXMLHeader.ImplementId = -1
        xml.PWXMLHeader.ImplementName = ""
        xml.PWXMLHeader.VehicleId = -1
        xml.PWXMLHeader.VehicleName = ""
        xml.PWXMLHeader.Units = 1
        xml.PWXMLHeader.Country = 0
        xml.PWXMLHeader.StartOfJob = xml.ConvertNowToISODateandTime()
        xml.PWXMLHeader.EndOfJob = xml.ConvertNowToISODateandTime()
        xml.PWXMLHeader.JobSizeHa = 0
        xml.PWXMLHeader.OptypeId = 8
        xml.PWXMLHeader.OpTypeName = "PointValues"
        xml.PWXMLHeader.OpSubtypename = "EMI Data"

        ' The order of these calls sets the column indices used below: EMI is 0 and Altitude is 1.
        xml.AddPointValueColumn("EMI")
        xml.AddPointValueColumn("Altitude")

        For i As Integer = 0 To p.DBFRecords.Count - 1
            Dim PWPointValue As Long = xml.AddPointValuePoint(shapefile.PWShapePoints.Item(i).PWShapeX, shapefile.PWShapePoints.Item(i).PWShapeY)
            xml.SetPointValueValue(PWPointValue, 0, Convert.ToDouble(p.DBFRecords.Item(i).DBFRecordField(emiColumn)))
            xml.SetPointValueValue(PWPointValue, 1, Convert.ToDouble(p.DBFRecords.Item(i).DBFRecordField(altitudeColumn)))
        Next

        xmlFileName = xml.CreateXMLFileNameOnly()
        xmlFileFullPath = FileHelper.TempFolder & xmlFileName
        xml.WriteXMLDataToDisk(xmlFileFullPath, "BBCore", True, "WT3")

        BBCoreWSHelper.UploadFileToInbox(xmlFileFullPath, xmlFileName)
        BBCoreWSHelper.ProcessInbox(True)

        'xml file is uploaded to server and processed so we can delete the temp version of the file
        FileHelper.DeleteFile(xmlFileFullPath)

    End Sub


End Class
