' Renders one PNG map of a farm per soil carbon measure, filling each field's boundary with a
' colour chosen by that field's value. BuildCarbonMaps is the entry point. It first registers ten
' fixed colour ranges in the shared ColorRanges list, then calls BuildFarmCarbonMap once per
' measure. BuildFarmCarbonMap reuses the same map control each time: it clears its overlays, adds
' every field coloured by value, zooms to fit, captures the control to a bitmap, writes field
' names and sizes on top, and saves the image to the temp folder. Each name constant ties a colour
' range, a CarbonResult property and an output file name together, so the ranges must be
' registered before any map is drawn.
Imports System.Drawing.Drawing2D
Imports NetTopologySuite.Geometries
Imports System.Drawing.Imaging

''' <summary>
''' All members are Shared, so callers use the class without creating an instance, and the
''' ColorRanges list it fills outlives each call.
''' </summary>
Public Class CarbonMapBuilder

    ''' <summary>
    ''' Each constant has three roles: the colour range name looked up in ColorRanges, the selector
    ''' in CalculateCarbonValueByColumn, and the base name of the saved PNG. Changing one renames
    ''' the output file and needs no other edit, because every use goes through the constant.
    ''' </summary>
    Public Const BulkDensityKgPerLName = "BulkDensityKgPerL"
    Public Const SICPercentName = "SICPercent"
    Public Const TotalCarbonPercentName = "TotalCarbonPercent"
    Public Const TotalNitrogenPercentName = "TotalNitrogenPercent"
    Public Const CNRatioName = "CNRatio"
    Public Const OrganicMatterPercentName = "OrganicMatterPercent"
    Public Const SOCPercentName = "SOCPercent"
    Public Const ActiveCarbonMgPerKgName = "ActiveCarbonMgPerKg"
    Public Const ActiveCarbonPercentName = "ActiveCarbonPercent"
    Public Const OCSTPerHaName = "OCSTPerHa"

    ''' <summary>
    ''' Sized to the map control and created at the start of BuildCarbonMaps, then disposed at its
    ''' end, so it only lives for one run.
    ''' </summary>
    Private Shared NutrientMapBmp As System.Drawing.Bitmap = Nothing

    ''' <summary>
    ''' Registers the bulk density bands once; because of the early exit, repeated runs add no
    ''' duplicate entries, and a range already listed under this name is kept as it is even if its
    ''' bands differ from the ones below.
    ''' </summary>
    Private Shared Sub BuildBulkDensityColour()
        Dim numRange As ColorRangeType

        If ColorRanges.FindColorRangeByName(BulkDensityKgPerLName) >= 0 Then
            Exit Sub
        End If

        numRange = New ColorRangeType
        numRange.Name = BulkDensityKgPerLName
        numRange.UnitsText = ""
        numRange.NumDecimals = 1
        ' The bands are listed explicitly below rather than taken from the data, so the same value
        ' always gets the same colour on every farm.
        numRange.ColorRangeMethod = ColorRangeMethodType.STATIC_RANGE
        numRange.ShowMinMax = False
        numRange.ShowPercentageInResults = True
        numRange.UseTextColumn = False
        numRange.TextColumnName = ""

        ' By the pattern of the values, each entry takes a colour, a lower bound, an upper bound
        ' and a legend label that repeats the lower bound. The bands here are 0.3 wide, so a bulk
        ' density of 1.35 lies between 1.2 and 1.499 and falls in the fifth band.
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#000000"), 0, 0.299, "0"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#FF0000"), 0.3, 0.599, "0.3"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#870015"), 0.6, 0.899, "0.6"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#FF7E26"), 0.9, 1.199, "0.9"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#B87956"), 1.2, 1.499, "1.2"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#FFF200"), 1.5, 1.799, "1.5"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#808000"), 1.8, 2.099, "1.8"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#00FF00"), 2.1, 2.399, "2.1"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#008000"), 2.4, 2.699, "2.4"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#003F00"), 2.7, 2.999, "2.7"))
        ' The last band runs from 3 to 9999, so it takes every value of 3 or more.
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#00FFFF"), 3, 9999, "3.0"))
        ' Taken from the list count rather than written as a number, so adding or removing a band
        ' keeps NumColors equal to the eleven entries.
        numRange.NumColors = numRange.IndicyValues.Count

        ' BuildFarmCarbonMap later finds this range in the shared list by the same name constant.
        ColorRanges.ColorRangeList.Add(numRange)
    End Sub

    ''' <summary>
    ''' Registers the SIC bands once, with the same eleven 0.3-wide bands and colour sequence as
    ''' bulk density.
    ''' </summary>
    Private Shared Sub BuildSICPercentColour()
        Dim numRange As ColorRangeType

        If ColorRanges.FindColorRangeByName(SICPercentName) >= 0 Then
            Exit Sub
        End If

        numRange = New ColorRangeType
        numRange.Name = SICPercentName
        numRange.UnitsText = ""
        numRange.NumDecimals = 1
        numRange.ColorRangeMethod = ColorRangeMethodType.STATIC_RANGE
        numRange.ShowMinMax = False
        numRange.ShowPercentageInResults = True
        numRange.UseTextColumn = False
        numRange.TextColumnName = ""

        ' A SIC value of 2.2 lies between 2.1 and 2.399 and gets the eighth colour; 3.0 and above
        ' all share the last band.
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#000000"), 0, 0.299, "0"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#FF0000"), 0.3, 0.599, "0.3"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#870015"), 0.6, 0.899, "0.6"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#FF7E26"), 0.9, 1.199, "0.9"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#B87956"), 1.2, 1.499, "1.2"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#FFF200"), 1.5, 1.799, "1.5"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#808000"), 1.8, 2.099, "1.8"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#00FF00"), 2.1, 2.399, "2.1"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#008000"), 2.4, 2.699, "2.4"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#003F00"), 2.7, 2.999, "2.7"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#00FFFF"), 3, 9999, "3.0"))
        numRange.NumColors = numRange.IndicyValues.Count

        ColorRanges.ColorRangeList.Add(numRange)
    End Sub

    ''' <summary>
    ''' Registers total carbon bands 1 unit wide, from 0 up to 10 and above, once per name.
    ''' </summary>
    Private Shared Sub BuildTotalCarbonPercentColour()
        Dim numRange As ColorRangeType

        If ColorRanges.FindColorRangeByName(TotalCarbonPercentName) >= 0 Then
            Exit Sub
        End If

        numRange = New ColorRangeType
        numRange.Name = TotalCarbonPercentName
        numRange.UnitsText = ""
        numRange.NumDecimals = 1
        numRange.ColorRangeMethod = ColorRangeMethodType.STATIC_RANGE
        numRange.ShowMinMax = False
        numRange.ShowPercentageInResults = True
        numRange.UseTextColumn = False
        numRange.TextColumnName = ""

        ' A total carbon value of 4.5 lies between 4 and 4.99, so it takes the fifth colour, with
        ' legend label "4".
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#000000"), 0, 0.99, "0"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#FF0000"), 1, 1.99, "1"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#870015"), 2, 2.99, "2"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#FF7E26"), 3, 3.99, "3"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#B87956"), 4, 4.99, "4"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#FFF200"), 5, 5.99, "5"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#808000"), 6, 6.99, "6"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#00FF00"), 7, 7.99, "7"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#008000"), 8, 8.99, "8"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#003F00"), 9, 9.99, "9"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#00FFFF"), 10, 9999, "10"))
        numRange.NumColors = numRange.IndicyValues.Count

        ColorRanges.ColorRangeList.Add(numRange)

    End Sub

    ''' <summary>
    ''' Registers total nitrogen once, using the same 0.3-wide bands as bulk density and SIC.
    ''' </summary>
    Private Shared Sub BuildTotalNitrogenPercentColour()
        Dim numRange As ColorRangeType

        If ColorRanges.FindColorRangeByName(TotalNitrogenPercentName) >= 0 Then
            Exit Sub
        End If

        numRange = New ColorRangeType
        numRange.Name = TotalNitrogenPercentName
        numRange.UnitsText = ""
        numRange.NumDecimals = 1
        numRange.ColorRangeMethod = ColorRangeMethodType.STATIC_RANGE
        numRange.ShowMinMax = False
        numRange.ShowPercentageInResults = True
        numRange.UseTextColumn = False
        numRange.TextColumnName = ""

        ' A nitrogen value of 0.45 falls between 0.3 and 0.599, so it takes the second colour.
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#000000"), 0, 0.299, "0"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#FF0000"), 0.3, 0.599, "0.3"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#870015"), 0.6, 0.899, "0.6"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#FF7E26"), 0.9, 1.199, "0.9"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#B87956"), 1.2, 1.499, "1.2"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#FFF200"), 1.5, 1.799, "1.5"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#808000"), 1.8, 2.099, "1.8"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#00FF00"), 2.1, 2.399, "2.1"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#008000"), 2.4, 2.699, "2.4"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#003F00"), 2.7, 2.999, "2.7"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#00FFFF"), 3, 9999, "3.0"))
        numRange.NumColors = numRange.IndicyValues.Count

        ColorRanges.ColorRangeList.Add(numRange)
    End Sub

    ''' <summary>
    ''' Registers the C:N ratio bands once; these are 2 units wide and run up to 20 and above.
    ''' </summary>
    Private Shared Sub BuildCNRatioColour()
        Dim numRange As ColorRangeType

        If ColorRanges.FindColorRangeByName(CNRatioName) >= 0 Then
            Exit Sub
        End If

        numRange = New ColorRangeType
        numRange.Name = CNRatioName
        numRange.UnitsText = ""
        numRange.NumDecimals = 1
        numRange.ColorRangeMethod = ColorRangeMethodType.STATIC_RANGE
        numRange.ShowMinMax = False
        numRange.ShowPercentageInResults = True
        numRange.UseTextColumn = False
        numRange.TextColumnName = ""

        ' A ratio of 13 lies between 12 and 13.99, so it takes the seventh colour, labelled "12".
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#000000"), 0, 1.99, "0"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#FF0000"), 2, 3.99, "2"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#870015"), 4, 5.99, "4"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#FF7E26"), 6, 7.99, "6"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#B87956"), 8, 9.99, "8"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#FFF200"), 10, 11.99, "10"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#808000"), 12, 13.99, "12"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#00FF00"), 14, 15.99, "14"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#008000"), 16, 17.99, "16"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#003F00"), 18, 19.99, "18"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#00FFFF"), 20, 9999, "20"))
        numRange.NumColors = numRange.IndicyValues.Count

        ColorRanges.ColorRangeList.Add(numRange)
    End Sub

    ''' <summary>
    ''' Registers organic matter once, using the same 2-unit bands from 0 to 20 and above as the C:N
    ''' ratio.
    ''' </summary>
    Private Shared Sub BuildOrganicMatterPercentColour()
        Dim numRange As ColorRangeType

        If ColorRanges.FindColorRangeByName(OrganicMatterPercentName) >= 0 Then
            Exit Sub
        End If

        numRange = New ColorRangeType
        numRange.Name = OrganicMatterPercentName
        numRange.UnitsText = ""
        numRange.NumDecimals = 1
        numRange.ColorRangeMethod = ColorRangeMethodType.STATIC_RANGE
        numRange.ShowMinMax = False
        numRange.ShowPercentageInResults = True
        numRange.UseTextColumn = False
        numRange.TextColumnName = ""

        ' An organic matter value of 7 lies between 6 and 7.99, so it takes the fourth colour.
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#000000"), 0, 1.99, "0"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#FF0000"), 2, 3.99, "2"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#870015"), 4, 5.99, "4"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#FF7E26"), 6, 7.99, "6"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#B87956"), 8, 9.99, "8"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#FFF200"), 10, 11.99, "10"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#808000"), 12, 13.99, "12"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#00FF00"), 14, 15.99, "14"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#008000"), 16, 17.99, "16"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#003F00"), 18, 19.99, "18"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#00FFFF"), 20, 9999, "20"))
        numRange.NumColors = numRange.IndicyValues.Count

        ColorRanges.ColorRangeList.Add(numRange)
    End Sub

    ''' <summary>
    ''' Registers SOC once, using the same 1-unit bands from 0 to 10 and above as total carbon.
    ''' </summary>
    Private Shared Sub BuildSOCPercentColour()
        Dim numRange As ColorRangeType

        If ColorRanges.FindColorRangeByName(SOCPercentName) >= 0 Then
            Exit Sub
        End If

        numRange = New ColorRangeType
        numRange.Name = SOCPercentName
        numRange.UnitsText = ""
        numRange.NumDecimals = 1
        numRange.ColorRangeMethod = ColorRangeMethodType.STATIC_RANGE
        numRange.ShowMinMax = False
        numRange.ShowPercentageInResults = True
        numRange.UseTextColumn = False
        numRange.TextColumnName = ""

        ' A SOC value of 2.4 falls between 2 and 2.99, so it takes the third colour.
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#000000"), 0, 0.99, "0"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#FF0000"), 1, 1.99, "1"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#870015"), 2, 2.99, "2"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#FF7E26"), 3, 3.99, "3"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#B87956"), 4, 4.99, "4"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#FFF200"), 5, 5.99, "5"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#808000"), 6, 6.99, "6"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#00FF00"), 7, 7.99, "7"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#008000"), 8, 8.99, "8"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#003F00"), 9, 9.99, "9"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#00FFFF"), 10, 9999, "10"))

        numRange.NumColors = numRange.IndicyValues.Count

        ColorRanges.ColorRangeList.Add(numRange)
    End Sub

    ''' <summary>
    ''' Registers active carbon in mg/kg once; its bands are 300 wide and run up to 3000 and above,
    ''' so they are integers rather than fractions.
    ''' </summary>
    Private Shared Sub BuildActiveCarbonMgPerKgColour()
        Dim numRange As ColorRangeType

        If ColorRanges.FindColorRangeByName(ActiveCarbonMgPerKgName) >= 0 Then
            Exit Sub
        End If

        numRange = New ColorRangeType
        numRange.Name = ActiveCarbonMgPerKgName
        numRange.UnitsText = ""
        numRange.NumDecimals = 1
        numRange.ColorRangeMethod = ColorRangeMethodType.STATIC_RANGE
        numRange.ShowMinMax = False
        numRange.ShowPercentageInResults = True
        numRange.UseTextColumn = False
        numRange.TextColumnName = ""

        ' A value of 1650 lies between 1500 and 1799, so it takes the sixth colour, labelled
        ' "1500".
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#000000"), 0, 299, "0"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#FF0000"), 300, 599, "300"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#870015"), 600, 899, "600"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#FF7E26"), 900, 1199, "900"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#B87956"), 1200, 1499, "1200"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#FFF200"), 1500, 1799, "1500"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#808000"), 1800, 2099, "1800"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#00FF00"), 2100, 2399, "2100"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#008000"), 2400, 2699, "2400"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#003F00"), 2700, 2999, "2700"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#00FFFF"), 3000, 9999, "3000"))

        numRange.NumColors = numRange.IndicyValues.Count

        ColorRanges.ColorRangeList.Add(numRange)
    End Sub

    ''' <summary>
    ''' Registers active carbon as a percentage once, using 1-unit bands from 0 to 10 and above.
    ''' </summary>
    Private Shared Sub BuildActiveCarbonPercentColour()
        Dim numRange As ColorRangeType

        If ColorRanges.FindColorRangeByName(ActiveCarbonPercentName) >= 0 Then
            Exit Sub
        End If

        numRange = New ColorRangeType
        numRange.Name = ActiveCarbonPercentName
        numRange.UnitsText = ""
        numRange.NumDecimals = 1
        numRange.ColorRangeMethod = ColorRangeMethodType.STATIC_RANGE
        numRange.ShowMinMax = False
        numRange.ShowPercentageInResults = True
        numRange.UseTextColumn = False
        numRange.TextColumnName = ""

        ' A value of 0.5 lies between 0 and 0.99, so it takes the first colour.
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#000000"), 0, 0.99, "0"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#FF0000"), 1, 1.99, "1"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#870015"), 2, 2.99, "2"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#FF7E26"), 3, 3.99, "3"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#B87956"), 4, 4.99, "4"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#FFF200"), 5, 5.99, "5"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#808000"), 6, 6.99, "6"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#00FF00"), 7, 7.99, "7"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#008000"), 8, 8.99, "8"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#003F00"), 9, 9.99, "9"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#00FFFF"), 10, 9999, "10"))

        numRange.NumColors = numRange.IndicyValues.Count

        ColorRanges.ColorRangeList.Add(numRange)
    End Sub

    ''' <summary>
    ''' Registers OCST per hectare once; its bands are 30 wide and run up to 300 and above.
    ''' </summary>
    Private Shared Sub BuildOCSTPerHaColour()
        Dim numRange As ColorRangeType

        If ColorRanges.FindColorRangeByName(OCSTPerHaName) >= 0 Then
            Exit Sub
        End If

        numRange = New ColorRangeType
        numRange.Name = OCSTPerHaName
        numRange.UnitsText = ""
        numRange.NumDecimals = 1
        numRange.ColorRangeMethod = ColorRangeMethodType.STATIC_RANGE
        numRange.ShowMinMax = False
        numRange.ShowPercentageInResults = True
        numRange.UseTextColumn = False
        numRange.TextColumnName = ""

        ' A value of 95 lies between 90 and 119, so it takes the fourth colour; 300 and above
        ' share the last band.
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#000000"), 0, 29, "0"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#FF0000"), 30, 59, "30"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#870015"), 60, 89, "60"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#FF7E26"), 90, 119, "90"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#B87956"), 120, 149, "120"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#FFF200"), 150, 179, "150"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#808000"), 180, 209, "180"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#00FF00"), 210, 239, "210"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#008000"), 240, 269, "240"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#003F00"), 270, 299, "270"))
        numRange.IndicyValues.Add(New IndicyType(Drawing.ColorTranslator.FromHtml("#00FFFF"), 300, 9999, "300"))

        numRange.NumColors = numRange.IndicyValues.Count

        ColorRanges.ColorRangeList.Add(numRange)
    End Sub

    ''' <summary>
    ''' Each builder is independent and skips itself if its range is already present, so the order
    ''' of calls here does not matter. All of them must run before BuildFarmCarbonMap looks up a
    ''' range by name.
    ''' </summary>
    Private Shared Sub BuildColourRanges()
        BuildBulkDensityColour()
        BuildSICPercentColour()
        BuildTotalCarbonPercentColour()
        BuildTotalNitrogenPercentColour()
        BuildCNRatioColour()
        BuildOrganicMatterPercentColour()
        BuildSOCPercentColour()
        BuildActiveCarbonMgPerKgColour()
        BuildActiveCarbonPercentColour()
        BuildOCSTPerHaColour()
    End Sub

    ''' <summary>
    ''' Picks the CarbonResult property that matches one of the name constants. A name that matches
    ''' no case returns 0 instead of raising an error, so such a record is coloured as if its value
    ''' were zero.
    ''' </summary>
    Public Shared Function CalculateCarbonValueByColumn(carbonRecord As CarbonResult, carbonColumnName As String) As Single
        Select Case carbonColumnName
            Case BulkDensityKgPerLName
                Return carbonRecord.BulkDensityKgPerL
            Case SICPercentName
                Return carbonRecord.SICPercent
            Case TotalCarbonPercentName
                Return carbonRecord.TotalCarbonPercent
            Case TotalNitrogenPercentName
                Return carbonRecord.TotalNitrogenPercent
            Case CNRatioName
                Return carbonRecord.CNRatio
            Case OrganicMatterPercentName
                Return carbonRecord.OrganicMatterPercent
            Case SOCPercentName
                Return carbonRecord.SOCPercent
            Case ActiveCarbonMgPerKgName
                Return carbonRecord.ActiveCarbonMgPerKg
            Case ActiveCarbonPercentName
                Return carbonRecord.ActiveCarbonPercent
            Case OCSTPerHaName
                Return carbonRecord.OCSTPerHa
        End Select

        Return 0
    End Function


    ''' <summary>
    ''' For each field, converts the centre of its stored extents to pixel coordinates on the map
    ''' control, then draws the field name in 9-point black text centred there. When
    ''' displayFieldSize is set, the field size is drawn as a second line. The conversion depends on
    ''' the control's current view, so this must run after the zoom that was used for the capture,
    ''' or the labels will not line up with the fields in the bitmap.
    ''' </summary>
    Private Shared Sub DrawFieldNames(ByRef gr As System.Drawing.Graphics, mapDisplay As MapFarmReport, fieldnames As List(Of FarmMapBuilderFieldNames), displayFieldSize As Boolean)
        For Each fieldName As FarmMapBuilderFieldNames In fieldnames
            Dim locationPoint As GMap.NET.GPoint
            ' PointLatLng takes latitude first, so the extents' CenterY is passed as latitude and
            ' CenterX as longitude.
            locationPoint = mapDisplay.Map.FromLatLngToLocal(New GMap.NET.PointLatLng(fieldName.MapExtents.CenterY, fieldName.MapExtents.CenterX))
            ReportHelper.DrawCenterText(gr, fieldName.FieldName, 9, CInt(locationPoint.X), CInt(locationPoint.Y), False, Color.Black)
            If displayFieldSize Then
                ' The size is drawn 12 pixels below the name with two decimals, so a size of 12.5
                ' is written as "12.50Ha".
                ReportHelper.DrawCenterText(gr, fieldName.FieldSize.ToString("0.00") & "Ha", 9, CInt(locationPoint.X), CInt(locationPoint.Y + 12), False, Color.Black)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Produces one measure's map by this sequence: look up its colour range, redraw every field on
    ''' the shared control, zoom to fit, capture the control, label the fields and save the image as
    ''' &lt;measure&gt;.png in the temp folder.
    ''' </summary>
    Private Shared Sub BuildFarmCarbonMap(mapDisplay As MapFarmReport, carbonRecords As List(Of CarbonResult), carbonColumnName As String)
        ' Sized to the control so that the capture rectangle below covers the whole map.
        Dim bitmapToSaveNutrient As New Bitmap(mapDisplay.Map.Width, mapDisplay.Map.Height)
        Dim nutColorRangeId As Int16

        ' Depends on BuildColourRanges having already added a range with this name.
        nutColorRangeId = ColorRanges.FindColorRangeByName(carbonColumnName)

        ' The same control is reused for every measure, so the previous measure's field layers are
        ' removed first; without this, layers from earlier maps would stack under the new ones.
        mapDisplay.ClearAllOverlays()
        Dim fieldnames As New List(Of FarmMapBuilderFieldNames)
        ' Each record stands for one field. It supplies the name and size used for labels, the
        ' value used for colour, and the boundary file used for the shape.
        For Each record In carbonRecords
            Dim fieldName As New FarmMapBuilderFieldNames
            fieldName.FieldName = record.FieldName
            fieldName.FieldSize = record.FieldSize

            Dim columnValue As Single = CalculateCarbonValueByColumn(record, carbonColumnName)

            ' GetColorForValue returns hex digits without a leading '#', so one is added here for
            ' FromHtml to parse.
            Dim nutColor As System.Drawing.Color = Drawing.ColorTranslator.FromHtml("#" & ColorRanges.GetColorForValue(nutColorRangeId, columnValue))
            ' Each boundary is filled with the value's colour and outlined in black at width 1.
            ' The extents returned are kept so DrawFieldNames can centre the label on the field.
            fieldName.MapExtents = mapDisplay.AddCarbonMap(record.FieldBoundaryFilename, nutColor, System.Drawing.Color.Black, 1)
            fieldnames.Add(fieldName)

        Next
        'Must go to extents before redering
        mapDisplay.ZoomToExtents(mapDisplay.getExtents())
        ' Captures the control as it is currently rendered, with every coloured field, into the
        ' bitmap.
        mapDisplay.Map.DrawToBitmap(bitmapToSaveNutrient, New Rectangle(0, 0, mapDisplay.Map.Width, mapDisplay.Map.Height))
        ' Labels are drawn on the captured bitmap rather than on the control, so they appear in
        ' the saved image on top of the fields.
        Dim fflayers As Graphics = Graphics.FromImage(bitmapToSaveNutrient)
        DrawFieldNames(fflayers, mapDisplay, fieldnames, True)
        ' The Graphics is released before the bitmap is saved and disposed, since it draws onto
        ' that bitmap.
        fflayers.Dispose()
        ' The temp folder path is joined to the name directly, so it must end with a separator;
        ' for CNRatio the file is TempFolder & "CNRatio.png". Saving without a format uses the
        ' image's raw format, and a bitmap created in memory has no encoder of its own, so GDI+
        ' writes it as PNG.
        bitmapToSaveNutrient.Save(FileHelper.TempFolder & carbonColumnName & ".png")
        bitmapToSaveNutrient.Dispose()
    End Sub


    ''' <summary>
    ''' Public entry point. It produces ten PNG files, one per name constant, from the same records.
    ''' Afterwards the control is left showing the layers of the last map drawn, OCST per hectare.
    ''' </summary>
    Public Shared Sub BuildCarbonMaps(mapDisplay As MapFarmReport, carbonRecords As List(Of CarbonResult))
        ' Must come before any map is built, because each map looks up its colour range by name.
        BuildColourRanges()

        ' A new bitmap is assigned on every call and is disposed once all ten maps are done.
        NutrientMapBmp = New Bitmap(mapDisplay.Map.Width, mapDisplay.Map.Height)

        ' Each call clears and redraws the shared control, so the maps are made one after another,
        ' and each saved file reflects only its own measure.
        BuildFarmCarbonMap(mapDisplay, carbonRecords, BulkDensityKgPerLName)
        BuildFarmCarbonMap(mapDisplay, carbonRecords, SICPercentName)
        BuildFarmCarbonMap(mapDisplay, carbonRecords, TotalCarbonPercentName)
        BuildFarmCarbonMap(mapDisplay, carbonRecords, TotalNitrogenPercentName)
        BuildFarmCarbonMap(mapDisplay, carbonRecords, CNRatioName)
        BuildFarmCarbonMap(mapDisplay, carbonRecords, OrganicMatterPercentName)
        BuildFarmCarbonMap(mapDisplay, carbonRecords, SOCPercentName)
        BuildFarmCarbonMap(mapDisplay, carbonRecords, ActiveCarbonMgPerKgName)
        BuildFarmCarbonMap(mapDisplay, carbonRecords, ActiveCarbonPercentName)
        BuildFarmCarbonMap(mapDisplay, carbonRecords, OCSTPerHaName)

        NutrientMapBmp.Dispose()
    End Sub
End Class
