' Writes farm field data out as shapefile sets (.shp, .shx and .dbf) for four kinds of map: field
' boundaries, soil sample points, zone maps, and per-product, per-year VRT rate maps.
' ExportShapeForFarm reads the template's switches and calls, for each kind, either a combined
' exporter or an individual exporter. A combined exporter merges every field of the farm into one
' set; an individual exporter writes one set per field. Every exporter follows one path: resolve a
' file name from the ShapeExportDTO, load it from FileHelper.LocalStorage into a PWXML reader, and
' read header, whole job and extents in that order. It then appends shape objects to a PWShape and
' matching rows to a PWDBase built by the NewDBaseFor helpers. A shared counter keeps shape object
' indexes, shape record numbers and DBF rows in step, so each row stays aligned with its shape.
Imports BlackBoxCore.DataExchangeImportExportWS
Imports Patchwork.Libraries.PWXML.Win32

''' <summary>
''' Holds only Shared members and no fields, so it keeps no state between calls; each export builds
''' its own reader, shape and DBF objects and lets them go when it returns.
''' </summary>
Public Class ShapeExportHelper

    ''' <summary>
    ''' Entry point. The four kind switches are tested independently and in a fixed order
    ''' (boundaries, samples, zone maps, VRT), so one call can write several shapefile sets into
    ''' rootFolder. OptionCombineMaps chooses combined or per-field output for every kind at once.
    ''' An empty fields array writes no per-field files, but each selected combined exporter still
    ''' writes a set with no shapes.
    ''' </summary>
    Public Shared Sub ExportShapeForFarm(fields As DataExchangeImportExportWS.ShapeExportDTO(),
                                         rootFolder As String,
                                         template As ShapeExportTemplate,
                                         selectedFarm As Farm)

        If template.ExportBoundary = True Then
            If template.OptionCombineMaps Then
                ExportCombinedBoundaries(fields, rootFolder, template, selectedFarm)
            Else
                ExportIndividualBoundaries(fields, rootFolder, template, selectedFarm)
            End If
        End If

        ' Samples run after boundaries. An exception here, such as one from a sample value that
        ' isn't a whole number, propagates out of this method: the boundary files are already
        ' written and the zone and VRT exports are skipped.
        If template.ExportSamples = True Then
            If template.OptionCombineMaps Then
                ExportCombinedSoilSamples(fields, rootFolder, template, selectedFarm)
            Else
                ExportIndividualSoilSamples(fields, rootFolder, template, selectedFarm)
            End If
        End If

        If template.ExportZoneMaps = True Then
            If template.OptionCombineMaps Then
                ExportCombinedZoneMaps(fields, rootFolder, template, selectedFarm)
            Else
                ExportIndividualZoneMaps(fields, rootFolder, template, selectedFarm)
            End If
        End If

        ' Each product/year pair whose year switch and product switch are both set gets its own
        ' export call. For example, TSP with years 1 and 3 selected on farm "Home" yields sets
        ' based on "Home-TSP-1" and "Home-TSP-3" in combined mode. TSP, MOP and CalMag cover years
        ' 1 to 4, while Lime covers only years 1 and 2, the same pairs ExtractFilenameFromVRT
        ' resolves.
        If template.ExportVRT = True Then
            If template.OptionCombineMaps Then
                If (template.Year1 And template.ProductTSP = True) Then
                    ExportCombinedVRTMaps(fields, rootFolder, template, selectedFarm, "TSP", 1)
                End If
                If (template.Year2 And template.ProductTSP = True) Then
                    ExportCombinedVRTMaps(fields, rootFolder, template, selectedFarm, "TSP", 2)
                End If
                If (template.Year3 And template.ProductTSP = True) Then
                    ExportCombinedVRTMaps(fields, rootFolder, template, selectedFarm, "TSP", 3)
                End If
                If (template.Year4 And template.ProductTSP = True) Then
                    ExportCombinedVRTMaps(fields, rootFolder, template, selectedFarm, "TSP", 4)
                End If
                If (template.Year1 And template.ProductMOP = True) Then
                    ExportCombinedVRTMaps(fields, rootFolder, template, selectedFarm, "MOP", 1)
                End If
                If (template.Year2 And template.ProductMOP = True) Then
                    ExportCombinedVRTMaps(fields, rootFolder, template, selectedFarm, "MOP", 2)
                End If
                If (template.Year3 And template.ProductMOP = True) Then
                    ExportCombinedVRTMaps(fields, rootFolder, template, selectedFarm, "MOP", 3)
                End If
                If (template.Year4 And template.ProductMOP = True) Then
                    ExportCombinedVRTMaps(fields, rootFolder, template, selectedFarm, "MOP", 4)
                End If
                If (template.Year1 And template.ProductCalMag = True) Then
                    ExportCombinedVRTMaps(fields, rootFolder, template, selectedFarm, "CalMag", 1)
                End If
                If (template.Year2 And template.ProductCalMag = True) Then
                    ExportCombinedVRTMaps(fields, rootFolder, template, selectedFarm, "CalMag", 2)
                End If
                If (template.Year3 And template.ProductCalMag = True) Then
                    ExportCombinedVRTMaps(fields, rootFolder, template, selectedFarm, "CalMag", 3)
                End If
                If (template.Year4 And template.ProductCalMag = True) Then
                    ExportCombinedVRTMaps(fields, rootFolder, template, selectedFarm, "CalMag", 4)
                End If
                If (template.Year1 And template.ProductLime = True) Then
                    ExportCombinedVRTMaps(fields, rootFolder, template, selectedFarm, "Lime", 1)
                End If
                If (template.Year2 And template.ProductLime = True) Then
                    ExportCombinedVRTMaps(fields, rootFolder, template, selectedFarm, "Lime", 2)
                End If
            Else
                ' Same product/year matrix as the combined branch, but each pair writes one set
                ' per field that has a file for that pair, so the number of files is
                ' fields-with-files times selected pairs.
                If (template.Year1 And template.ProductTSP = True) Then
                    ExportIndividualVRTMaps(fields, rootFolder, template, selectedFarm, "TSP", 1)
                End If
                If (template.Year2 And template.ProductTSP = True) Then
                    ExportIndividualVRTMaps(fields, rootFolder, template, selectedFarm, "TSP", 2)
                End If
                If (template.Year3 And template.ProductTSP = True) Then
                    ExportIndividualVRTMaps(fields, rootFolder, template, selectedFarm, "TSP", 3)
                End If
                If (template.Year4 And template.ProductTSP = True) Then
                    ExportIndividualVRTMaps(fields, rootFolder, template, selectedFarm, "TSP", 4)
                End If
                If (template.Year1 And template.ProductMOP = True) Then
                    ExportIndividualVRTMaps(fields, rootFolder, template, selectedFarm, "MOP", 1)
                End If
                If (template.Year2 And template.ProductMOP = True) Then
                    ExportIndividualVRTMaps(fields, rootFolder, template, selectedFarm, "MOP", 2)
                End If
                If (template.Year3 And template.ProductMOP = True) Then
                    ExportIndividualVRTMaps(fields, rootFolder, template, selectedFarm, "MOP", 3)
                End If
                If (template.Year4 And template.ProductMOP = True) Then
                    ExportIndividualVRTMaps(fields, rootFolder, template, selectedFarm, "MOP", 4)
                End If
                If (template.Year1 And template.ProductCalMag = True) Then
                    ExportIndividualVRTMaps(fields, rootFolder, template, selectedFarm, "CalMag", 1)
                End If
                If (template.Year2 And template.ProductCalMag = True) Then
                    ExportIndividualVRTMaps(fields, rootFolder, template, selectedFarm, "CalMag", 2)
                End If
                If (template.Year3 And template.ProductCalMag = True) Then
                    ExportIndividualVRTMaps(fields, rootFolder, template, selectedFarm, "CalMag", 3)
                End If
                If (template.Year4 And template.ProductCalMag = True) Then
                    ExportIndividualVRTMaps(fields, rootFolder, template, selectedFarm, "CalMag", 4)
                End If
                If (template.Year1 And template.ProductLime = True) Then
                    ExportIndividualVRTMaps(fields, rootFolder, template, selectedFarm, "Lime", 1)
                End If
                If (template.Year2 And template.ProductLime = True) Then
                    ExportIndividualVRTMaps(fields, rootFolder, template, selectedFarm, "Lime", 2)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Boundary DBF schema: column 0 is the numeric ID (size 5, 1 decimal) and column 1 the
    ''' 30-character FIELD text. AddFieldnameToBoundaryDBase addresses these columns by position 0
    ''' and 1, so reordering or inserting columns here means changing it too. The constructor
    ''' receives the current year, month and day from Now.
    ''' </summary>
    Private Shared Function NewDBaseForBoundary() As PWDBase
        Dim dbf As New PWDBase(3, Now.Year, Now.Month, Now.Day)
        dbf.AddDBFField("ID", FieldType.Numeric, 5, 1)
        dbf.AddDBFField("FIELD", FieldType.Charactor, 30, 0)
        Return dbf
    End Function

    ''' <summary>
    ''' Soil sample schema: ID and SAMPLE are both numeric with size 5 and one decimal, matching the
    ''' "0.0" text and length 5 that AddSoilSampleRecordToDBase writes. It is Public, unlike the
    ''' other schema builders, as is its record writer.
    ''' </summary>
    Public Shared Function NewDBaseForSoilSample() As PWDBase
        Dim dbf As New PWDBase(3, Now.Year, Now.Month, Now.Day)
        dbf.AddDBFField("ID", FieldType.Numeric, 5, 1)
        dbf.AddDBFField("SAMPLE", FieldType.Numeric, 5, 1)
        Return dbf
    End Function

    ''' <summary>
    ''' Zone polygons carry only the ID column, which AddZoneMapRecordToDBase fills at position 0.
    ''' </summary>
    Private Shared Function NewDBaseForZoneMap() As PWDBase
        Dim dbf As New PWDBase(3, Now.Year, Now.Month, Now.Day)
        dbf.AddDBFField("ID", FieldType.Numeric, 5, 1)
        Return dbf
    End Function

    ''' <summary>
    ''' The second column is named after the operation type. A name that contains "VRT-" and is
    ''' longer than four characters drops its first four characters and surrounding spaces, so "VRT-
    ''' Lime" becomes "Lime". Any other name is used unchanged, including the "TSP", "MOP", "CalMag"
    ''' and "Lime" passed in this file. The rate column is numeric, size 8 with one decimal.
    ''' </summary>
    Private Shared Function NewDBaseForVRTMap(ByVal optypeName As String) As PWDBase
        Dim dbf As New PWDBase(3, Now.Year, Now.Month, Now.Day)
        dbf.AddDBFField("ID", FieldType.Numeric, 5, 1)
        If (optypeName.Contains("VRT-") AndAlso optypeName.Length > 4) Then
            dbf.AddDBFField(optypeName.Substring(4).Trim, FieldType.Numeric, 8, 1)
        Else
            dbf.AddDBFField(optypeName, FieldType.Numeric, 8, 1)
        End If
        Return dbf
    End Function

    ''' <summary>
    ''' Appends one row and fills it by column position: the index as one-decimal text (index 3
    ''' gives "3.0") with the width 5 declared in NewDBaseForBoundary, then the field name with
    ''' width 30.
    ''' </summary>
    Private Shared Sub AddFieldnameToBoundaryDBase(ByVal index As Short, ByVal fieldName As String, ByRef dbaseFile As PWDBase)
        Dim record = dbaseFile.AddDBFRecord
        dbaseFile.SetRecordValueForColumnForNumber(0, record, index.ToString("0.0"), 5)
        dbaseFile.SetRecordValueForColumnForText(1, record, fieldName, 30)
    End Sub

    ''' <summary>
    ''' Writes the ID and the sample value, both as one-decimal text. For example, index 4 and
    ''' sample 17 give "4.0" and "17.0". Values from 0 to 999 fit the width of 5, since "999.0" is
    ''' exactly five characters.
    ''' </summary>
    Public Shared Sub AddSoilSampleRecordToDBase(ByVal index As Short, sample As Integer, ByRef dbaseFile As PWDBase)
        Dim record = dbaseFile.AddDBFRecord
        dbaseFile.SetRecordValueForColumnForNumber(0, record, index.ToString("0.0"), 5)
        dbaseFile.SetRecordValueForColumnForNumber(1, record, sample.ToString("0.0"), 5)
    End Sub

    ''' <summary>
    ''' Zone rows hold only the index, formatted "0.0" like the other writers, so object 2 gives
    ''' "2.0".
    ''' </summary>
    Private Shared Sub AddZoneMapRecordToDBase(ByVal index As Short, ByRef dbaseFile As PWDBase)
        Dim record = dbaseFile.AddDBFRecord
        dbaseFile.SetRecordValueForColumnForNumber(0, record, index.ToString("0.0"), 5)
    End Sub

    ''' <summary>
    ''' The row number returned by AddDBFRecord is the target of both column writes, so they must
    ''' follow it. The rate is rounded to one decimal by the "0.0" format, so 125.37 becomes
    ''' "125.4". It goes to column 1 with width 8 as declared in NewDBaseForVRTMap, and the ID goes
    ''' to column 0 as in the other writers.
    ''' </summary>
    Private Shared Sub AddVRTMapRecordToDBase(ByVal index As Short, ByVal rate As Single, ByRef dbaseFile As PWDBase)
        Dim record As Integer
        record = dbaseFile.AddDBFRecord

        Dim xx As String = String.Format("{0:0.0}", index)
        Dim rr As String = String.Format("{0:0.0}", rate)
        dbaseFile.SetRecordValueForColumnForNumber(0, record, index.ToString("0.0"), 5)
        dbaseFile.SetRecordValueForColumnForNumber(1, record, rr, 8)
    End Sub

    ''' <summary>
    ''' Merges every field boundary into one polygon shapefile set named after the farm. A field is
    ''' skipped, without advancing the counter, when its file name is empty or Nothing (VB's string
    ''' comparison treats Nothing as ""), when it fails to load, or when it has no points. After the
    ''' loop, the shape header gets the union of the bounding boxes of the files that did
    ''' contribute.
    ''' </summary>
    Private Shared Sub ExportCombinedBoundaries(fields As DataExchangeImportExportWS.ShapeExportDTO(),
                                                rootFolder As String,
                                                template As ShapeExportTemplate,
                                                selectedFarm As Farm)

        Dim pwxmlfile As New PWXML
        Dim dbaseFile As PWDBase
        Dim shapeFile As PWShape
        Dim X As Short
        Dim beyes As Boolean
        Dim Miny As Double
        Dim MaxY As Double
        Dim MinX As Double
        Dim MAXX As Double
        Dim soiSampleNumber As Short

        dbaseFile = NewDBaseForBoundary()
        ' The zero extents given to the constructor are overwritten after the loop with the union
        ' of the contributing files' boxes.
        shapeFile = New PWShape(1000, ShapeLibarary.ShapeType.POLYGON, 0, 0, 0, 0, 0, 0, 0, 0)

        ' beyes is True until some file has supplied extents. The first contributing file seeds
        ' Min and Max directly, so the starting zeros never enter the Min/Max comparisons and
        ' can't pull the box toward 0,0.
        beyes = True
        ' soiSampleNumber is the 0-based index of the next polygon object. It is shared by
        ' AddPolygonObject, AddPointToPolygonObject and the DBF row, and the shape record number
        ' is this value plus one.
        soiSampleNumber = 0

        For Each dbField In fields
            If (dbField.FieldBoundaryFilename <> "") Then
                ' The same PWXML instance is reused for every field. Each load is followed by the
                ' header read, the whole-job read and CalcSquareExtents in this order, and only
                ' then are header extents and points used.
                If (pwxmlfile.LoadXMLFile(FileHelper.LocalStorage & dbField.FieldBoundaryFilename)) Then
                    pwxmlfile.ReadXMLHeaderRecord()
                    pwxmlfile.ReadWholeJob()
                    pwxmlfile.CalcSquareExtents()
                    If (pwxmlfile.PWXMLPointCount > 0) Then
                        ' The object is created with this file's header box. A shape record
                        ' numbered from 1 is added next, and then the points are appended to
                        ' object soiSampleNumber. These calls must keep this order and use the
                        ' same counter value, or points land in the wrong polygon.
                        shapeFile.AddPolygonObject(pwxmlfile.PWXMLHeader.MinX, pwxmlfile.PWXMLHeader.MinY, pwxmlfile.PWXMLHeader.MaxX, pwxmlfile.PWXMLHeader.MaxY)
                        shapeFile.AddPWShapeRecord(soiSampleNumber + 1, ShapeLibarary.ShapeType.POLYGON)
                        For X = 0 To pwxmlfile.PWXMLPointCount - 1

                            ' Points are written as longitude then latitude, so X is longitude and
                            ' Y is latitude throughout the output.
                            shapeFile.AddPointToPolygonObject(soiSampleNumber, pwxmlfile.PWXMLPoints(X).Longitude, pwxmlfile.PWXMLPoints(X).Latitude)
                        Next
                        ' The row stores the 0-based object index and the field name read from the
                        ' XML header, not dbField.FieldName.
                        AddFieldnameToBoundaryDBase(soiSampleNumber, pwxmlfile.PWXMLHeader.FieldName, dbaseFile)
                        If (beyes) Then
                            beyes = False
                            MinX = pwxmlfile.PWXMLHeader.MinX
                            Miny = pwxmlfile.PWXMLHeader.MinY
                            MAXX = pwxmlfile.PWXMLHeader.MaxX
                            MaxY = pwxmlfile.PWXMLHeader.MaxY
                        Else
                            ' Widens the running box. For example, a first file spanning X -97.5
                            ' to -97.4 and a second spanning -97.6 to -97.45 leave MinX at -97.6
                            ' and MAXX at -97.4; Y is handled the same way.
                            MinX = Math.Min(pwxmlfile.PWXMLHeader.MinX, MinX)
                            Miny = Math.Min(pwxmlfile.PWXMLHeader.MinY, Miny)
                            MAXX = Math.Max(pwxmlfile.PWXMLHeader.MaxX, MAXX)
                            MaxY = Math.Max(pwxmlfile.PWXMLHeader.MaxY, MaxY)
                        End If
                        soiSampleNumber = soiSampleNumber + 1
                    End If
                End If
            End If

        Next
        ' If no field contributed, these stay at the Double default of 0, and the files are still
        ' written with no shapes or rows.
        shapeFile.PWShapeHeader.PWShapeMinX = MinX
        shapeFile.PWShapeHeader.PWShapeMinY = Miny
        shapeFile.PWShapeHeader.PWShapeMaxX = MAXX
        shapeFile.PWShapeHeader.PWShapeMaxY = MaxY

        ' The base name is "<farm>-Boundary" passed through SanitizeFileName. rootFolder is
        ' prefixed without adding a separator, so it must already end with one.
        Dim bname As String = FileHelper.SanitizeFileName(selectedFarm.Name + "-Boundary", " ")
        Dim shpname As String = rootFolder & bname & ".shp"
        Dim dbfname As String = rootFolder & bname & ".dbf"
        Dim shxname As String = rootFolder & bname & ".shx"

        ' The .shp, .shx and .dbf share one base name so that readers pair them. The template
        ' option picks which of the two DBF writers is used.
        shapeFile.WriteShapeFile(shpname)
        shapeFile.WriteShxFile(shxname)
        If template.OptionJohnDeereFormat Then
            dbaseFile.DBFWriteJohnDeereFile(dbfname)
        Else
            dbaseFile.DBFWriteFile(dbfname)
        End If
    End Sub


    ''' <summary>
    ''' Writes one polygon shapefile set per field whose boundary file loads and has points. Each
    ''' set holds a single polygon at object index 0 with record number 1 and one DBF row. The
    ''' PWShape gets that file's header extents at construction, so no header update follows as in
    ''' the combined export.
    ''' </summary>
    Private Shared Sub ExportIndividualBoundaries(fields As DataExchangeImportExportWS.ShapeExportDTO(),
                                                rootFolder As String,
                                                template As ShapeExportTemplate,
                                                selectedFarm As Farm)

        Dim pwxmlfile As New PWXML
        Dim dbaseFile As PWDBase
        Dim shapeFile As PWShape
        Dim X As Short

        For Each dbField In fields
            If (dbField.FieldBoundaryFilename <> "") Then
                If (pwxmlfile.LoadXMLFile(FileHelper.LocalStorage & dbField.FieldBoundaryFilename)) Then

                    pwxmlfile.ReadXMLHeaderRecord()
                    pwxmlfile.ReadWholeJob()
                    pwxmlfile.CalcSquareExtents()
                    If (pwxmlfile.PWXMLPointCount > 0) Then
                        dbaseFile = NewDBaseForBoundary()
                        shapeFile = New PWShape(1000, ShapeLibarary.ShapeType.POLYGON, pwxmlfile.PWXMLHeader.MinX, pwxmlfile.PWXMLHeader.MinY, pwxmlfile.PWXMLHeader.MaxX, pwxmlfile.PWXMLHeader.MaxY, 0, 0, 0, 0)
                        Dim index As Short = 0
                        shapeFile.AddPolygonObject(pwxmlfile.PWXMLHeader.MinX, pwxmlfile.PWXMLHeader.MinY, pwxmlfile.PWXMLHeader.MaxX, pwxmlfile.PWXMLHeader.MaxY)
                        shapeFile.AddPWShapeRecord(index + 1, ShapeLibarary.ShapeType.POLYGON)

                        For X = 0 To pwxmlfile.PWXMLPointCount - 1
                            shapeFile.AddPointToPolygonObject(index, pwxmlfile.PWXMLPoints(X).Longitude, pwxmlfile.PWXMLPoints(X).Latitude)
                        Next

                        AddFieldnameToBoundaryDBase(index, pwxmlfile.PWXMLHeader.FieldName, dbaseFile)

                        ' OptionFileFormatField takes precedence over OptionFileFormatFarm when
                        ' both are set. For field "North 40" on farm "Home", the three forms are
                        ' "North 40-Home-Boundary", "Home-North 40-Boundary" and, by default,
                        ' "North40-BoundaryJob" with spaces removed.
                        Dim file As String = ""
                        If (template.OptionFileFormatField = True) Then
                            file = dbField.FieldName + "-" + selectedFarm.Name + "-Boundary"
                        ElseIf (template.OptionFileFormatFarm = True) Then
                            file = selectedFarm.Name + "-" + dbField.FieldName + "-Boundary"
                        Else
                            file = dbField.FieldName.Replace(" ", "") + "-BoundaryJob"
                        End If
                        file = FileHelper.SanitizeFileName(file, " ")
                        Dim shpname = rootFolder & file & ".shp"
                        Dim dbfname = rootFolder & file & ".dbf"
                        Dim shxname = rootFolder & file & ".shx"
                        shapeFile.WriteShapeFile(shpname)
                        shapeFile.WriteShxFile(shxname)
                        If template.OptionJohnDeereFormat Then
                            dbaseFile.DBFWriteJohnDeereFile(dbfname)
                        Else
                            dbaseFile.DBFWriteFile(dbfname)
                        End If


                    End If
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Writes one POINTZ shapefile set per field whose sample file loads and has points. Every
    ''' point becomes its own shape object and record, and gets a DBF row whose ID is its 1-based
    ''' position and whose SAMPLE value is the point's Text read as a whole number.
    ''' </summary>
    Private Shared Sub ExportIndividualSoilSamples(fields As DataExchangeImportExportWS.ShapeExportDTO(),
                                                rootFolder As String,
                                                template As ShapeExportTemplate,
                                                selectedFarm As Farm)


        Dim pwxmlfile As New PWXML
        Dim dbaseFile As PWDBase
        Dim shapeFile As PWShape
        For Each dbField In fields
            If (dbField.SampleFilename <> "") Then


                If (pwxmlfile.LoadXMLFile(FileHelper.LocalStorage & dbField.SampleFilename)) Then


                    pwxmlfile.ReadXMLHeaderRecord()
                    pwxmlfile.ReadWholeJob()
                    pwxmlfile.CalcSquareExtents()
                    If (pwxmlfile.PWXMLPointCount > 0) Then
                        dbaseFile = NewDBaseForSoilSample()
                        shapeFile = New PWShape(1000, ShapeLibarary.ShapeType.POINTZ, pwxmlfile.PWXMLHeader.MinX, pwxmlfile.PWXMLHeader.MinY, pwxmlfile.PWXMLHeader.MaxX, pwxmlfile.PWXMLHeader.MaxY, 0, 0, 0, 0)
                        Dim index As Short = 0
                        For I As Long = 0 To pwxmlfile.PWXMLPointCount - 1
                            Dim p = pwxmlfile.PWXMLPoints(I)
                            ' Each point object is given the whole file's header box rather than a
                            ' box of its own.
                            shapeFile.AddPointObject(p.Longitude, p.Latitude, pwxmlfile.PWXMLHeader.MinX, pwxmlfile.PWXMLHeader.MinY, pwxmlfile.PWXMLHeader.MaxX, pwxmlfile.PWXMLHeader.MaxY)
                            shapeFile.AddPWShapeRecord(index + 1, ShapeLibarary.ShapeType.POINTZ)
                            ' Convert.ToInt32 throws on text that isn't a whole number, which ends
                            ' this export and everything after it in ExportShapeForFarm. Sample
                            ' IDs here are 1-based, unlike the 0-based IDs written for boundary,
                            ' zone and VRT rows.
                            AddSoilSampleRecordToDBase(index + 1, Convert.ToInt32(p.Text), dbaseFile)
                            index = index + 1
                        Next


                        ' Same precedence as the boundary names. With field "North 40" and farm
                        ' "Home" this gives "North 40-Home-SoilSamples", "Home-North
                        ' 40-SoilSamples" or the default "North40-pointjob".
                        Dim file As String = ""
                        If (template.OptionFileFormatField = True) Then
                            file = dbField.FieldName + "-" + selectedFarm.Name + "-SoilSamples"
                        ElseIf (template.OptionFileFormatFarm = True) Then
                            file = selectedFarm.Name + "-" + dbField.FieldName + "-SoilSamples"
                        Else
                            file = dbField.FieldName.Replace(" ", "") + "-pointjob"
                        End If
                        file = FileHelper.SanitizeFileName(file, " ")
                        Dim shpname = rootFolder & file & ".shp"
                        Dim dbfname = rootFolder & file & ".dbf"
                        Dim shxname = rootFolder & file & ".shx"

                        shapeFile.WriteShapeFile(shpname)
                        shapeFile.WriteShxFile(shxname)
                        If template.OptionJohnDeereFormat Then
                            dbaseFile.DBFWriteJohnDeereFile(dbfname)
                        Else
                            dbaseFile.DBFWriteFile(dbfname)
                        End If

                    End If
                End If

            End If
        Next

    End Sub
    ''' <summary>
    ''' Single-file form of the soil sample export. It takes a file name relative to
    ''' FileHelper.LocalStorage, a field name and the DBF format flag instead of a DTO and template.
    ''' Nothing is written when the file fails to load or holds no points. Point handling is the
    ''' same as in ExportIndividualSoilSamples, including the exception on non-numeric sample text.
    ''' </summary>
    Public Shared Sub ExportIndividualSoilSamplesFile(filename As String, rootFolder As String, fieldName As String, OptionJohnDeereFormat As Boolean)

        Dim pwxmlfile As New PWXML
        Dim dbaseFile As PWDBase
        Dim shapeFile As PWShape

        If (pwxmlfile.LoadXMLFile(FileHelper.LocalStorage & filename)) Then

            pwxmlfile.ReadXMLHeaderRecord()
            pwxmlfile.ReadWholeJob()
            pwxmlfile.CalcSquareExtents()
            If (pwxmlfile.PWXMLPointCount > 0) Then
                dbaseFile = NewDBaseForSoilSample()
                shapeFile = New PWShape(1000, ShapeLibarary.ShapeType.POINTZ, pwxmlfile.PWXMLHeader.MinX, pwxmlfile.PWXMLHeader.MinY, pwxmlfile.PWXMLHeader.MaxX, pwxmlfile.PWXMLHeader.MaxY, 0, 0, 0, 0)
                Dim index As Short = 0
                For I As Long = 0 To pwxmlfile.PWXMLPointCount - 1
                    Dim p = pwxmlfile.PWXMLPoints(I)
                    shapeFile.AddPointObject(p.Longitude, p.Latitude, pwxmlfile.PWXMLHeader.MinX, pwxmlfile.PWXMLHeader.MinY, pwxmlfile.PWXMLHeader.MaxX, pwxmlfile.PWXMLHeader.MaxY)
                    shapeFile.AddPWShapeRecord(index + 1, ShapeLibarary.ShapeType.POINTZ)
                    AddSoilSampleRecordToDBase(index + 1, Convert.ToInt32(p.Text), dbaseFile)
                    index = index + 1
                Next


                ' The base name depends only on fieldName with spaces removed, so "North 40" gives
                ' "North40-pointjob"; farm name and naming options play no part.
                Dim file As String = fieldName.Replace(" ", "") + "-pointjob"

                Dim shpname = rootFolder & file & ".shp"
                Dim dbfname = rootFolder & file & ".dbf"
                Dim shxname = rootFolder & file & ".shx"

                shapeFile.WriteShapeFile(shpname)
                shapeFile.WriteShxFile(shxname)
                If OptionJohnDeereFormat Then
                    dbaseFile.DBFWriteJohnDeereFile(dbfname)
                Else
                    dbaseFile.DBFWriteFile(dbfname)
                End If

            End If
        End If


    End Sub

    ''' <summary>
    ''' Collects the sample points of all fields into one POINTZ shapefile set for the farm.
    ''' soiSampleNumber runs across fields, so fields with 3 and 2 points get IDs 1 to 3 and 4 to 5.
    ''' Extents are merged from each file header, as in ExportCombinedBoundaries.
    ''' </summary>
    Private Shared Sub ExportCombinedSoilSamples(fields As DataExchangeImportExportWS.ShapeExportDTO(),
                                                rootFolder As String,
                                                template As ShapeExportTemplate,
                                                selectedFarm As Farm)


        Dim pwxmlfile As New PWXML
        Dim dbaseFile As PWDBase
        Dim shapeFile As PWShape
        Dim beyes As Boolean
        Dim Miny As Double
        Dim MaxY As Double
        Dim MinX As Double
        Dim MAXX As Double
        Dim soiSampleNumber As Short
        dbaseFile = NewDBaseForSoilSample()
        shapeFile = New PWShape(1000, ShapeLibarary.ShapeType.POINTZ, 0, 0, 0, 0, 0, 0, 0, 0)

        beyes = True
        soiSampleNumber = 0
        For Each dbField In fields
            If (dbField.SampleFilename <> "") Then
                If (pwxmlfile.LoadXMLFile(FileHelper.LocalStorage & dbField.SampleFilename)) Then
                    pwxmlfile.ReadXMLHeaderRecord()
                    pwxmlfile.ReadWholeJob()
                    pwxmlfile.CalcSquareExtents()
                    If (pwxmlfile.PWXMLPointCount > 0) Then
                        For I As Long = 0 To pwxmlfile.PWXMLPointCount - 1
                            Dim p = pwxmlfile.PWXMLPoints(I)
                            shapeFile.AddPointObject(p.Longitude, p.Latitude, pwxmlfile.PWXMLHeader.MinX, pwxmlfile.PWXMLHeader.MinY, pwxmlfile.PWXMLHeader.MaxX, pwxmlfile.PWXMLHeader.MaxY)
                            shapeFile.AddPWShapeRecord(soiSampleNumber + 1, ShapeLibarary.ShapeType.POINTZ)
                            AddSoilSampleRecordToDBase(soiSampleNumber + 1, Convert.ToInt32(p.Text), dbaseFile)

                            soiSampleNumber = soiSampleNumber + 1
                        Next

                        ' Only files with at least one point reach this merge, so a file that
                        ' loads but is empty can't widen or seed the box.
                        If (beyes) Then
                            beyes = False
                            MinX = pwxmlfile.PWXMLHeader.MinX
                            Miny = pwxmlfile.PWXMLHeader.MinY
                            MAXX = pwxmlfile.PWXMLHeader.MaxX
                            MaxY = pwxmlfile.PWXMLHeader.MaxY
                        Else
                            MinX = Math.Min(pwxmlfile.PWXMLHeader.MinX, MinX)
                            Miny = Math.Min(pwxmlfile.PWXMLHeader.MinY, Miny)
                            MAXX = Math.Max(pwxmlfile.PWXMLHeader.MaxX, MAXX)
                            MaxY = Math.Max(pwxmlfile.PWXMLHeader.MaxY, MaxY)

                        End If
                    End If
                End If
            End If
        Next
        shapeFile.PWShapeHeader.PWShapeMinX = MinX
        shapeFile.PWShapeHeader.PWShapeMinY = Miny
        shapeFile.PWShapeHeader.PWShapeMaxX = MAXX
        shapeFile.PWShapeHeader.PWShapeMaxY = MaxY


        ' The base name is "<farm>-SoilSamples"; as in the other combined exports, rootFolder must
        ' end with a separator.
        Dim Name As String = FileHelper.SanitizeFileName(selectedFarm.Name + "-SoilSamples", " ")
        Dim shpname = rootFolder & Name & ".shp"
        Dim dbfname = rootFolder & Name & ".dbf"
        Dim shxname = rootFolder & Name & ".shx"

        shapeFile.WriteShapeFile(shpname)
        shapeFile.WriteShxFile(shxname)
        If template.OptionJohnDeereFormat Then
            dbaseFile.DBFWriteJohnDeereFile(dbfname)
        Else
            dbaseFile.DBFWriteFile(dbfname)
        End If
    End Sub

    ''' <summary>
    ''' Computes the bounding box of polyline X by seeding from its first point and widening with
    ''' each later one. For example, points (-97.5, 38.1), (-97.4, 38.2) and (-97.45, 38.0) give
    ''' MinX -97.5, MinY 38.0, MaxX -97.4 and MaxY 38.2. Results return through the ByRef
    ''' parameters.
    ''' </summary>
    Private Shared Sub CalcMinMaxOfZonePoly(pwxmlfile As PWXML, X As Integer, ByRef MinX As Double, ByRef MinY As Double, ByRef MaxX As Double, ByRef MaxY As Double)
        Dim I As Long
        Dim beyes As Boolean = True

        MaxX = 0
        MaxY = 0
        MinX = 0
        MaxY = 0

        For I = 0 To pwxmlfile.PWXMLPolyLine(X).NumPoints - 1
            If (beyes) Then
                MinX = pwxmlfile.PWXMLPolyLine(X).Points(I).Longitude
                MinY = pwxmlfile.PWXMLPolyLine(X).Points(I).Latitude
                MaxX = pwxmlfile.PWXMLPolyLine(X).Points(I).Longitude
                MaxY = pwxmlfile.PWXMLPolyLine(X).Points(I).Latitude
                beyes = False
            Else
                MinX = Math.Min(pwxmlfile.PWXMLPolyLine(X).Points(I).Longitude, MinX)
                MinY = Math.Min(pwxmlfile.PWXMLPolyLine(X).Points(I).Latitude, MinY)
                MaxX = Math.Max(pwxmlfile.PWXMLPolyLine(X).Points(I).Longitude, MaxX)
                MaxY = Math.Max(pwxmlfile.PWXMLPolyLine(X).Points(I).Latitude, MaxY)
            End If
        Next I
    End Sub

    ''' <summary>
    ''' Every polyline of every field's zone map becomes its own polygon object, boxed by
    ''' CalcMinMaxOfZonePoly, with one ID row each; the counter runs over all fields. The overall
    ''' extents come from each file's header box, not from the per-polygon boxes.
    ''' </summary>
    Private Shared Sub ExportCombinedZoneMaps(fields As DataExchangeImportExportWS.ShapeExportDTO(),
                                                rootFolder As String,
                                                template As ShapeExportTemplate,
                                                selectedFarm As Farm)


        Dim pwxmlfile As New PWXML
        Dim dbaseFile As PWDBase
        Dim shapeFile As PWShape
        Dim X As Short
        Dim Y As Short
        Dim tMinX As Double
        Dim tMinY As Double
        Dim tMaxX As Double
        Dim tMaxY As Double

        Dim beyes As Boolean
        Dim Miny As Double
        Dim MaxY As Double
        Dim MinX As Double
        Dim MAXX As Double
        Dim soiSampleNumber As Short
        dbaseFile = NewDBaseForZoneMap()

        shapeFile = New PWShape(1000, ShapeLibarary.ShapeType.POLYGON, 0, 0, 0, 0, 0, 0, 0, 0)

        beyes = True
        soiSampleNumber = 0
        For Each dbField In fields
            If (dbField.ZoneMapFilename <> "") Then
                If (pwxmlfile.LoadXMLFile(FileHelper.LocalStorage & dbField.ZoneMapFilename)) Then
                    pwxmlfile.ReadXMLHeaderRecord()
                    pwxmlfile.ReadWholeJob()
                    pwxmlfile.CalcSquareExtents()
                    If (pwxmlfile.PWXMLPolyLineCount > 0) Then


                        ' Loop bounds go through CShort, which throws OverflowException once a
                        ' count minus one exceeds 32767, so a file can hold at most 32768
                        ' polylines and each polyline at most 32768 points.
                        For X = 0 To CShort(pwxmlfile.PWXMLPolyLineCount - 1)
                            CalcMinMaxOfZonePoly(pwxmlfile, X, tMinX, tMinY, tMaxX, tMaxY)
                            shapeFile.AddPolygonObject(tMinX, tMinY, tMaxX, tMaxY)

                            shapeFile.AddPWShapeRecord(soiSampleNumber + 1, ShapeLibarary.ShapeType.POLYGON)

                            For Y = 0 To CShort(pwxmlfile.PWXMLPolyLine(X).NumPoints - 1)
                                shapeFile.AddPointToPolygonObject(soiSampleNumber, pwxmlfile.PWXMLPolyLine(X).Points(Y).Longitude, pwxmlfile.PWXMLPolyLine(X).Points(Y).Latitude)
                            Next
                            ' The zone row stores the 0-based object index, one below the record
                            ' number given to AddPWShapeRecord.
                            AddZoneMapRecordToDBase(soiSampleNumber, dbaseFile)
                            soiSampleNumber = soiSampleNumber + 1
                        Next
                        If (beyes) Then
                            beyes = False
                            MinX = pwxmlfile.PWXMLHeader.MinX
                            Miny = pwxmlfile.PWXMLHeader.MinY
                            MAXX = pwxmlfile.PWXMLHeader.MaxX
                            MaxY = pwxmlfile.PWXMLHeader.MaxY
                        Else
                            MinX = Math.Min(pwxmlfile.PWXMLHeader.MinX, MinX)
                            Miny = Math.Min(pwxmlfile.PWXMLHeader.MinY, Miny)
                            MAXX = Math.Max(pwxmlfile.PWXMLHeader.MaxX, MAXX)
                            MaxY = Math.Max(pwxmlfile.PWXMLHeader.MaxY, MaxY)
                        End If
                    End If
                End If
            End If
        Next
        shapeFile.PWShapeHeader.PWShapeMinX = MinX
        shapeFile.PWShapeHeader.PWShapeMinY = Miny
        shapeFile.PWShapeHeader.PWShapeMaxX = MAXX
        shapeFile.PWShapeHeader.PWShapeMaxY = MaxY


        Dim Name As String = FileHelper.SanitizeFileName(selectedFarm.Name + "-ZoneMap", " ")
        Dim shpname = rootFolder & Name & ".shp"
        Dim dbfname = rootFolder & Name & ".dbf"
        Dim shxname = rootFolder & Name & ".shx"
        shapeFile.WriteShapeFile(shpname)
        shapeFile.WriteShxFile(shxname)
        If template.OptionJohnDeereFormat Then
            dbaseFile.DBFWriteJohnDeereFile(dbfname)
        Else
            dbaseFile.DBFWriteFile(dbfname)
        End If
    End Sub

    ''' <summary>
    ''' Writes one polygon shapefile set per field. The DBF and PWShape are built as soon as the
    ''' file loads, but they are written only when the file holds at least one polyline. The counter
    ''' restarts at 0 for each field, so every file's objects and rows start at index 0.
    ''' </summary>
    Private Shared Sub ExportIndividualZoneMaps(fields As DataExchangeImportExportWS.ShapeExportDTO(),
                                                rootFolder As String,
                                                template As ShapeExportTemplate,
                                                selectedFarm As Farm)
        Dim pwxmlfile As New PWXML
        Dim X As Short
        Dim Y As Short

        For Each dbField In fields
            If (dbField.ZoneMapFilename <> "") Then


                If (pwxmlfile.LoadXMLFile(FileHelper.LocalStorage & dbField.ZoneMapFilename)) Then


                    pwxmlfile.ReadXMLHeaderRecord()
                    pwxmlfile.ReadWholeJob()
                    pwxmlfile.CalcSquareExtents()
                    Dim dbaseFile As PWDBase = NewDBaseForZoneMap()
                    Dim shapeFile = New PWShape(1000, ShapeLibarary.ShapeType.POLYGON, pwxmlfile.PWXMLHeader.MinX, pwxmlfile.PWXMLHeader.MinY, pwxmlfile.PWXMLHeader.MaxX, pwxmlfile.PWXMLHeader.MaxY, 0, 0, 0, 0)


                    Dim soiSampleNumber As Short = 0

                    If (pwxmlfile.PWXMLPolyLineCount > 0) Then


                        For X = 0 To CShort(pwxmlfile.PWXMLPolyLineCount - 1)
                            Dim tMinX As Double
                            Dim tMinY As Double
                            Dim tMaxX As Double
                            Dim tMaxY As Double
                            CalcMinMaxOfZonePoly(pwxmlfile, X, tMinX, tMinY, tMaxX, tMaxY)
                            shapeFile.AddPolygonObject(tMinX, tMinY, tMaxX, tMaxY)
                            shapeFile.AddPWShapeRecord(soiSampleNumber + 1, ShapeLibarary.ShapeType.POLYGON)

                            For Y = 0 To CShort(pwxmlfile.PWXMLPolyLine(X).NumPoints - 1)
                                shapeFile.AddPointToPolygonObject(soiSampleNumber, pwxmlfile.PWXMLPolyLine(X).Points(Y).Longitude, pwxmlfile.PWXMLPolyLine(X).Points(Y).Latitude)
                            Next
                            AddZoneMapRecordToDBase(soiSampleNumber, dbaseFile)
                            soiSampleNumber = soiSampleNumber + 1
                        Next

                        ' For field "North 40" on farm "Home", the names are "North
                        ' 40-Home-ZoneMap", "Home-North 40-ZoneMap" or the default
                        ' "North40-ZoneMap"; the default form keeps the same suffix here.
                        Dim file As String = ""
                        If (template.OptionFileFormatField = True) Then
                            file = dbField.FieldName + "-" + selectedFarm.Name + "-ZoneMap"
                        ElseIf (template.OptionFileFormatFarm = True) Then
                            file = selectedFarm.Name + "-" + dbField.FieldName + "-ZoneMap"
                        Else
                            file = dbField.FieldName.Replace(" ", "") + "-ZoneMap"
                        End If
                        file = FileHelper.SanitizeFileName(file, " ")
                        Dim shpname = rootFolder & file & ".shp"
                        Dim dbfname = rootFolder & file & ".dbf"
                        Dim shxname = rootFolder & file & ".shx"
                        shapeFile.WriteShapeFile(shpname)
                        shapeFile.WriteShxFile(shxname)
                        If template.OptionJohnDeereFormat Then
                            dbaseFile.DBFWriteJohnDeereFile(dbfname)
                        Else
                            dbaseFile.DBFWriteFile(dbfname)
                        End If

                    End If
                End If
            End If
        Next


    End Sub

    ''' <summary>
    ''' Maps a product name and year to the matching file name on the DTO. Pairs that aren't listed,
    ''' such as Lime year 3 or an unknown product, give "". Both VRT exporters treat "" as no file
    ''' and skip the field. The result is typed Object and is turned back into a String with CStr by
    ''' the callers.
    ''' </summary>
    Private Shared Function ExtractFilenameFromVRT(field As DataExchangeImportExportWS.ShapeExportDTO, product As String, year As Short) As Object
        Dim result As Object
        If (product = "TSP" And year = 1) Then
            result = field.TSP.Year1FileName
        ElseIf (product = "TSP" And year = 2) Then
            result = field.TSP.Year2FileName
        ElseIf (product = "TSP" And year = 3) Then
            result = field.TSP.Year3FileName
        ElseIf (product = "TSP" And year = 4) Then
            result = field.TSP.Year4FileName
        ElseIf (product = "MOP" And year = 1) Then
            result = field.MOP.Year1FileName
        ElseIf (product = "MOP" And year = 2) Then
            result = field.MOP.Year2FileName
        ElseIf (product = "MOP" And year = 3) Then
            result = field.MOP.Year3FileName
        ElseIf (product = "MOP" And year = 4) Then
            result = field.MOP.Year4FileName
        ElseIf (product = "CalMag" And year = 1) Then
            result = field.CalMag.Year1FileName
        ElseIf (product = "CalMag" And year = 2) Then
            result = field.CalMag.Year2FileName
        ElseIf (product = "CalMag" And year = 3) Then
            result = field.CalMag.Year3FileName
        ElseIf (product = "CalMag" And year = 4) Then
            result = field.CalMag.Year4FileName
        ElseIf (product = "Lime" And year = 1) Then
            result = field.Lime.Year1FileName
        ElseIf (product = "Lime" And year = 2) Then
            result = field.Lime.Year2FileName
        Else
            result = ""

        End If
        Return result
    End Function

    ''' <summary>
    ''' Uses the same first-point seeding and widening as CalcMinMaxOfZonePoly, applied to the
    ''' points of VRT polygon X and bounded by its PointsCount.
    ''' </summary>
    Private Shared Sub CalcMinMaxOfVrtPoly(pwxmlfile As PWXML, X As Integer, ByRef MinX As Double, ByRef MinY As Double, ByRef MaxX As Double, ByRef MaxY As Double)
        Dim I As Long
        Dim beyes As Boolean = True

        MaxX = 0
        MaxY = 0
        MinX = 0
        MaxY = 0


        For I = 0 To pwxmlfile.PWXMLPolyVRTPolygons(X).PointsCount - 1
            If (beyes) Then
                MinX = pwxmlfile.PWXMLPolyVRTPolygons(X).Points(I).Longitude
                MinY = pwxmlfile.PWXMLPolyVRTPolygons(X).Points(I).Latitude
                MaxX = pwxmlfile.PWXMLPolyVRTPolygons(X).Points(I).Longitude
                MaxY = pwxmlfile.PWXMLPolyVRTPolygons(X).Points(I).Latitude
                beyes = False
            Else
                MinX = Math.Min(pwxmlfile.PWXMLPolyVRTPolygons(X).Points(I).Longitude, MinX)
                MinY = Math.Min(pwxmlfile.PWXMLPolyVRTPolygons(X).Points(I).Latitude, MinY)
                MaxX = Math.Max(pwxmlfile.PWXMLPolyVRTPolygons(X).Points(I).Longitude, MaxX)
                MaxY = Math.Max(pwxmlfile.PWXMLPolyVRTPolygons(X).Points(I).Latitude, MaxY)
            End If
        Next I
    End Sub

    ''' <summary>
    ''' Combines one product/year pair across all fields into one polygon set. Each VRT polygon
    ''' becomes a shape object with its own box and a DBF row holding its 0-based index and first
    ''' rate. A farm whose fields hold 3 and 2 polygons gives objects 0 to 4 in a single file named
    ''' "&lt;farm&gt;-&lt;product&gt;-&lt;year&gt;".
    ''' </summary>
    Private Shared Sub ExportCombinedVRTMaps(fields As DataExchangeImportExportWS.ShapeExportDTO(),
                                                rootFolder As String,
                                                template As ShapeExportTemplate,
                                                selectedFarm As Farm,
                                                product As String,
                                                year As Short)


        Dim pwxmlfile As New PWXML
        Dim dbaseFile As PWDBase
        Dim shapeFile As PWShape
        Dim X As Short
        Dim Y As Short
        Dim tMinX As Double
        Dim tMinY As Double
        Dim tMaxX As Double
        Dim tMaxY As Double
        Dim fileName As String = ""

        Dim beyes As Boolean
        Dim Miny As Double
        Dim MaxY As Double
        Dim MinX As Double
        Dim MAXX As Double
        Dim soiSampleNumber As Short

        ' The rate column takes the product name, for example "TSP", through NewDBaseForVRTMap.
        dbaseFile = NewDBaseForVRTMap(product)
        shapeFile = New PWShape(1000, ShapeLibarary.ShapeType.POLYGON, 0, 0, 0, 0, 0, 0, 0, 0)

        beyes = True
        soiSampleNumber = 0
        For Each dbField In fields
            ' CStr of a Nothing file name yields Nothing, and VB's string comparison treats
            ' Nothing as equal to "", so such fields are skipped like empty ones.
            fileName = CStr(ExtractFilenameFromVRT(dbField, product, year))
            If (fileName <> "") Then
                If (pwxmlfile.LoadXMLFile(FileHelper.LocalStorage & fileName)) Then

                    pwxmlfile.ReadXMLHeaderRecord()
                    pwxmlfile.ReadWholeJob()
                    pwxmlfile.CalcSquareExtents()
                    If (pwxmlfile.PWXMLPolyVRTPolygonsCount > 0) Then

                        For X = 0 To CShort(pwxmlfile.PWXMLPolyVRTPolygonsCount - 1)

                            CalcMinMaxOfVrtPoly(pwxmlfile, X, tMinX, tMinY, tMaxX, tMaxY)
                            shapeFile.AddPolygonObject(tMinX, tMinY, tMaxX, tMaxY)
                            shapeFile.AddPWShapeRecord(soiSampleNumber + 1, ShapeLibarary.ShapeType.POLYGON)
                            For Y = 0 To CShort(pwxmlfile.PWXMLPolyVRTPolygons(X).PointsCount - 1)
                                shapeFile.AddPointToPolygonObject(soiSampleNumber, pwxmlfile.PWXMLPolyVRTPolygons(X).Points(Y).Longitude, pwxmlfile.PWXMLPolyVRTPolygons(X).Points(Y).Latitude)
                            Next
                            ' Only Rates(0) is exported. It is converted to Single and rounded to
                            ' one decimal by AddVRTMapRecordToDBase.
                            AddVRTMapRecordToDBase(soiSampleNumber, CSng(pwxmlfile.PWXMLPolyVRTPolygons(X).Rates(0)), dbaseFile)
                            soiSampleNumber = soiSampleNumber + 1
                        Next
                        If (beyes) Then
                            beyes = False
                            MinX = pwxmlfile.PWXMLHeader.MinX
                            Miny = pwxmlfile.PWXMLHeader.MinY
                            MAXX = pwxmlfile.PWXMLHeader.MaxX
                            MaxY = pwxmlfile.PWXMLHeader.MaxY
                        Else
                            MinX = Math.Min(pwxmlfile.PWXMLHeader.MinX, MinX)
                            Miny = Math.Min(pwxmlfile.PWXMLHeader.MinY, Miny)
                            MAXX = Math.Max(pwxmlfile.PWXMLHeader.MaxX, MAXX)
                            MaxY = Math.Max(pwxmlfile.PWXMLHeader.MaxY, MaxY)
                        End If
                    End If
                End If
            End If
        Next
        shapeFile.PWShapeHeader.PWShapeMinX = MinX
        shapeFile.PWShapeHeader.PWShapeMinY = Miny
        shapeFile.PWShapeHeader.PWShapeMaxX = MAXX
        shapeFile.PWShapeHeader.PWShapeMaxY = MaxY


        ' For farm "Home", product "TSP" and year 1, the base name is "Home-TSP-1" before
        ' sanitising.
        Dim Name As String = FileHelper.SanitizeFileName(selectedFarm.Name + "-" + product + "-" + year.ToString(), " ")
        Dim shpname = rootFolder & Name & ".shp"
        Dim dbfname = rootFolder & Name & ".dbf"
        Dim shxname = rootFolder & Name & ".shx"
        shapeFile.WriteShapeFile(shpname)
        shapeFile.WriteShxFile(shxname)
        If template.OptionJohnDeereFormat Then
            dbaseFile.DBFWriteJohnDeereFile(dbfname)
        Else
            dbaseFile.DBFWriteFile(dbfname)
        End If
    End Sub

    ''' <summary>
    ''' Writes one polygon set per field for one product/year pair, each with its own counter
    ''' starting at 0. Files that load but hold no VRT polygons produce nothing.
    ''' </summary>
    Private Shared Sub ExportIndividualVRTMaps(fields As DataExchangeImportExportWS.ShapeExportDTO(),
                                                rootFolder As String,
                                                template As ShapeExportTemplate,
                                                selectedFarm As Farm,
                                                product As String,
                                                year As Short)
        Dim pwxmlfile As New PWXML
        Dim X As Short
        Dim Y As Short

        Dim fileName As String = ""

        For Each dbField In fields
            fileName = CStr(ExtractFilenameFromVRT(dbField, product, year))
            If (fileName <> "") Then
                If (pwxmlfile.LoadXMLFile(FileHelper.LocalStorage & fileName)) Then

                    pwxmlfile.ReadXMLHeaderRecord()
                    pwxmlfile.ReadWholeJob()
                    pwxmlfile.CalcSquareExtents()
                    Dim dbaseFile As PWDBase = NewDBaseForVRTMap(product)
                    Dim shapeFile = New PWShape(1000, ShapeLibarary.ShapeType.POLYGON, pwxmlfile.PWXMLHeader.MinX, pwxmlfile.PWXMLHeader.MinY, pwxmlfile.PWXMLHeader.MaxX, pwxmlfile.PWXMLHeader.MaxY, 0, 0, 0, 0)


                    Dim soiSampleNumber As Short = 0

                    If (pwxmlfile.PWXMLPolyVRTPolygonsCount > 0) Then


                        For X = 0 To CShort(pwxmlfile.PWXMLPolyVRTPolygonsCount - 1)
                            Dim tMinX As Double
                            Dim tMinY As Double
                            Dim tMaxX As Double
                            Dim tMaxY As Double
                            CalcMinMaxOfVrtPoly(pwxmlfile, X, tMinX, tMinY, tMaxX, tMaxY)
                            shapeFile.AddPolygonObject(tMinX, tMinY, tMaxX, tMaxY)

                            shapeFile.AddPWShapeRecord(soiSampleNumber + 1, ShapeLibarary.ShapeType.POLYGON)

                            For Y = 0 To CShort(pwxmlfile.PWXMLPolyVRTPolygons(X).PointsCount - 1)
                                shapeFile.AddPointToPolygonObject(soiSampleNumber, pwxmlfile.PWXMLPolyVRTPolygons(X).Points(Y).Longitude, pwxmlfile.PWXMLPolyVRTPolygons(X).Points(Y).Latitude)
                            Next
                            AddVRTMapRecordToDBase(soiSampleNumber, CSng(pwxmlfile.PWXMLPolyVRTPolygons(X).Rates(0)), dbaseFile)
                            soiSampleNumber = soiSampleNumber + 1
                        Next

                        ' For field "North 40", farm "Home", product "MOP" and year 2, the forms
                        ' are "North 40-Home-MOP-2", "Home-North 40-MOP-2" and the default
                        ' "North40-MOP-2".
                        Dim file As String = ""
                        If (template.OptionFileFormatField = True) Then
                            file = dbField.FieldName + "-" + selectedFarm.Name + "-" + product + "-" + year.ToString()
                        ElseIf (template.OptionFileFormatFarm = True) Then
                            file = selectedFarm.Name + "-" + dbField.FieldName + "-" + product + "-" + year.ToString()
                        Else
                            file = dbField.FieldName.Replace(" ", "") + "-" + product + "-" + year.ToString()
                        End If
                        ' Names built by the template exports pass through SanitizeFileName, and
                        ' only after the naming option has been applied.
                        file = FileHelper.SanitizeFileName(file, " ")

                        ' Base name and extension are joined directly to rootFolder, so the three
                        ' files of one field and pair sit side by side under that folder.
                        Dim shpname = rootFolder & file & ".shp"
                        Dim dbfname = rootFolder & file & ".dbf"
                        Dim shxname = rootFolder & file & ".shx"
                        shapeFile.WriteShapeFile(shpname)
                        shapeFile.WriteShxFile(shxname)
                        If template.OptionJohnDeereFormat Then
                            dbaseFile.DBFWriteJohnDeereFile(dbfname)
                        Else
                            dbaseFile.DBFWriteFile(dbfname)
                        End If

                    End If
                End If
            End If
        Next

    End Sub

End Class
