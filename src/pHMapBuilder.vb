' Turns sampled pH data into maps. BuildpHMapGrid interpolates sample.xml into a pH contour map
' with a legend. Two builders turn a pH map into a lime application map for the product at an
' index in LimeProducts.LimeProductList, either per square boundary grid cell or per existing
' contour polygon. Both follow the same sequence: measure the field boundary, build a rate legend,
' get each area's rate from CalcRateFrompH, cap it or keep only the part above the product's
' separate-map limit, then write the XML, snapshot and legend and total the product. A year-one
' run sets OverflowRates when any rate was capped, so a caller can build the year-two map with
' BuildOverflow set.
Imports Patchwork.Libraries.PWContour.Win32
Imports Patchwork.Libraries.PWXML.Win32

Public Class pHMapBuilder

    Public Shared Sub BuildpHMapGrid()
        Dim pWC As New PWContour
        Dim ColourRec As Short
        ' FindColorRangeByName returns -1 when no "pH" range exists. In that case ColourCount is
        ' left unset below, and the legend loop is skipped.
        ColourRec = ColorRanges.FindColorRangeByName("pH")

        pWC.BoundaryFile = FileHelper.DataFolder & "boundary.xml"
        pWC.InputFile = FileHelper.DataFolder & "sample.xml"
        pWC.FilterPercentage = 0
        pWC.DataColumn = "pH"
        If ColourRec <> -1 Then pWC.ColourCount = ColorRanges.ColorRangeList(ColourRec).IndicyValues.Count
        pWC.SizeFilter = 0
        pWC.Central3ColourPercentage = 0
        pWC.MostAgressiveFilter = False
        pWC.OutputFile = FileHelper.DataFolder & "output.xml"
        pWC.ColorRangeFileName = FileHelper.DataFolder & "colors.txt"

        ' All input, output and colour files live in FileHelper.DataFolder. The snapshot and
        ' legend are produced only when the contour run returns True, so a failed run leaves
        ' output.xml without them.
        If pWC.GStatRunInverseDistance(FileHelper.DataFolder & "gstat\") Then
            Snapshot.CreateSnapshotFromPWXMLUsingMercator(pWC.OutputFile, pWC.InputFile, 1000, 1000, True, "pH", Color.Red, "", Nothing)

            Dim myLegend As New SnapshotLegend(False)
            Dim NewText As String
            Dim pHNum As Short = ColorRanges.FindColorRangeByName("pH")

            If pHNum <> -1 Then
                ' Legend rows run from the highest range index down to 0. The lowest row borrows
                ' index 1's LowerValue as an upper bound, e.g. "< 5.5" when index 1 starts at 5.5.
                ' The top row reads "6.5 > " from its own LowerValue, and middle rows read "lower
                ' - upper". Values are rounded to the range's NumDecimals, then formatted.
                For n = ColorRanges.ColorRangeList(pHNum).IndicyValues.Count - 1 To 0 Step -1
                    If n = 0 Then
                        NewText = "< " & Math.Round(ColorRanges.ColorRangeList(pHNum).IndicyValues(n + 1).LowerValue, ColorRanges.ColorRangeList(pHNum).NumDecimals).ToString("0.0")
                    ElseIf n = ColorRanges.ColorRangeList(pHNum).IndicyValues.Count - 1 Then
                        NewText = Math.Round(ColorRanges.ColorRangeList(pHNum).IndicyValues(n).LowerValue, ColorRanges.ColorRangeList(pHNum).NumDecimals).ToString("0.0") & " > "
                    Else
                        NewText = Math.Round(ColorRanges.ColorRangeList(pHNum).IndicyValues(n).LowerValue, ColorRanges.ColorRangeList(pHNum).NumDecimals).ToString("0.0") _
                            & " - " & Math.Round(ColorRanges.ColorRangeList(pHNum).IndicyValues(n).UpperValue, ColorRanges.ColorRangeList(pHNum).NumDecimals).ToString
                    End If
                    myLegend.AddNewTextAndColor(NewText, ColorRanges.ColorRangeList(pHNum).IndicyValues(n).RangeColor)
                Next
            End If
            ' The legend file name is derived from output.xml, so it sits beside the contour map
            ' it describes.
            myLegend.WriteLegendFile(myLegend.LegendFileNameFromFilename(pWC.OutputFile))
        End If
    End Sub

    ''' <summary>
    ''' Replaces every ".xml" in the name, so "field.xml" with postfix "yr1" becomes
    ''' "field-limeyr1.xml". A name without ".xml" comes back unchanged.
    ''' </summary>
    Public Shared Function BuildLimeMapFilenameFrompHFilename(YieldFilename As String, postfix As String) As String

        Return YieldFilename.Replace(".xml", "-lime" & postfix & ".xml")

    End Function

    ''' <summary>
    ''' Builds a lime rate map on the boundary's square grid. pH grid values are binned into cells,
    ''' each cell inside the boundary gets a rate and a polygon, and product is totalled by cell
    ''' area. It returns the total product, and through limefilename it returns only the output file
    ''' name. If the pH XML does not load, nothing is written, the total is 0, and limefilename
    ''' keeps the caller's value reduced to its file name.
    ''' </summary>
    Public Shared Function BuildLimeFrompHMapGrid(BoundaryXMLFileName As String, pHXMLFilename As String, ProcessedFolder As String,
                          SelectedLimeIndex As Integer, ByRef OverflowRates As Boolean, BuildOverflow As Boolean, ByRef limefilename As String) As Single
        'CHANGED JANUARY2021
        Dim Tonnes, TotalTonnes As Single
        Dim CellTonnes As Single
        Dim PercentageOfCellInField As Single
        Dim CellName As String
        Dim GridCellSize As Single
        Dim TotalFieldArea As Double

        'This gets the FieldArea of the total field which we will need later..
        'this is the full field area not the area which the operator is doing this time/ operations
        Dim boundaryxml As New PWXML
        ' Field area is taken from the whole boundary polygon and only reported as a note. Tonnage
        ' below uses the grid cells instead. If the boundary fails to load, the area stays 0.
        If boundaryxml.LoadXMLFile(BoundaryXMLFileName) Then
            boundaryxml.ReadWholeJob()
            TotalFieldArea = boundaryxml.CalcAreaOfPolygon
        End If

        ' Reset first, so the flag reports only on this call. It becomes True only in a year-one
        ' run where some cell exceeded the product's limit.
        OverflowRates = False

        'Read the pH file values.
        Dim samples As New PointData
        ' The pH values come from the .grd file beside the pH XML, not from the XML itself. The
        ' boundary file name is passed along with them.
        samples.ReadGridValues(pHXMLFilename.Replace(".xml", ".grd"), BoundaryXMLFileName)

        Dim Boundary As New BoundaryGridHelper()

        ' Removes any file at the boundary name with "xml" replaced by "bgf" before loading the
        ' grid. Replace changes every "xml" in the path, folder names included.
        FileHelper.DeleteFile(BoundaryXMLFileName.Replace("xml", "bgf"))
        Boundary.LoadBoundaryGrid(BoundaryXMLFileName)

        ' Cell side length, used later to turn each cell's share of the field into an area.
        GridCellSize = Boundary.GridCellSizeM

        'Loop through all the points in the file read earlier..
        '....And assign each sample point to a grid cell.
        For Looppoints = 0 To samples.PointValues.Count - 1
            ' Each grid point is placed in the cell containing its GPS position. All points must
            ' be added before the averaging and nearest-neighbour steps that follow.
            Boundary.SetCellValueFromLatLong(samples.PointValues(Looppoints).GPSx, samples.PointValues(Looppoints).GPSy, samples.PointValues(Looppoints).Value)
        Next

        Boundary.FinallyAverageAllValues()

        ' Runs after averaging so that cells which received no points can take a value from a
        ' neighbour before rates are read from CellValue.
        Boundary.ScanForCellsWithNoValuesAndUseNearestNeighbourToCorrect()

        'Load the template XML and begin to add data to it.
        Dim limexml As New PWXML
        ' The pH XML serves as the template for the lime output. Its header is relabelled as a
        ' lime VRT job.
        If limexml.LoadXMLFile(pHXMLFilename) Then
            limexml.ReadContourMapJob()
            limexml.PWXMLHeader.OptypeId = 7
            limexml.PWXMLHeader.OpTypeName = "VRT- Lime"
            limexml.PWXMLHeader.OpSubtypename = "Lime"

            ' Contour polygons and value names are emptied, leaving one-element arrays with zero
            ' counts. The written lime file then carries only the grid polygons added below.
            limexml.PWXMLContourMap.PolygonCount = 0
            ReDim limexml.PWXMLContourMap.Polygons(0)
            limexml.PWXMLContourMap.ValueCount = 0
            ReDim limexml.PWXMLContourMap.ValueNames(0)

            limexml.ClearShapeVRTPolygons()

            Dim shapeLimecolumn As Integer
            Dim shapelimePolygon As Integer

            limexml.PWXMLPolyVRTRateColumnNames(0) = "Lime"

            ' The postfix separates the capped first-year map ("yr1") from the overflow map
            ' ("yr2") built from the same pH file.
            If BuildOverflow = False Then
                limefilename = BuildLimeMapFilenameFrompHFilename(pHXMLFilename, "yr1")
            Else
                limefilename = BuildLimeMapFilenameFrompHFilename(pHXMLFilename, "yr2")
            End If

            'Start a new pH legend consisting of zeros.
            Dim mappHLegend As New SnapshotLegend(False)
            mappHLegend.ClearAll()

            ' RangeMethod 0 is the target-pH method. Its legend starts with a black "0" entry,
            ' then 15 blue steps valued AmountPerPointOne × 1…15. For example, 0.25 per point
            ' gives 0.25, 0.5 … 3.75.
            If LimeProducts.LimeProductList(SelectedLimeIndex).RangeMethod = 0 Then
                mappHLegend.colors.Add(ColorTranslator.FromHtml("#000000"))
                mappHLegend.text.Add("0")
                Dim pHColourHelper As New ColourHelper
                pHColourHelper.NewListOfColorGradiantBlueWithoutBlack(15)
                For MapCounter = 1 To 15
                    mappHLegend.colors.Add(pHColourHelper.GetColor(MapCounter - 1))
                    mappHLegend.values.Add(LimeProducts.LimeProductList(SelectedLimeIndex).AmountPerPointOne * MapCounter)
                    mappHLegend.text.Add(LimeProducts.LimeProductList(SelectedLimeIndex).AmountPerPointOne * MapCounter)
                Next
            Else
                ' For range-based products there is one legend entry per range, with the range's
                ' own Rate. Colours come from the product when CustomColours is set, otherwise
                ' from a blue gradient sized by the highest index.
                Dim NumColours As Short
                NumColours = LimeProducts.LimeProductList(SelectedLimeIndex).RangeList.Count - 1

                Dim ColourCode As Short
                ColourCode = 13

                Dim pHColourHelper As New ColourHelper

                If LimeProducts.LimeProductList(SelectedLimeIndex).CustomColours Then
                    mappHLegend.colors.Clear()
                    For MapCounter = 0 To NumColours
                        mappHLegend.colors.Add(ColorTranslator.FromHtml(LimeProducts.LimeProductList(SelectedLimeIndex).RangeList(MapCounter).Colour))
                        mappHLegend.values.Add(LimeProducts.LimeProductList(SelectedLimeIndex).RangeList(MapCounter).Rate)
                        mappHLegend.text.Add(LimeProducts.LimeProductList(SelectedLimeIndex).RangeList(MapCounter).Rate)
                    Next
                Else
                    pHColourHelper.NewListOfColorGradiantBlue(NumColours)
                    For MapCounter = 0 To NumColours
                        mappHLegend.colors.Add(pHColourHelper.GetColor(MapCounter))
                        mappHLegend.values.Add(LimeProducts.LimeProductList(SelectedLimeIndex).RangeList(MapCounter).Rate)
                        mappHLegend.text.Add(LimeProducts.LimeProductList(SelectedLimeIndex).RangeList(MapCounter).Rate)
                    Next
                End If
            End If

            'Go through each cell in the boundary grid.
            For CellCount = 0 To Boundary.GridCells.Count - 1

                ' Cells lying wholly outside the boundary produce no polygon, no rate and no
                ' tonnage.
                If Boundary.CalcAllPointsOutsideBoundaryForThisCell(CellCount) = False Then
                    Dim TempCoords() As BoundaryCellCoord
                    TempCoords = Boundary.GetCoordsOfCell(CellCount)

                    shapelimePolygon = limexml.AddShapeVRTPolygon()

                    ' Five coordinates from GetCoordsOfCell are added as the polygon's nodes, so
                    ' TempCoords must hold at least five entries.
                    For shapeLimeNodeCount = 0 To 4
                        limexml.AddShapeVRTPoint(shapelimePolygon, TempCoords(shapeLimeNodeCount).X, TempCoords(shapeLimeNodeCount).Y)
                    Next

                    Dim Rate As Double
                    ' In year one the rate is capped at HighestRateBeforeSeperateMap. In year two
                    ' only the excess is applied. With a cap of 3 and a computed rate of 5, year
                    ' one gets 3 and sets OverflowRates, and year two gets 2. A computed rate of 2
                    ' gives year two −1, which is clamped to 0.
                    If BuildOverflow = False Then
                        Rate = CalcRateFrompH(Boundary.GridCells(CellCount).CellValue, SelectedLimeIndex)
                        If Rate > LimeProducts.LimeProductList(SelectedLimeIndex).HighestRateBeforeSeperateMap Then
                            Rate = LimeProducts.LimeProductList(SelectedLimeIndex).HighestRateBeforeSeperateMap
                            OverflowRates = True
                        End If
                    Else
                        Rate = CalcRateFrompH(Boundary.GridCells(CellCount).CellValue, SelectedLimeIndex) - LimeProducts.LimeProductList(SelectedLimeIndex).HighestRateBeforeSeperateMap
                        If Rate < 0 Then Rate = 0
                    End If

                    ' Cell area is side² / 10000 (square metres to hectares when the side is in
                    ' metres), scaled by the cell's percentage inside the field. A 20 m cell that
                    ' is 50 % inside gives 0.04 × 0.5 = 0.02. At rate 2 this adds 0.04 to the
                    ' total.
                    CellTonnes = Rate * (GridCellSize * GridCellSize / 10000 * Boundary.GetPercentageForCell(CellCount) / 100)
                    Tonnes = CellTonnes
                    TotalTonnes = TotalTonnes + Tonnes

                    'Add our rate to the shape file.
                    limexml.AddRateToShapeVRTPolygon(shapelimePolygon, Rate, CellCount, 0, 0, 0, 0)

                    ' Colours are looked up from the legend built above, so the map and its legend
                    ' file agree.
                    Dim pHMapColour As String = mappHLegend.GetColourForValue(Rate)
                    limexml.SetShapeVRTPolygonColour(shapelimePolygon, pHMapColour)
                End If
            Next

            ' Totals are stored as text notes rounded to three decimals.
            limexml.AddNoteAndResultAsText("TotalProduct", Math.Round(TotalTonnes, 3).ToString)
            limexml.AddNoteAndResultAsText("FieldSize", Math.Round(TotalFieldArea, 3).ToString)

            limexml.WriteXMLDataToDisk(limefilename, "BBCore", True, "WT3")
            ' The grid values are written against the lime file name, after the XML exists.
            Boundary.WriteGridValuesToFile(limefilename)
            ' The snapshot is rendered from the lime XML alone, with no sample input file.
            Snapshot.CreateSnapshotFromPWXMLUsingMercator(limefilename, "", 1000, 1000, False, "Lime", Color.AliceBlue, "", Nothing)
            mappHLegend.WriteLegendFile(mappHLegend.LegendFileNameFromFilename(limefilename))

        End If
        'Just return the file name... not the entire path. Can be recreated if needed.
        limefilename = System.IO.Path.GetFileName(limefilename)

        Return TotalTonnes
    End Function

    ''' <summary>
    ''' Builds a lime rate map that keeps the pH map's own contour polygons. Each polygon's first
    ''' value is its pH, and it becomes one VRT polygon with a rate. Tonnage is totalled afterwards
    ''' from the VRT polygons' sizes. Return values and the load-failure behaviour match the grid
    ''' version.
    ''' </summary>
    Public Shared Function BuildLimeFrompHMapZone(BoundaryXMLFilename As String, pHXMLFilename As String, ProcessedFolder As String,
                          SelectedLimeIndex As Integer, ByRef OverflowRates As Boolean, BuildOverflow As Boolean, ByRef limefilename As String) As Single
        'CHANGED JANUARY2021
        Dim Tonnes, TotalTonnes As Single
        Dim CellTonnes As Single
        Dim CellName As String
        Dim TotalFieldArea As Double

        'This gets the FieldArea of the total field which we will need later..
        'this is the full field area not the area which the operator is doing this time/ operations
        Dim boundaryxml As New PWXML
        If boundaryxml.LoadXMLFile(BoundaryXMLFilename) Then
            boundaryxml.ReadWholeJob()
            TotalFieldArea = boundaryxml.CalcAreaOfPolygon
        End If

        OverflowRates = False

        ' The same XML object is both the pH source and the lime output. Its contour polygons are
        ' not cleared, because the loop below reads them.
        Dim pHxml As New PWXML
        If pHxml.LoadXMLFile(pHXMLFilename) Then
            pHxml.ReadContourMapJob()

            pHxml.PWXMLHeader.OptypeId = 7
            pHxml.PWXMLHeader.OpTypeName = "VRT- Lime"
            pHxml.PWXMLHeader.OpSubtypename = "Lime"

            pHxml.ClearShapeVRTPolygons()

            Dim shapeLimecolumn As Integer
            Dim shapelimePolygon As Integer

            pHxml.PWXMLPolyVRTRateColumnNames(0) = "Lime"

            If BuildOverflow = False Then
                limefilename = BuildLimeMapFilenameFrompHFilename(pHXMLFilename, "yr1")
            Else
                limefilename = BuildLimeMapFilenameFrompHFilename(pHXMLFilename, "yr2")
            End If

            'Start a new pH legend consisting of zeros.
            Dim mappHLegend As New SnapshotLegend(False)
            ' The colour and text lists are emptied before the legend is rebuilt. The rules for
            ' both methods match the grid builder.
            mappHLegend.colors.Clear()
            mappHLegend.text.Clear()
            If LimeProducts.LimeProductList(SelectedLimeIndex).RangeMethod = 0 Then
                mappHLegend.colors.Add(ColorTranslator.FromHtml("#000000"))
                mappHLegend.text.Add("0")
                Dim pHColourHelper As New ColourHelper
                pHColourHelper.NewListOfColorGradiantBlueWithoutBlack(15)
                For MapCounter = 1 To 15
                    mappHLegend.colors.Add(pHColourHelper.GetColor(MapCounter - 1))
                    mappHLegend.values.Add(LimeProducts.LimeProductList(SelectedLimeIndex).AmountPerPointOne * MapCounter)
                    mappHLegend.text.Add(LimeProducts.LimeProductList(SelectedLimeIndex).AmountPerPointOne * MapCounter)
                Next
            Else
                Dim NumColours As Short
                NumColours = LimeProducts.LimeProductList(SelectedLimeIndex).RangeList.Count - 1

                Dim ColourCode As Short
                ColourCode = 13

                Dim pHColourHelper As New ColourHelper

                If LimeProducts.LimeProductList(SelectedLimeIndex).CustomColours Then
                    mappHLegend.colors.Clear()
                    For MapCounter = 0 To NumColours
                        mappHLegend.colors.Add(ColorTranslator.FromHtml(LimeProducts.LimeProductList(SelectedLimeIndex).RangeList(MapCounter).Colour))
                        mappHLegend.values.Add(LimeProducts.LimeProductList(SelectedLimeIndex).RangeList(MapCounter).Rate)
                        mappHLegend.text.Add(LimeProducts.LimeProductList(SelectedLimeIndex).RangeList(MapCounter).Rate)
                    Next
                Else
                    pHColourHelper.NewListOfColorGradiantBlue(NumColours)
                    For MapCounter = 0 To NumColours
                        mappHLegend.colors.Add(pHColourHelper.GetColor(MapCounter))
                        mappHLegend.values.Add(LimeProducts.LimeProductList(SelectedLimeIndex).RangeList(MapCounter).Rate)
                        mappHLegend.text.Add(LimeProducts.LimeProductList(SelectedLimeIndex).RangeList(MapCounter).Rate)
                    Next
                End If
            End If

            Dim pHValue As Double

            For LoopPolygons = 0 To pHxml.PWXMLContourMap.Polygons.Count - 1
                'Always get the first value this will be the pH/polygon.
                pHValue = pHxml.PWXMLContourMap.Polygons(LoopPolygons).Values(0)
                Dim Rate As Double

                ' A pH of 0 is treated as no data and gets rate 0 without calling CalcRateFrompH.
                ' In year two, rates are the excess over the cap, floored at 0.
                If pHValue = 0 Then
                    Rate = 0
                Else
                    If BuildOverflow = False Then
                        Rate = CalcRateFrompH(pHValue, SelectedLimeIndex)
                        If Rate > LimeProducts.LimeProductList(SelectedLimeIndex).HighestRateBeforeSeperateMap Then
                            Rate = LimeProducts.LimeProductList(SelectedLimeIndex).HighestRateBeforeSeperateMap
                            OverflowRates = True
                        End If
                    Else
                        Rate = CalcRateFrompH(pHValue, SelectedLimeIndex) - LimeProducts.LimeProductList(SelectedLimeIndex).HighestRateBeforeSeperateMap
                        If Rate < 0 Then Rate = 0
                    End If
                End If

                shapelimePolygon = pHxml.AddShapeVRTPolygon()
                ' Nodes are copied in their original order, with Longitude as x and Latitude as y.
                For shapeLimeNodeCount As Integer = 0 To pHxml.PWXMLContourMap.Polygons(LoopPolygons).PointCount - 1
                    pHxml.AddShapeVRTPoint(shapelimePolygon, pHxml.PWXMLContourMap.Polygons(LoopPolygons).Points(shapeLimeNodeCount).Longitude, pHxml.PWXMLContourMap.Polygons(LoopPolygons).Points(shapeLimeNodeCount).Latitude)
                Next

                ' The contour polygon index identifies the VRT polygon. The rate sits in column 0.
                pHxml.AddRateToShapeVRTPolygon(shapelimePolygon, Rate, LoopPolygons, 0, 0, 0, 0)

                Dim pHMapColour As String = mappHLegend.GetColourForValue(Rate)
                pHxml.SetShapeVRTPolygonColour(shapelimePolygon, pHMapColour)

            Next

            Dim TempArea As Double
            ' Tonnage is summed in a second pass, once all VRT polygons exist. Each polygon adds
            ' its column-0 rate times the size from CalcVRTPolySize, so the units follow that
            ' size.
            For LoopPolyCount = 0 To pHxml.PWXMLPolyVRTPolygonsCount - 1
                TempArea = pHxml.CalcVRTPolySize(LoopPolyCount)

                'Calculate the actual product needed.
                CellTonnes = pHxml.PWXMLPolyVRTPolygons(LoopPolyCount).Rates(0) * TempArea
                Tonnes = CellTonnes
                TotalTonnes = TotalTonnes + Tonnes
            Next

            pHxml.AddNoteAndResultAsText("TotalProduct", Math.Round(TotalTonnes, 3).ToString)
            pHxml.AddNoteAndResultAsText("FieldSize", Math.Round(TotalFieldArea, 3).ToString)

            ' Unlike the grid builder, no grid values file is written here. Only the XML, snapshot
            ' and legend are produced.
            pHxml.WriteXMLDataToDisk(limefilename, "BBCore", True, "WT3")

            Snapshot.CreateSnapshotFromPWXMLUsingMercator(limefilename, "", 1000, 1000, False, "Lime", Color.AliceBlue, "", Nothing)
            mappHLegend.WriteLegendFile(mappHLegend.LegendFileNameFromFilename(limefilename))

        End If

        'Just return the file name...
        limefilename = System.IO.Path.GetFileName(limefilename)
        Return TotalTonnes
    End Function

    ''' <summary>
    ''' Steps pH from 0 to 9 in 0.1 increments against the last lime product in the list. Each value
    ''' is rounded to one decimal so that accumulated floating-point error does not shift a rate
    ''' boundary. Each result overwrites trate.
    ''' </summary>
    Public Shared Sub TestpH()
        Dim pHValue As Double
        Dim trate As Double
        trate = CalcRateFrompH(7, LimeProducts.LimeProductList.Count - 1)

        pHValue = 0

        Do
            trate = CalcRateFrompH(Math.Round(pHValue, 1), LimeProducts.LimeProductList.Count - 1)
            pHValue = pHValue + 0.1
        Loop While pHValue <= 9
    End Sub
    ''' <summary>
    ''' Returns the product's application rate for one pH value.
    ''' </summary>
    Private Shared Function CalcRateFrompH(pHValue As Double, ByVal LimeIndex As Integer) As Double
        Dim Rate As Double

        ' Target method: the shortfall is counted in 0.1 pH steps and rounded. For example, with
        ' target 6.5 and pH 5.8, (0.7 × 10) rounds to 7, so the rate is 7 × AmountPerPointOne.
        ' Rounding absorbs values such as 6.9999. A pH at or above target gives 0.
        If LimeProducts.LimeProductList(LimeIndex).RangeMethod = 0 Then
            Dim Diff As Double
            Diff = Math.Round((LimeProducts.LimeProductList(LimeIndex).TargetPh - pHValue) * 10)
            If Diff <= 0 Then
                Rate = 0
            Else
                Rate = Diff * LimeProducts.LimeProductList(LimeIndex).AmountPerPointOne
            End If
        Else
            ' Ranges are read as ordered by descending Lower. Entry 0 takes any pH ≥ its Lower.
            ' Entry i takes Lower(i) ≤ pH < Lower(i−1). With Lowers 6.0, 5.5, 5.0, a pH of 5.7
            ' matches entry 1. A pH of 4.8 matches nothing and leaves Rate at 0.
            For Looppoints = 0 To LimeProducts.LimeProductList(LimeIndex).RangeList.Count - 1
                If Looppoints = 0 Then
                    If pHValue >= LimeProducts.LimeProductList(LimeIndex).RangeList(Looppoints).Lower Then
                        Rate = LimeProducts.LimeProductList(LimeIndex).RangeList(Looppoints).Rate
                        Exit For
                    End If
                ElseIf pHValue >= LimeProducts.LimeProductList(LimeIndex).RangeList(Looppoints).Lower And pHValue < LimeProducts.LimeProductList(LimeIndex).RangeList(Looppoints - 1).Lower Then
                    Rate = LimeProducts.LimeProductList(LimeIndex).RangeList(Looppoints).Rate
                    Exit For
                End If
            Next
            If Rate = 0 Then
                'Use the min value.
                Rate = 0
            End If
        End If

        Return Rate

    End Function
    ''' <summary>
    ''' Returns a six-digit hex colour for a pH under the range method, using the same range
    ''' matching as CalcRateFrompH. Range i maps to gradient colour i. A pH of 0, or one matching no
    ''' range, gives "888888".
    ''' </summary>
    Private Shared Function CalcColourFrompHRange(pHValue As Double, ByVal LimeIndex As Integer) As String
        Dim TColour As Color

        If pHValue = 0 Then
            Return "888888"
        Else
            Dim NumColours As Short
            NumColours = LimeProducts.LimeProductList(LimeIndex).RangeList.Count - 1

            Dim ColourCode As Short
            ColourCode = 13

            Dim pHColourHelper As New ColourHelper
            pHColourHelper.NewListOfColorGradiantBlue(NumColours)

            For Looppoints = 0 To LimeProducts.LimeProductList(LimeIndex).RangeList.Count - 1
                If Looppoints = 0 Then
                    If pHValue >= LimeProducts.LimeProductList(LimeIndex).RangeList(Looppoints).Lower Then
                        TColour = pHColourHelper.GetColor(Looppoints)
                        ' Each channel is written as two uppercase hex digits, so R 255, G 0, B
                        ' 128 becomes "FF0080".
                        Return String.Format("{0:X2}{1:X2}{2:X2}", TColour.R, TColour.G, TColour.B)
                    End If
                ElseIf pHValue >= LimeProducts.LimeProductList(LimeIndex).RangeList(Looppoints).Lower And pHValue < LimeProducts.LimeProductList(LimeIndex).RangeList(Looppoints - 1).Lower Then
                    TColour = pHColourHelper.GetColor(Looppoints)
                    Return String.Format("{0:X2}{1:X2}{2:X2}", TColour.R, TColour.G, TColour.B)
                End If
            Next
        End If

        Return "888888"

    End Function
    ''' <summary>
    ''' Returns a hex colour for a pH under the target method. The rounded 0.1-step shortfall picks
    ''' the gradient colour: 1 to 15 use that index, and anything above 15 uses index 15. A pH of 0,
    ''' or a pH at or above target, gives grey "888888".
    ''' </summary>
    Private Shared Function CalcColourFrompH(pHValue As Double, ByVal LimeIndex As Integer) As String
        If pHValue = 0 Then
            Return "888888"
        Else
            Dim Diff As Double
            Dim rate As Double
            Diff = Math.Round((LimeProducts.LimeProductList(LimeIndex).TargetPh - pHValue) * 10)
            If Diff <= 0 Then
                rate = 0
                Return "888888"
            End If

            Dim Colour As Drawing.Color = Nothing
            Dim lColorCode As Integer

            lColorCode = CInt(Diff)

            If lColorCode = 0 Then
                Return "888888"
            ElseIf lColorCode > 15 Then
                'return maximum.
                Dim MapColourHelper As New ColourHelper
                MapColourHelper.NewListOfColorGradiantBlue(15)

                Colour = MapColourHelper.GetColor(15)
                Return String.Format("{0:X2}{1:X2}{2:X2}", Colour.R, Colour.G, Colour.B)

            Else
                Dim MapColourHelper As New ColourHelper
                MapColourHelper.NewListOfColor()
                MapColourHelper.NewListOfColorGradiantBlue(15)

                Colour = MapColourHelper.GetColor(lColorCode)
                Return String.Format("{0:X2}{1:X2}{2:X2}", Colour.R, Colour.G, Colour.B)
            End If
        End If
    End Function


End Class
