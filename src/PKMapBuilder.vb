''' <summary>
''' Turns soil sample results into nutrient maps, then into variable-rate fertiliser maps, each
''' written as a PWXML file with a Mercator snapshot and a legend file beside it. A nutrient map
''' comes either from a zone map, where each sample colours the zone it falls in, or from a grid
''' that gstat inverse-distance interpolation builds from sample.xml inside boundary.xml. The VRT
''' builders read a nutrient map back and compute a rounded rate per grid cell or zone through the
''' private CalcPRate, CalcKRate and CalcMgRate band tables. They give each distinct rate its own
''' legend colour and return the total product. Every method is shared and reads the shared
''' CustomerData, ColorRanges, Crops, OrganicProducts and FertProducts lists, so those must be
''' filled before any call.
''' </summary>
Public Class PKMapBuilder

    ''' <summary>
    ''' Always writes output_&lt;Nutrient&gt;.xml in DataFolder, then its snapshot and legend, even
    ''' when LoadXMLFile returns False, because those steps sit outside the If.
    ''' </summary>
    Public Shared Sub BuildNutrientMapZone(ByVal Nutrient As String, ByVal ZoneMapFilename As String)
        Dim NewXml As String = FileHelper.DataFolder & "output_" & Nutrient & ".xml"
        ' Handed to the snapshot call below as its second file argument, the same sample.xml that
        ' BuildNutrientMapGrid uses as contour input.
        Dim SnapshotPath As String = FileHelper.DataFolder & "sample.xml"

        Dim pkmapxml As New Patchwork.Libraries.PWXML.Win32.PWXML
        Dim PolyNumber As Long
        Dim Valuenow As Double
        Dim valueColor As String = ""
        ' Drives both the per-sample colour lookup and the legend bands; the legend block treats
        ' -1 as no matching range.
        Dim colorIdx As Short = ColorRanges.FindColorRangeByName(Nutrient)

        If pkmapxml.LoadXMLFile(FileHelper.LocalStorage & ZoneMapFilename) Then
            ' These calls run in this order before any sample is placed: read the zone polygons,
            ' add the nutrient column, then convert the header to a contour-map header.
            pkmapxml.ReadBackgroundMap()

            'Add column for Nutrient to map
            pkmapxml.AddContourMapColumn(Nutrient)
            pkmapxml.ConvertZoneMapHeaderToThisContourMapHeader()

            ' Each sample is located by longitude then latitude, and -1 means it lies in no zone
            ' and is skipped. Several samples can land in one zone, and each makes its own
            ' ConvertZoneMapToContourNutrientMap call for that zone.
            For SampleIdx As Integer = 0 To CustomerData.SampleResults.Count - 1
                PolyNumber = CLng(pkmapxml.WhichZoneAmIIn(CustomerData.SampleResults(SampleIdx).Longitude, CustomerData.SampleResults(SampleIdx).Latitude))
                If PolyNumber <> -1 Then
                    ' Only P, K, Mg and pH select a value. For any other name, Valuenow and
                    ' valueColor keep what the previous sample set, which is 0 and "" for the
                    ' first.
                    If Nutrient = "P" Then
                        Valuenow = CustomerData.SampleResults(SampleIdx).SamplePValue
                        ' The colour lookup uses the value rounded to a whole number, but the
                        ' unrounded value is stored in the zone. Math.Round rounds halves to even,
                        ' so 12.5 looks up 12 and 13.5 looks up 14.
                        valueColor = ColorRanges.GetColorForValue(colorIdx, Math.Round(Valuenow))
                    End If

                    If Nutrient = "K" Then
                        Valuenow = CustomerData.SampleResults(SampleIdx).SampleKValue
                        valueColor = ColorRanges.GetColorForValue(colorIdx, Math.Round(Valuenow))
                    End If

                    If Nutrient = "Mg" Then
                        Valuenow = CustomerData.SampleResults(SampleIdx).SampleMgValue
                        valueColor = ColorRanges.GetColorForValue(colorIdx, Math.Round(Valuenow))
                    End If

                    If Nutrient = "pH" Then
                        Valuenow = CustomerData.SampleResults(SampleIdx).SamplePhValue
                        ' pH keeps one decimal for the colour lookup, so 6.47 looks up 6.5.
                        valueColor = ColorRanges.GetColorForValue(colorIdx, Math.Round(Valuenow, 1))
                    End If

                    ' Stores the raw value and its colour on the zone found above.
                    pkmapxml.ConvertZoneMapToContourNutrientMap(PolyNumber, Valuenow, valueColor)

                End If
            Next

        End If

        ' Written whether or not any sample fell inside a zone.
        pkmapxml.WriteXMLDataToDisk(NewXml, "BBCore", True, "WT3")
        Snapshot.CreateSnapshotFromPWXMLUsingMercator(NewXml, SnapshotPath, 1000, 1000, True, Nutrient, System.Drawing.Color.Red, "", Nothing)
        Dim NutrientLegend As New SnapshotLegend(False)
        ' Walks the bands from the highest index down, so the legend lists the top band first.
        ' Take three bands with LowerValue 0, 10 and 20, and a middle band whose UpperValue is 20.
        ' The labels come out as "20 > ", "10 - 20" and "< 10". The top band shows only its lower
        ' bound, the bottom band is labelled with the lower bound of the band above it, and middle
        ' bands show both bounds.
        If colorIdx <> -1 Then
            ' Output legend text
            For i As Integer = ColorRanges.ColorRangeList(colorIdx).IndicyValues.Count - 1 To 0 Step -1
                Dim Ltext As String = ""
                If ColorRanges.ColorRangeList(colorIdx).NumDecimals = 0 Then
                    ' The bottom-band label reads IndicyValues(1), so this branch needs at least
                    ' two bands.
                    If i = 0 Then
                        Ltext = "< " & Math.Round(ColorRanges.ColorRangeList(colorIdx).IndicyValues(i + 1).LowerValue, ColorRanges.ColorRangeList(colorIdx).NumDecimals).ToString
                    Else
                        If i = ColorRanges.ColorRangeList(colorIdx).IndicyValues.Count - 1 Then
                            Ltext = Math.Round(ColorRanges.ColorRangeList(colorIdx).IndicyValues(i).LowerValue, ColorRanges.ColorRangeList(colorIdx).NumDecimals).ToString & " > "
                        Else
                            Ltext = Math.Round(ColorRanges.ColorRangeList(colorIdx).IndicyValues(i).LowerValue, ColorRanges.ColorRangeList(colorIdx).NumDecimals).ToString & " - " & Math.Round(ColorRanges.ColorRangeList(colorIdx).IndicyValues(i).UpperValue, ColorRanges.ColorRangeList(colorIdx).NumDecimals).ToString
                        End If
                    End If
                Else
                    ' When NumDecimals is not zero, each lower bound is formatted with "0.0", so 5
                    ' shows as "5.0" and is cut to one decimal place whatever NumDecimals is. The
                    ' upper bound in a middle-band label keeps default formatting.
                    If i = 0 Then
                        Ltext = "< " & Math.Round(ColorRanges.ColorRangeList(colorIdx).IndicyValues(i + 1).LowerValue, ColorRanges.ColorRangeList(colorIdx).NumDecimals).ToString("0.0")
                    Else
                        If i = ColorRanges.ColorRangeList(colorIdx).IndicyValues.Count - 1 Then
                            Ltext = Math.Round(ColorRanges.ColorRangeList(colorIdx).IndicyValues(i).LowerValue, ColorRanges.ColorRangeList(colorIdx).NumDecimals).ToString("0.0") & " > "
                        Else
                            Ltext = Math.Round(ColorRanges.ColorRangeList(colorIdx).IndicyValues(i).LowerValue, ColorRanges.ColorRangeList(colorIdx).NumDecimals).ToString("0.0") & " - " & Math.Round(ColorRanges.ColorRangeList(colorIdx).IndicyValues(i).UpperValue, ColorRanges.ColorRangeList(colorIdx).NumDecimals).ToString
                        End If
                    End If
                End If
                ' Each label is paired with its own band's RangeColor, so labels and colours stay
                ' in step.
                NutrientLegend.AddNewTextAndColor(Ltext, ColorRanges.ColorRangeList(colorIdx).IndicyValues(i).RangeColor)
            Next
        End If
        ' The legend name is derived from the output XML name, so the legend sits beside its map.
        ' It is written even when colorIdx is -1, with no band added here.
        NutrientLegend.WriteLegendFile(NutrientLegend.LegendFileNameFromFilename(NewXml))
    End Sub

    ''' <summary>
    ''' Interpolates sample.xml inside boundary.xml with gstat inverse distance and writes
    ''' output_&lt;Nutrient&gt;.xml to DataFolder. The snapshot and legend follow only when
    ''' GStatRunInverseDistance returns True; otherwise the method ends with no error raised here.
    ''' </summary>
    Public Shared Sub BuildNutrientMapGrid(ByVal Nutrient As String)
        Dim pkcontour As New Patchwork.Libraries.PWContour.Win32.PWContour
        Dim colorIdx As Short = ColorRanges.FindColorRangeByName(Nutrient)
        pkcontour.BoundaryFile = FileHelper.DataFolder & "boundary.xml"
        pkcontour.InputFile = FileHelper.DataFolder & "sample.xml"
        ' These zero and False filter settings are applied on every run; callers cannot pass
        ' filter options for the grid build.
        pkcontour.FilterPercentage = 0.0
        pkcontour.DataColumn = Nutrient
        ' Without a colour range for Nutrient, ColourCount stays unset and the -1 check below
        ' applies.
        If colorIdx <> -1 Then pkcontour.ColourCount = ColorRanges.ColorRangeList(colorIdx).IndicyValues.Count
        pkcontour.SizeFilter = 0.0
        pkcontour.Central3ColourPercentage = 0.0
        pkcontour.MostAgressiveFilter = False
        pkcontour.OutputFile = FileHelper.DataFolder & "output_" & Nutrient & ".xml"
        pkcontour.ColorRangeFileName = FileHelper.DataFolder & "colors.txt"
        ' The gstat subfolder of DataFolder is passed to the run, and only a True result leads on
        ' to the snapshot and legend.
        If pkcontour.GStatRunInverseDistance(FileHelper.DataFolder & "gstat\") = True Then
            'Create snapshot
            Snapshot.CreateSnapshotFromPWXMLUsingMercator(pkcontour.OutputFile, pkcontour.InputFile, 1000, 1000, True, Nutrient, System.Drawing.Color.Red, "", Nothing)
            ' Create legends
            Dim NutrientLegend As New SnapshotLegend(False)
            ' Same labels as in BuildNutrientMapZone: highest band first, the bottom band as "< "
            ' plus the next band's lower bound, and the top band as its lower bound plus " > ".
            If colorIdx <> -1 Then
                ' Output legend text
                For i As Integer = ColorRanges.ColorRangeList(colorIdx).IndicyValues.Count - 1 To 0 Step -1
                    Dim Ltext As String = ""
                    If ColorRanges.ColorRangeList(colorIdx).NumDecimals = 0 Then
                        If i = 0 Then
                            Ltext = "< " & Math.Round(ColorRanges.ColorRangeList(colorIdx).IndicyValues(i + 1).LowerValue, ColorRanges.ColorRangeList(colorIdx).NumDecimals).ToString
                        Else
                            If i = ColorRanges.ColorRangeList(colorIdx).IndicyValues.Count - 1 Then
                                Ltext = Math.Round(ColorRanges.ColorRangeList(colorIdx).IndicyValues(i).LowerValue, ColorRanges.ColorRangeList(colorIdx).NumDecimals).ToString & " > "
                            Else
                                Ltext = Math.Round(ColorRanges.ColorRangeList(colorIdx).IndicyValues(i).LowerValue, ColorRanges.ColorRangeList(colorIdx).NumDecimals).ToString & " - " & Math.Round(ColorRanges.ColorRangeList(colorIdx).IndicyValues(i).UpperValue, ColorRanges.ColorRangeList(colorIdx).NumDecimals).ToString
                            End If
                        End If
                    Else
                        If i = 0 Then
                            Ltext = "< " & Math.Round(ColorRanges.ColorRangeList(colorIdx).IndicyValues(i + 1).LowerValue, ColorRanges.ColorRangeList(colorIdx).NumDecimals).ToString("0.0")
                        Else
                            If i = ColorRanges.ColorRangeList(colorIdx).IndicyValues.Count - 1 Then
                                Ltext = Math.Round(ColorRanges.ColorRangeList(colorIdx).IndicyValues(i).LowerValue, ColorRanges.ColorRangeList(colorIdx).NumDecimals).ToString("0.0") & " > "
                            Else
                                Ltext = Math.Round(ColorRanges.ColorRangeList(colorIdx).IndicyValues(i).LowerValue, ColorRanges.ColorRangeList(colorIdx).NumDecimals).ToString("0.0") & " - " & Math.Round(ColorRanges.ColorRangeList(colorIdx).IndicyValues(i).UpperValue, ColorRanges.ColorRangeList(colorIdx).NumDecimals).ToString
                            End If
                        End If
                    End If
                    NutrientLegend.AddNewTextAndColor(Ltext, ColorRanges.ColorRangeList(colorIdx).IndicyValues(i).RangeColor)
                Next
            End If
            NutrientLegend.WriteLegendFile(NutrientLegend.LegendFileNameFromFilename(pkcontour.OutputFile))
        End If
    End Sub

    ''' <summary>
    ''' Inserts -&lt;product&gt;&lt;postfix&gt; before each ".xml" in the name. For example,
    ''' "output_P.xml" with product "Blend" and postfix "yr2" gives "output_P-Blendyr2.xml". A name
    ''' without ".xml" comes back unchanged.
    ''' </summary>
    Public Shared Function BuildVRTMapFilenameFromNutrientFilename(ByVal XmlFilename As String, ByVal productname As String, ByVal postfix As String) As String
        BuildVRTMapFilenameFromNutrientFilename = XmlFilename.Replace(".xml", "-" & productname & postfix & ".xml")
    End Function

    ''' <summary>
    ''' Returns GridCellSizeM passed through Single, so the Double result carries only Single
    ''' precision. Before loading, it deletes any .bgf file found by swapping "xml" for "bgf" in the
    ''' path (field.xml gives field.bgf), so LoadBoundaryGrid never finds an old one there.
    ''' </summary>
    Public Shared Function GetGridSize(ByVal BoundaryXMLFileName As String) As Double

        Dim grid As New BoundaryGridHelper()

        FileHelper.DeleteFile(BoundaryXMLFileName.Replace("xml", "bgf"))
        grid.LoadBoundaryGrid(BoundaryXMLFileName)

        GetGridSize = CSng(grid.GridCellSizeM)

    End Function

    ''' <summary>
    ''' Returns the total product, summed over the grid cells inside the boundary. NewMapFilename
    ''' ends as a bare file name with no folder. If the nutrient map fails to load, nothing is
    ''' written, the total is 0, and NewMapFilename becomes the file-name part of what the caller
    ''' passed in.
    ''' </summary>
    Public Shared Function BuildVRTMapGrid(ByVal BoundaryXMLFileName As String, ByVal NutrientMapXMLFilename As String, ByVal ProcessedFolder As String, ByVal SelectedCropId As Long, ByVal SelectedCropYield As Single, ByVal SelectedOrganicProductId As Long, ByVal SelectedOrganicRate As Single, ByVal SelectedFertId As Integer, ByRef NewMapFilename As String, ByVal NutrientToProcess As String, ByVal YearToProcess As Short) As Single
        Dim sTotalProductUsed As Single = 0.0
        Dim sCellProductInKGs As Single = 0.0
        Dim sCellCoveragePerc As Single = 0.0
        Dim FieldSize As Double

        Dim boundxml As New Patchwork.Libraries.PWXML.Win32.PWXML
        ' FieldSize stays 0 if the boundary fails to load; it is used only as a note on the
        ' output.
        If boundxml.LoadXMLFile(BoundaryXMLFileName) Then
            boundxml.ReadWholeJob()
            FieldSize = boundxml.CalcAreaOfPolygon()
        End If

        Dim mapPoints As New PointData
        ' Point values come from the .grd file that shares the nutrient map's name (output_P.xml
        ' reads output_P.grd), read against the boundary.
        mapPoints.ReadGridValues(NutrientMapXMLFilename.Replace(".xml", ".grd"), BoundaryXMLFileName)

        Dim grid As New BoundaryGridHelper()
        ' As in GetGridSize, any existing .bgf beside the boundary is removed before the grid is
        ' loaded.
        FileHelper.DeleteFile(BoundaryXMLFileName.Replace("xml", "bgf"))
        grid.LoadBoundaryGrid(BoundaryXMLFileName)
        ' Holds the grid cell side length from GridCellSizeM, which is squared below to get each
        ' cell's area share.
        sCellCoveragePerc = grid.GridCellSizeM

        ' The order matters: place every point in the cell under its GPS position, then average,
        ' then fill empty cells from their nearest neighbours.
        For i As Integer = 0 To mapPoints.PointValues.Count - 1
            grid.SetCellValueFromLatLong(mapPoints.PointValues(i).GPSx, mapPoints.PointValues(i).GPSy, mapPoints.PointValues(i).Value)
        Next
        grid.FinallyAverageAllValues()
        grid.ScanForCellsWithNoValuesAndUseNearestNeighbourToCorrect()

        'Contourmap file
        Dim contourxml As New Patchwork.Libraries.PWXML.Win32.PWXML
        ' The header, the rate column name and the output file name all read FertProductList at
        ' this index.
        Dim ProductIndex As Long = FertProducts.FindProductIndexbyId(SelectedFertId)
        Dim CropIndex As Long = Crops.FindIndexById(SelectedCropId)
        Dim OrganicIndex As Long = OrganicProducts.FindIndexById(SelectedOrganicProductId)
        Dim NewVRTRate As Double
        Dim ModRate As Double
        If contourxml.LoadXMLFile(NutrientMapXMLFilename) Then
            contourxml.ReadContourMapJob()
            'Correct header
            contourxml.PWXMLHeader.OptypeId = 7
            contourxml.PWXMLHeader.OpTypeName = "VRT- " & FertProducts.FertProductList(ProductIndex).Name
            contourxml.PWXMLHeader.OpSubtypename = FertProducts.FertProductList(ProductIndex).Name
            ' Grid cells replace the contour polygons here. The polygon and value-name lists are
            ' reset to counts of 0, and each new array has one empty slot because a VB upper bound
            ' of 0 gives one element.
            contourxml.PWXMLContourMap.PolygonCount = 0
            contourxml.PWXMLContourMap.Polygons = New Patchwork.Libraries.PWXML.Win32.PWXMLContourMapPolygonType(0) {}
            contourxml.PWXMLContourMap.ValueCount = 0
            contourxml.PWXMLContourMap.ValueNames = New String(0) {}
            'Remove any shape file polygons
            contourxml.ClearShapeVRTPolygons()
            ' Names the first VRT rate column after the product; each cell polygon below carries
            ' one rate in it.
            contourxml.PWXMLPolyVRTRateColumnNames(0) = FertProducts.FertProductList(ProductIndex).Name
            ' With YearToProcess 2, the postfix is "yr2".
            NewMapFilename = BuildVRTMapFilenameFromNutrientFilename(NutrientMapXMLFilename, FertProducts.FertProductList(ProductIndex).Name, "yr" & YearToProcess.ToString)
            Dim NewPolyNumber As Integer
            Dim SizeM2 As Double

            ' Create legend
            Dim NutrientLegend As New SnapshotLegend(False)
            ' The legend starts empty and then gets a fixed "0" entry with colour 0, so other
            ' rates take the following colours in order of first appearance.
            NutrientLegend.colors.Clear()
            NutrientLegend.text.Clear()
            Dim _colourHelper As New ColourHelper()
            _colourHelper.NewListOfColor()
            NutrientLegend.AddNewTextValueAndColour("0", 0, _colourHelper.GetColor(0))

            For cellNumber As Integer = 0 To grid.GridCells.Count - 1
                'Grid Centers, will be the corners in the final map.
                If grid.CalcAllPointsOutsideBoundaryForThisCell(cellNumber) = False Then

                    Dim coords As BoundaryCellCoord() = grid.GetCoordsOfCell(cellNumber)
                    NewPolyNumber = CInt(contourxml.AddShapeVRTPolygon())

                    ' Writes five coordinates per cell polygon, indexes 0 to 4 of GetCoordsOfCell.
                    For idx = 0 To 4
                        contourxml.AddShapeVRTPoint(NewPolyNumber, coords(idx).X, coords(idx).Y)
                    Next

                    ' Only P, K and Mg produce a rate; for other names NewVRTRate keeps the
                    ' previous cell's rate, or 0 for the first cell. Rates round to whole numbers
                    ' with halves to even, so 150.5 becomes 150.
                    If NutrientToProcess = "P" Then
                        NewVRTRate = Math.Round(CalcPRate(grid.GridCells(cellNumber).CellValue, CropIndex, SelectedCropYield, OrganicIndex, SelectedOrganicRate, ProductIndex))
                    End If

                    If NutrientToProcess = "K" Then
                        NewVRTRate = Math.Round(CalcKRate(grid.GridCells(cellNumber).CellValue, CropIndex, SelectedCropYield, OrganicIndex, SelectedOrganicRate, ProductIndex))
                    End If

                    If NutrientToProcess = "Mg" Then
                        NewVRTRate = Math.Round(CalcMgRate(grid.GridCells(cellNumber).CellValue, CropIndex, SelectedCropYield, OrganicIndex, SelectedOrganicRate, ProductIndex))
                    End If

                    ' Turns the cell's percentage inside the boundary into a fraction, so 75 gives
                    ' 0.75.
                    Dim cellCoverage As Double = grid.GetPercentageForCell(cellNumber) / 100

                    ' The area share is the side squared, over 10000, times the inside fraction.
                    ' With a side of 20 and 75% inside, this is 400 / 10000 * 0.75 = 0.03, so a
                    ' rate of 150 adds 4.5 to the total.
                    SizeM2 = sCellCoveragePerc * sCellCoveragePerc / 10000 * cellCoverage
                    sCellProductInKGs = NewVRTRate * SizeM2
                    sTotalProductUsed += sCellProductInKGs

                    ' Stores the grid cell number as the polygon's second value; the other four
                    ' values are zero.
                    contourxml.AddRateToShapeVRTPolygon(CLng(NewPolyNumber), NewVRTRate, CDbl(cellNumber), 0, 0, 0, 0)

                    ' if this rate has not yet been added to the legend values
                    If NutrientLegend.FindValue(NewVRTRate) = False Then
                        ' A new rate takes the colour at index GetNumColours(). With the 0 entry
                        ' and two earlier rates present, a third new rate gets colour 3.
                        NutrientLegend.AddNewTextValueAndColour(NewVRTRate.ToString, NewVRTRate, _colourHelper.GetColor(NutrientLegend.GetNumColours()))
                    End If

                    ' The colour is read back from the legend, so the map and the legend agree for
                    ' each rate.
                    Dim ValueColor As String = NutrientLegend.GetColourForValue(NewVRTRate)
                    contourxml.SetShapeVRTPolygonColour(NewPolyNumber, ValueColor)
                End If
            Next

            ' Sorting runs only after every rate has been added.
            NutrientLegend.SortTextValues()

            ' TotalProduct and FieldSize are stored as text notes, rounded to three decimals.
            contourxml.AddNoteAndResultAsText("TotalProduct", Math.Round(sTotalProductUsed, 3).ToString)
            contourxml.AddNoteAndResultAsText("FieldSize", Math.Round(FieldSize, 3).ToString)

            contourxml.WriteXMLDataToDisk(NewMapFilename, "BBCore", True, "WT3")
            ' Cell values are saved alongside the new map, under a name derived from
            ' NewMapFilename.
            grid.WriteGridValuesToFile(NewMapFilename)
            Call Snapshot.CreateSnapshotFromPWXMLUsingMercator(NewMapFilename, "", 1000, 1000, False, FertProducts.FertProductList(ProductIndex).Name, System.Drawing.Color.AliceBlue, "", Nothing)

            NutrientLegend.WriteLegendFile(NutrientLegend.LegendFileNameFromFilename(NewMapFilename))
        End If
        ' Strips the folder, so the caller receives only the file name.
        NewMapFilename = System.IO.Path.GetFileName(NewMapFilename)
        BuildVRTMapGrid = sTotalProductUsed

    End Function

    ''' <summary>
    ''' Each polygon of the nutrient contour map becomes a VRT polygon with the same outline, rated
    ''' from its first value. The method returns the total of each VRT polygon's rate times
    ''' CalcVRTPolySize. NewMapFilename ends as a bare file name. If the nutrient map fails to load,
    ''' the total is 0 and nothing is written.
    ''' </summary>
    Public Shared Function BuildVRTMapZone(ByVal BoundaryXMLFilename As String, ByVal NutrientMapXMLFilename As String, ByVal ProcessedFolder As String, ByVal SelectedCropId As Long, ByVal SelectedCropYield As Single, ByVal SelectedOrganicProductId As Long, ByVal SelectedOrganicRate As Single, ByVal SelectedFertId As Integer, ByRef NewMapFilename As String, ByVal NutrientToProcess As String, ByVal YearToProcess As Short) As Single
        Dim sTotalProductUsed As Single = 0
        Dim sCellProductInKGs As Single = 0
        Dim FieldSize As Double

        'Read boundary file
        Dim boundxml As New Patchwork.Libraries.PWXML.Win32.PWXML
        If boundxml.LoadXMLFile(BoundaryXMLFilename) Then
            boundxml.ReadWholeJob()
            FieldSize = boundxml.CalcAreaOfPolygon()
        End If


        'Contourmap file
        Dim contourxml As New Patchwork.Libraries.PWXML.Win32.PWXML
        Dim ProductIndex As Long = FertProducts.FindProductIndexbyId(SelectedFertId)
        Dim CropIndex As Long = Crops.FindIndexById(SelectedCropId)
        Dim OrganicIndex As Long = OrganicProducts.FindIndexById(SelectedOrganicProductId)
        Dim NewVRTRate As Double
        If contourxml.LoadXMLFile(NutrientMapXMLFilename) Then
            contourxml.ReadContourMapJob()
            'Correct header
            contourxml.PWXMLHeader.OptypeId = 7
            contourxml.PWXMLHeader.OpTypeName = "VRT- " & FertProducts.FertProductList(ProductIndex).Name
            contourxml.PWXMLHeader.OpSubtypename = FertProducts.FertProductList(ProductIndex).Name
            'Remove any shape file polygons
            contourxml.ClearShapeVRTPolygons()
            contourxml.PWXMLPolyVRTRateColumnNames(0) = FertProducts.FertProductList(ProductIndex).Name
            NewMapFilename = BuildVRTMapFilenameFromNutrientFilename(NutrientMapXMLFilename, FertProducts.FertProductList(ProductIndex).Name, "yr" & YearToProcess.ToString)
            Dim NewPolyNumber As Integer

            ' Create legend
            Dim NutrientLegend As New SnapshotLegend(False)
            NutrientLegend.colors.Clear()
            NutrientLegend.text.Clear()
            Dim _colourHelper As New ColourHelper()
            _colourHelper.NewListOfColor()
            NutrientLegend.AddNewTextValueAndColour("0", 0, _colourHelper.GetColor(0))

            ' Values(0) is taken as the zone's nutrient reading. Only P, K and Mg set a rate;
            ' other names keep the previous zone's rate, or 0 for the first zone.
            For PolyNumber As Integer = 0 To contourxml.PWXMLContourMap.Polygons.Count - 1

                If NutrientToProcess = "P" Then
                    NewVRTRate = Math.Round(CalcPRate(contourxml.PWXMLContourMap.Polygons(PolyNumber).Values(0), CropIndex, SelectedCropYield, OrganicIndex, SelectedOrganicRate, ProductIndex))
                End If

                If NutrientToProcess = "K" Then
                    NewVRTRate = Math.Round(CalcKRate(contourxml.PWXMLContourMap.Polygons(PolyNumber).Values(0), CropIndex, SelectedCropYield, OrganicIndex, SelectedOrganicRate, ProductIndex))
                End If

                If NutrientToProcess = "Mg" Then
                    NewVRTRate = Math.Round(CalcMgRate(contourxml.PWXMLContourMap.Polygons(PolyNumber).Values(0), CropIndex, SelectedCropYield, OrganicIndex, SelectedOrganicRate, ProductIndex))
                End If

                NewPolyNumber = CInt(contourxml.AddShapeVRTPolygon())
                ' Copies each zone point, longitude then latitude, so the new polygon keeps the
                ' zone's outline.
                For PointNumber As Integer = 0 To contourxml.PWXMLContourMap.Polygons(PolyNumber).PointCount - 1
                    contourxml.AddShapeVRTPoint(NewPolyNumber, contourxml.PWXMLContourMap.Polygons(PolyNumber).Points(PointNumber).Longitude, contourxml.PWXMLContourMap.Polygons(PolyNumber).Points(PointNumber).Latitude)
                Next

                ' Stores the source zone index as the polygon's second value.
                contourxml.AddRateToShapeVRTPolygon(CLng(NewPolyNumber), NewVRTRate, CDbl(PolyNumber), 0, 0, 0, 0)

                ' if this rate has not yet been added to the legend values
                If NutrientLegend.FindValue(NewVRTRate) = False Then
                    NutrientLegend.AddNewTextValueAndColour(NewVRTRate.ToString, NewVRTRate, _colourHelper.GetColor(NutrientLegend.GetNumColours()))
                End If

                Dim ValueColor As String = NutrientLegend.GetColourForValue(NewVRTRate)
                contourxml.SetShapeVRTPolygonColour(NewPolyNumber, ValueColor)
            Next

            ' Totals in a second pass, after every rate is set. Each polygon adds Rates(0) times
            ' CalcVRTPolySize, narrowed to Single, so a rate of 120 on a size of 2.5 adds 300.
            For PolyNumber As Integer = 0 To contourxml.PWXMLPolyVRTPolygonsCount - 1
                Dim cellSize As Double = contourxml.CalcVRTPolySize(PolyNumber)
                sCellProductInKGs = CSng(contourxml.PWXMLPolyVRTPolygons(PolyNumber).Rates(0) * cellSize)
                sTotalProductUsed += sCellProductInKGs
            Next
            NutrientLegend.SortTextValues()

            contourxml.AddNoteAndResultAsText("TotalProduct", Math.Round(sTotalProductUsed, 3).ToString)
            contourxml.AddNoteAndResultAsText("FieldSize", Math.Round(FieldSize, 3).ToString)

            contourxml.WriteXMLDataToDisk(NewMapFilename, "BBCore", True, "WT3")
            Call Snapshot.CreateSnapshotFromPWXMLUsingMercator(NewMapFilename, "", 1000, 1000, False, FertProducts.FertProductList(ProductIndex).Name, System.Drawing.Color.AliceBlue, "", Nothing)
            NutrientLegend.WriteLegendFile(NutrientLegend.LegendFileNameFromFilename(NewMapFilename))
        End If
        NewMapFilename = System.IO.Path.GetFileName(NewMapFilename)
        BuildVRTMapZone = sTotalProductUsed

    End Function

    ''' <summary>
    ''' Picks a base rate from the crop's band table for the reading, then adds a yield term when
    ''' the target beats the assumed yield. It subtracts organic supply and divides the remainder by
    ''' the product's AvailPercent. Nothing clamps the result, so organic supply above the need
    ''' gives a negative rate.
    ''' </summary>
    Private Shared Function CalcPRate(ByVal ppm As Single, ByVal CropIndex As Long, ByVal CropTargetYield As Single, ByVal OrganicIndex As Long, ByVal OrganicRate As Single, ByVal FertProductIndex As Long) As Single
        Dim BaseRate As Single = 0.0
        Dim YieldRequirement As Single = 0.0 ' Difference in Target Yield above assumed yield multiplied by crop off-take 
        Dim OrganicPProvided As Single = 0.0
        Dim FertSourceN As Single = 0.0

        ' A reading of exactly 0 uses PNoRate. Readings above 0 but under 1, or 9999 and over,
        ' match no band and leave BaseRate at 0. A reading of 12 falls in 10 to 13 and uses P_1.
        If ppm = 0 Then BaseRate = Crops.CropList(CropIndex).PNoRate
        If ppm >= 1 And ppm < 10.0 Then BaseRate = Crops.CropList(CropIndex).P0
        If ppm >= 10.0 And ppm < 13.0 Then BaseRate = Crops.CropList(CropIndex).P_1
        If ppm >= 13.0 And ppm < 16.0 Then BaseRate = Crops.CropList(CropIndex).P1
        If ppm >= 16.0 And ppm < 21.0 Then BaseRate = Crops.CropList(CropIndex).P_2
        If ppm >= 21.0 And ppm < 26.0 Then BaseRate = Crops.CropList(CropIndex).P2
        If ppm >= 26.0 And ppm < 36.0 Then BaseRate = Crops.CropList(CropIndex).P_3
        If ppm >= 36.0 And ppm < 46.0 Then BaseRate = Crops.CropList(CropIndex).P3
        If ppm >= 46.0 And ppm < 58.0 Then BaseRate = Crops.CropList(CropIndex).P_4
        If ppm >= 58.0 And ppm < 71.0 Then BaseRate = Crops.CropList(CropIndex).P4
        If ppm >= 71.0 And ppm < 85.0 Then BaseRate = Crops.CropList(CropIndex).P_5
        If ppm >= 85.0 And ppm < 9999.0 Then BaseRate = Crops.CropList(CropIndex).P5

        ' The yield term applies only when a base rate was found and AssumedYield is non-zero. For
        ' example, target 10, assumed 8 and OfftakeP 7 give (10 - 8) * 7 = 14.
        If BaseRate <> 0 And Crops.CropList(CropIndex).AssumedYield <> 0 Then
            If CropTargetYield > Crops.CropList(CropIndex).AssumedYield Then YieldRequirement = (CropTargetYield - Crops.CropList(CropIndex).AssumedYield) * Crops.CropList(CropIndex).OfftakeP
        End If

        ' Only an organic index above 0 adds supply, equal to AvailPPerT times the organic rate; 2
        ' per tonne at a rate of 10 gives 20.
        If OrganicIndex > 0 Then OrganicPProvided = OrganicProducts.OrganicProductList(OrganicIndex).AvailPPerT * OrganicRate
        FertSourceN = FertProducts.FertProductList(FertProductIndex).AvailPercent
        ' Worked example: base 60, yield term 14, organic 20 and AvailPercent 0.5 give (60 + 14 -
        ' 20) / 0.5 = 108. An AvailPercent of 0 gives Infinity or NaN, because Single division
        ' does not throw.
        CalcPRate = ((BaseRate + YieldRequirement) - OrganicPProvided) / FertSourceN
    End Function

    ''' <summary>
    ''' Follows the same steps as CalcPRate, using the K bands, OfftakeK and AvailKPerT.
    ''' </summary>
    Private Shared Function CalcKRate(ByVal ppm As Single, ByVal CropIndex As Long, ByVal CropTargetYield As Single, ByVal OrganicIndex As Long, ByVal OrganicRate As Single, ByVal FertProductIndex As Long) As Single
        Dim BaseRate As Single = 0.0
        Dim YieldRequirement As Single = 0.0 ' Difference in Target Yield above assumed yield multiplied by crop off-take 
        Dim OrganicKProvided As Single = 0.0
        Dim FertSourceN As Single = 0.0

        ' A reading of exactly 0 uses KNoRate. Readings above 0 but under 1, or 9999 and over,
        ' leave BaseRate at 0. A reading of 150 falls in 120 to 180 and uses K_2.
        If ppm = 0 Then BaseRate = Crops.CropList(CropIndex).KNoRate
        If ppm >= 1 And ppm < 60.0 Then BaseRate = Crops.CropList(CropIndex).K0
        If ppm >= 60.0 And ppm < 90.0 Then BaseRate = Crops.CropList(CropIndex).K_1
        If ppm >= 90.0 And ppm < 120.0 Then BaseRate = Crops.CropList(CropIndex).K1
        If ppm >= 120.0 And ppm < 180.0 Then BaseRate = Crops.CropList(CropIndex).K_2
        If ppm >= 180.0 And ppm < 240.0 Then BaseRate = Crops.CropList(CropIndex).K2
        If ppm >= 240.0 And ppm < 320.0 Then BaseRate = Crops.CropList(CropIndex).K_3
        If ppm >= 320.0 And ppm < 400.0 Then BaseRate = Crops.CropList(CropIndex).K3
        If ppm >= 400.0 And ppm < 500.0 Then BaseRate = Crops.CropList(CropIndex).K_4
        If ppm >= 500.0 And ppm < 600.0 Then BaseRate = Crops.CropList(CropIndex).K4
        If ppm >= 600.0 And ppm < 750.0 Then BaseRate = Crops.CropList(CropIndex).K_5
        If ppm >= 750.0 And ppm < 9999.0 Then BaseRate = Crops.CropList(CropIndex).K5

        If BaseRate <> 0 And Crops.CropList(CropIndex).AssumedYield <> 0 Then
            ' For example, target 9, assumed 8 and OfftakeK 6 give a yield term of 6.
            If CropTargetYield > Crops.CropList(CropIndex).AssumedYield Then YieldRequirement = (CropTargetYield - Crops.CropList(CropIndex).AssumedYield) * Crops.CropList(CropIndex).OfftakeK
        End If

        If OrganicIndex > 0 Then OrganicKProvided = OrganicProducts.OrganicProductList(OrganicIndex).AvailKPerT * OrganicRate
        FertSourceN = FertProducts.FertProductList(FertProductIndex).AvailPercent
        CalcKRate = ((BaseRate + YieldRequirement) - OrganicKProvided) / FertSourceN
    End Function

    ''' <summary>
    ''' Takes a band base rate, subtracts organic Mg and divides by AvailPercent; unlike P and K,
    ''' there is no yield term.
    ''' </summary>
    Private Shared Function CalcMgRate(ByVal ppm As Single, ByVal CropIndex As Long, ByVal CropTargetYield As Single, ByVal OrganicIndex As Long, ByVal OrganicRate As Single, ByVal FertProductIndex As Long) As Single
        Dim BaseRate As Single = 0.0
        Dim OrganicMgProvided As Single = 0.0 '  Mg available from organic applications 
        Dim FertSourceN As Single = 0.0

        ' A reading of exactly 0 uses MgNoRate; 175 to 250 uses Mg4, and 250 up to 9999 uses Mg5.
        ' Readings above 0 but under 1, or 9999 and over, leave BaseRate at 0, so the result is
        ' minus the organic Mg over AvailPercent.
        If ppm = 0 Then BaseRate = Crops.CropList(CropIndex).MgNoRate
        If ppm >= 1 And ppm < 25.0 Then BaseRate = Crops.CropList(CropIndex).Mg0
        If ppm >= 25.0 And ppm < 32.0 Then BaseRate = Crops.CropList(CropIndex).Mg_1
        If ppm >= 32.0 And ppm < 50.0 Then BaseRate = Crops.CropList(CropIndex).Mg1
        If ppm >= 50.0 And ppm < 75.0 Then BaseRate = Crops.CropList(CropIndex).Mg_2
        If ppm >= 75.0 And ppm < 100.0 Then BaseRate = Crops.CropList(CropIndex).Mg2
        If ppm >= 100.0 And ppm < 137.0 Then BaseRate = Crops.CropList(CropIndex).Mg_3
        If ppm >= 137.0 And ppm < 175.0 Then BaseRate = Crops.CropList(CropIndex).Mg3
        If ppm >= 175.0 And ppm < 250.0 Then BaseRate = Crops.CropList(CropIndex).Mg4
        If ppm >= 250.0 And ppm < 9999.0 Then BaseRate = Crops.CropList(CropIndex).Mg5

        ' For example, 1.5 per tonne at a rate of 20 subtracts 30, so base 50 with AvailPercent
        ' 0.5 gives (50 - 30) / 0.5 = 40.
        If OrganicIndex > 0 Then OrganicMgProvided = OrganicProducts.OrganicProductList(OrganicIndex).AvailMgPerT * OrganicRate

        FertSourceN = FertProducts.FertProductList(FertProductIndex).AvailPercent
        CalcMgRate = (BaseRate - OrganicMgProvided) / FertSourceN
    End Function
End Class

''' <summary>
''' One cell of the boundary grid: a value with a running total and count, its row and column, four
''' inside-boundary flags and a whole-number inside percentage.
''' </summary>
Public Class BoundaryGridCell

    ''' <summary>
    ''' BuildVRTMapGrid reads this as the cell's nutrient reading when computing its rate.
    ''' </summary>
    Public CellValue As Double
    Public CellTotal As Double
    Public CellCount As Integer
    Public Row As Integer
    Public Col As Integer
    Public P1InsideBoundary As Boolean
    Public P2InsideBoundary As Boolean
    Public P3InsideBoundary As Boolean
    Public P4InsideBoundary As Boolean
    Public PercentageInside As Int16

End Class
