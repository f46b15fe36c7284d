' Draws one field's soil sample results as a ruled table on the report page and returns the y
' position where the next content can start. The single shared function works in a fixed order. It
' shades the header cells, draws the outer border and the row and column dividers, and writes
' three header rows. It then writes one body row for each nutrient the template enables, always in
' the order phosphorus, potassium, magnesium, pH. Soil figures come from each nutrient's Nutrient
' statistics on the field DTO, and product rates come from the VRTYear set chosen by Year. All
' drawing goes through the class-level doc surface, pens, brushes, font, margin and pageWidth.
Imports System.Drawing.Printing
Imports Patchwork.Libraries.PWXML.Win32
Imports System.Drawing.Drawing2D
Imports BlackBoxCore.ReportingWS

Partial Public Class FarmReportBuilder

#Region "Sample Results"
    ''' <summary>
    ''' Draws the table with its top at topOfTable and returns the y just below it, plus a one-row
    ''' gap. numberOfNutrients must equal the number of NutrientP, NutrientK, NutrientMg and
    ''' NutrientpH flags set on template. The border and row lines are sized from the count, but
    ''' body rows are written from the flags. With a smaller count, later nutrients are drawn below
    ''' the border; with a larger count, empty ruled rows are left at the bottom. Year chooses which
    ''' VRTYear set fills the product columns, and only the values 1 to 4 draw anything there.
    ''' </summary>
    Private Shared Function AddSampleResultsSectionLayout(ByVal field As FarmPKReportDTO, ByVal template As FarmReportTemplate, ByVal numberOfNutrients As Short, ByVal topOfTable As Short, ByVal Year As Short) As Short
        ' Fixed row height. Every row line, text offset, the table height and the returned gap are
        ' whole or half multiples of this value.
        Dim rowHeight As Integer = 18
        ' yPos stays at the table's top edge for the whole drawing pass. Every row position below
        ' adds a multiple of rowHeight to it, and it is only reassigned just before the return.
        Dim yPos As Short = topOfTable
        ' The table starts at the left margin, and because tableWidth subtracts the margin on both
        ' sides, the right border lands at pageWidth minus margin.
        Dim xPos = margin
        Dim tableWidth = pageWidth - margin * 2

        'REM::: TABLE TOP STUFF
        Dim tableHeight = rowHeight * (numberOfNutrients + 3)
        ' The width is split into 14 equal units: three for the name column and eleven data
        ' columns. The / operator gives a fractional result, so positions built from it are
        ' rounded to whole values when passed to Rectangle and Point, and a line can sit one unit
        ' away from the exact share. Example: a 560-wide table gives 40 per unit and a 120-wide
        ' name column.
        Dim columnWidth = tableWidth / 14
        ' The name column is exactly three units wide. The header labels below are positioned with
        ' nameColumnWidth times 2, 3 and 4, and these land on column boundaries at units 6, 9 and
        ' 12 only because of this width. Changing the multiplier here moves those labels off their
        ' columns.
        Dim nameColumnWidth = columnWidth * 3
        ' Half of one unit. Values below add it to reach the middle of a data column. It also
        ' supplies the extra half unit that puts the Sample Date label cell's left edge at 9.5
        ' units.
        Dim indexColumnWidth = columnWidth / 2

        'REM::::::TABLE BACKGROUND
        doc.FillRectangle(backgroundBrush, New Rectangle(xPos, yPos, nameColumnWidth, rowHeight * (numberOfNutrients + 3)))
        ' Shades the whole of rows 1 and 2, the two column-heading rows. All fills come before the
        ' borders and text so that lines and labels are painted over the shading rather than
        ' hidden by it.
        doc.FillRectangle(backgroundBrush, New Rectangle(xPos, yPos + rowHeight, tableWidth, rowHeight * 2))
        ' Shades the Size label cell in row 0, from unit 7 (two name widths plus one unit) to unit
        ' 8.
        doc.FillRectangle(backgroundBrush, New Rectangle(xPos + nameColumnWidth * 2 + columnWidth, yPos, columnWidth, rowHeight))
        ' Shades the Sample Date label cell in row 0. It starts at 3 + 6 + 0.5 = 9.5 units and is
        ' 2.5 units wide, so it ends at unit 12, where the date value begins.
        doc.FillRectangle(backgroundBrush, New Rectangle(xPos + nameColumnWidth + columnWidth * 6 + indexColumnWidth, yPos, columnWidth * 2.5, rowHeight))

        'REM::::::BORDERS
        doc.DrawRectangle(blackPen, New Rectangle(xPos, yPos, tableWidth, tableHeight))

        ' One line under each row, counting the bottom edge. The bottom line coincides with the
        ' outer border drawn just above.
        Dim numberOfHorizontalLines As Integer = numberOfNutrients + 3

        ' Line i sits at rowHeight * i, under row i - 1. Example with 4 nutrients and rowHeight
        ' 18: i runs from 1 to 7, and the last line is at 126, the table's bottom.
        For i = 1 To numberOfHorizontalLines
            ' The line under row 1 starts at the name column's right edge. This leaves rows 1 and
            ' 2 of the name column as one merged cell for the Nutrient label.
            If i = 2 Then
                doc.DrawLine(blackPen, New Point(xPos + nameColumnWidth, yPos + rowHeight * i), New Point(xPos + tableWidth, yPos + rowHeight * i))
            Else
                ' Every other line runs the full width, including the one under row 0 and the
                ' lines under each body row.
                doc.DrawLine(blackPen, New Point(xPos, yPos + rowHeight * i), New Point(xPos + tableWidth, yPos + rowHeight * i))
            End If
        Next
        ' The name column divider runs the full table height and separates the label cells from
        ' all data columns.
        doc.DrawLine(blackPen, New Point(xPos + nameColumnWidth, yPos), New Point(xPos + nameColumnWidth, yPos + tableHeight))

        ' Dividers at data units 1 and 2 start under row 2. This lets PPM's Max, Avg and Min
        ' sub-columns share one group header cell in row 1. Throughout this block, lines starting
        ' at row 1 bound the group headers, and lines starting at row 2 split sub-columns.
        doc.DrawLine(blackPen, New Point(xPos + nameColumnWidth + columnWidth, yPos + rowHeight * 2), New Point(xPos + nameColumnWidth + columnWidth, yPos + tableHeight))
        doc.DrawLine(blackPen, New Point(xPos + nameColumnWidth + columnWidth * 2, yPos + rowHeight * 2), New Point(xPos + nameColumnWidth + columnWidth * 2, yPos + tableHeight))
        ' Unit 3 starts at row 1 because it is the boundary between the PPM group (units 0 to 2)
        ' and the Index group (units 3 to 5).
        doc.DrawLine(blackPen, New Point(xPos + nameColumnWidth + columnWidth * 3, yPos + rowHeight), New Point(xPos + nameColumnWidth + columnWidth * 3, yPos + tableHeight))
        doc.DrawLine(blackPen, New Point(xPos + nameColumnWidth + columnWidth * 4, yPos + rowHeight * 2), New Point(xPos + nameColumnWidth + columnWidth * 4, yPos + tableHeight))
        doc.DrawLine(blackPen, New Point(xPos + nameColumnWidth + columnWidth * 5, yPos + rowHeight * 2), New Point(xPos + nameColumnWidth + columnWidth * 5, yPos + tableHeight))
        ' Unit 6 starts at row 1 because it ends the Index group and opens the Kg/Ha Product group
        ' (units 6 to 8).
        doc.DrawLine(blackPen, New Point(xPos + nameColumnWidth + columnWidth * 6, yPos + rowHeight), New Point(xPos + nameColumnWidth + columnWidth * 6, yPos + tableHeight))
        doc.DrawLine(blackPen, New Point(xPos + nameColumnWidth + columnWidth * 7, yPos + rowHeight * 2), New Point(xPos + nameColumnWidth + columnWidth * 7, yPos + tableHeight))
        doc.DrawLine(blackPen, New Point(xPos + nameColumnWidth + columnWidth * 8, yPos + rowHeight * 2), New Point(xPos + nameColumnWidth + columnWidth * 8, yPos + tableHeight))
        ' Unit 9 starts at row 1 because it separates the Kg/Ha Product group from the single
        ' Target/Index column.
        doc.DrawLine(blackPen, New Point(xPos + nameColumnWidth + columnWidth * 9, yPos + rowHeight), New Point(xPos + nameColumnWidth + columnWidth * 9, yPos + tableHeight))
        ' Unit 10 separates Target from Fert. Unit 11 is the right border itself, so no divider is
        ' drawn there.
        doc.DrawLine(blackPen, New Point(xPos + nameColumnWidth + columnWidth * 10, yPos + rowHeight), New Point(xPos + nameColumnWidth + columnWidth * 10, yPos + tableHeight))

        ' Dividers drawn only within row 0 split it into six cells. Measured from the left edge,
        ' they are Field 0 to 3, field name 3 to 7, Size label 7 to 8, size value 8 to 9.5, Sample
        ' Date label 9.5 to 12, and date 12 to 14. Units 4 and 5 here are the Size label's edges.
        doc.DrawLine(blackPen, New Point(xPos + nameColumnWidth + columnWidth * 4, yPos), New Point(xPos + nameColumnWidth + columnWidth * 4, yPos + rowHeight))
        doc.DrawLine(blackPen, New Point(xPos + nameColumnWidth + columnWidth * 5, yPos), New Point(xPos + nameColumnWidth + columnWidth * 5, yPos + rowHeight))
        ' The added half unit matches the shaded Sample Date cell's left edge.
        doc.DrawLine(blackPen, New Point(xPos + nameColumnWidth + columnWidth * 6 + indexColumnWidth, yPos), New Point(xPos + nameColumnWidth + columnWidth * 6 + indexColumnWidth, yPos + rowHeight))
        ' Unit 9 is 12 from the left edge; it closes the Sample Date label cell before the date
        ' value.
        doc.DrawLine(blackPen, New Point(xPos + nameColumnWidth + columnWidth * 9, yPos), New Point(xPos + nameColumnWidth + columnWidth * 9, yPos + rowHeight))

        'REM::::TEXT
        '1st
        doc.DrawString("Field", smallArialFont, blackBrush, New Point(xPos + 3, yPos + 3))
        ' Row 0 text uses the default string format, so each point is the text's top-left corner,
        ' inset 3 from the cell edge both across and down.
        doc.DrawString(field.FieldName, smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth, yPos + 3))
        doc.DrawString("Size", smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth * 2 + columnWidth, yPos + 3))
        ' The size is written with two decimals and "Ha" appended with no space; for example, 12.5
        ' is drawn as "12.50Ha".
        doc.DrawString(field.FieldSize.ToString("0.00") & "Ha", smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth * 2 + columnWidth * 2, yPos + 3))
        doc.DrawString("Sample Date", smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 6 + indexColumnWidth, yPos + 3))
        ' The sample date is drawn as held on the DTO, with no format string applied.
        doc.DrawString(field.SampleDate, smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 9, yPos + 3))

        '2nd
        doc.DrawString("Nutrient", smallArialFont, blackBrush, New Point(xPos + 3, yPos + 3 + rowHeight * 1.5))
        ' The Nutrient label just above sits at 1.5 rows, roughly midway down the merged two-row
        ' name cell. The group headers in row 1 start at nameColumnWidth multiples, which are
        ' units 3, 6, 9 and 12 from the left edge.
        doc.DrawString("PPM", smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth, yPos + 3 + rowHeight * 1))
        doc.DrawString("Index", smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth * 2, yPos + 3 + rowHeight * 1))
        ' Kg/Ha Product spans units 9 to 12 from the left edge, over the three VRT rate columns.
        doc.DrawString("Kg/Ha Product", smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth * 3, yPos + 3 + rowHeight * 1))
        doc.DrawString("Target", smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth * 4, yPos + 3 + rowHeight * 1))
        ' Fert sits one unit right of Target, at unit 13, the last column.
        doc.DrawString("Fert", smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth * 4 + columnWidth, yPos + 3 + rowHeight * 1))
        ' The row 2 sub-headers take one data unit each, from 0 to 10, matching the dividers that
        ' start under row 2.
        doc.DrawString("Max", smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth, yPos + 3 + rowHeight * 2))
        doc.DrawString("Avg", smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth, yPos + 3 + rowHeight * 2))
        doc.DrawString("Min", smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 2, yPos + 3 + rowHeight * 2))
        doc.DrawString("Max", smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 3, yPos + 3 + rowHeight * 2))
        doc.DrawString("Avg", smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 4, yPos + 3 + rowHeight * 2))
        doc.DrawString("Min", smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 5, yPos + 3 + rowHeight * 2))
        doc.DrawString("Max", smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 6, yPos + 3 + rowHeight * 2))
        doc.DrawString("Avg", smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 7, yPos + 3 + rowHeight * 2))
        doc.DrawString("Min", smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 8, yPos + 3 + rowHeight * 2))
        ' Under Target, data unit 9 holds the target index text written for each nutrient.
        doc.DrawString("Index", smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 9, yPos + 3 + rowHeight * 2))
        ' Under Fert, data unit 10 holds the total product in tonnes.
        doc.DrawString("Tonne", smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 10, yPos + 3 + rowHeight * 2))

        'REM::::::NUTRIENT VALUES
        Dim strFormat = New StringFormat
        ' With centred alignment and a point origin, each point below is the text's top centre, not
        ' its top-left corner. That is why value x positions add half a column.
        strFormat.Alignment = StringAlignment.Center
        ' Near alignment keeps each point as the text's top, so centred values sit at the same
        ' height as the left-aligned row labels.
        strFormat.LineAlignment = StringAlignment.Near
        ' Each nutrient shown takes the next body row, from row 3 down, so the rows match the
        ' table's height, which comes from numberOfNutrients.
        Dim row As Integer = 2
        ' Each nutrient block draws the same columns and differs only in the DTO member read, the
        ' row label and the target text. Because phosphorus is checked first, it always takes row
        ' 3 when enabled.
        If template.NutrientP Then
            ' The row is advanced before drawing. Starting from 2, the first enabled nutrient
            ' therefore lands in row 3, whichever flag it is.
            row += 1
            'REM:::::WRITE VALUES
            doc.DrawString("Phosphorous", smallArialFont, blackBrush, New Point(xPos + 3, yPos + 3 + rowHeight * row))
            ' The centre x is the name column plus half a unit, the middle of data unit 0, plus
            ' the 3 inset. Example with 40 per unit: 3 + 120 + 20 = 143 past xPos. Soil values are
            ' written with one decimal.
            doc.DrawString(field.P.Nutrient.MaximumValue.ToString("0.0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            doc.DrawString(field.P.Nutrient.AverageValue.ToString("0.0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            doc.DrawString(field.P.Nutrient.MinimumValue.ToString("0.0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 2 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            ' The three Index columns (units 3 to 5) show the text CalculateIndexString returns
            ' for the maximum, average and minimum index, in that order.
            doc.DrawString(CalculateIndexString(field.P.Nutrient.MaximumIndex), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 3 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            doc.DrawString(CalculateIndexString(field.P.Nutrient.AverageIndex), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 4 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            doc.DrawString(CalculateIndexString(field.P.Nutrient.MinimumIndex), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 5 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            ' The phosphorus target index is the fixed text "2", not a value read from the field.
            doc.DrawString("2", smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 9 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)

            ' Year chooses which VRTYear set fills the Kg/Ha Product columns (units 6 to 8) and
            ' the Tonne column (unit 10). The four If blocks test distinct values, so at most one
            ' matches. Any other Year leaves those four cells empty while the rest of the row is
            ' still drawn.
            If Year = 1 Then
                ' Product rates are rounded to whole numbers by the "0" format.
                doc.DrawString(field.P.VRTYear1.MaximumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 6 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.P.VRTYear1.AverageValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 7 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.P.VRTYear1.MinimumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 8 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                ' TotalProduct is divided by 1000 for the Tonne column and shown with two
                ' decimals; for example, 2500 becomes "2.50".
                doc.DrawString((field.P.VRTYear1.TotalProduct / 1000).ToString("0.00"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 10 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            End If
            If Year = 2 Then
                doc.DrawString(field.P.VRTYear2.MaximumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 6 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.P.VRTYear2.AverageValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 7 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.P.VRTYear2.MinimumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 8 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString((field.P.VRTYear2.TotalProduct / 1000).ToString("0.00"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 10 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            End If
            If Year = 3 Then
                doc.DrawString(field.P.VRTYear3.MaximumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 6 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.P.VRTYear3.AverageValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 7 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.P.VRTYear3.MinimumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 8 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString((field.P.VRTYear3.TotalProduct / 1000).ToString("0.00"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 10 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            End If
            ' Year 4 is the highest set any block reads.
            If Year = 4 Then
                doc.DrawString(field.P.VRTYear4.MaximumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 6 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.P.VRTYear4.AverageValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 7 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.P.VRTYear4.MinimumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 8 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString((field.P.VRTYear4.TotalProduct / 1000).ToString("0.00"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 10 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            End If
        End If

        ' Potassium repeats the phosphorus layout. Its row is 3 when phosphorus is off and 4 when
        ' it is on.
        If template.NutrientK Then
            row += 1
            'REM:::::WRITE VALUES
            doc.DrawString("Potassium", smallArialFont, blackBrush, New Point(xPos + 3, yPos + 3 + rowHeight * row))
            doc.DrawString(field.K.Nutrient.MaximumValue.ToString("0.0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            doc.DrawString(field.K.Nutrient.AverageValue.ToString("0.0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            doc.DrawString(field.K.Nutrient.MinimumValue.ToString("0.0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 2 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            doc.DrawString(CalculateIndexString(field.K.Nutrient.MaximumIndex), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 3 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            doc.DrawString(CalculateIndexString(field.K.Nutrient.AverageIndex), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 4 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            doc.DrawString(CalculateIndexString(field.K.Nutrient.MinimumIndex), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 5 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            ' Potassium uses the same fixed target text "2" as phosphorus.
            doc.DrawString("2", smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 9 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)

            If Year = 1 Then
                doc.DrawString(field.K.VRTYear1.MaximumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 6 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.K.VRTYear1.AverageValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 7 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.K.VRTYear1.MinimumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 8 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString((field.K.VRTYear1.TotalProduct / 1000).ToString("0.00"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 10 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            End If
            If Year = 2 Then
                doc.DrawString(field.K.VRTYear2.MaximumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 6 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.K.VRTYear2.AverageValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 7 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.K.VRTYear2.MinimumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 8 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString((field.K.VRTYear2.TotalProduct / 1000).ToString("0.00"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 10 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            End If
            If Year = 3 Then
                doc.DrawString(field.K.VRTYear3.MaximumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 6 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.K.VRTYear3.AverageValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 7 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.K.VRTYear3.MinimumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 8 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString((field.K.VRTYear3.TotalProduct / 1000).ToString("0.00"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 10 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            End If
            If Year = 4 Then
                doc.DrawString(field.K.VRTYear4.MaximumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 6 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.K.VRTYear4.AverageValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 7 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.K.VRTYear4.MinimumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 8 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString((field.K.VRTYear4.TotalProduct / 1000).ToString("0.00"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 10 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            End If
        End If

        ' The magnesium row is 3 plus the number of phosphorus and potassium flags set before it,
        ' so it falls in row 3, 4 or 5.
        If template.NutrientMg Then
            row += 1
            'REM:::::WRITE VALUES
            doc.DrawString("Magnesium", smallArialFont, blackBrush, New Point(xPos + 3, yPos + 3 + rowHeight * row))
            doc.DrawString(field.Mg.Nutrient.MaximumValue.ToString("0.0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            doc.DrawString(field.Mg.Nutrient.AverageValue.ToString("0.0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            doc.DrawString(field.Mg.Nutrient.MinimumValue.ToString("0.0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 2 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            doc.DrawString(CalculateIndexString(field.Mg.Nutrient.MaximumIndex), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 3 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            doc.DrawString(CalculateIndexString(field.Mg.Nutrient.AverageIndex), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 4 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            doc.DrawString(CalculateIndexString(field.Mg.Nutrient.MinimumIndex), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 5 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            ' Magnesium's fixed target text is "1-", written as a literal string.
            doc.DrawString("1-", smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 9 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)

            If Year = 1 Then
                doc.DrawString(field.Mg.VRTYear1.MaximumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 6 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.Mg.VRTYear1.AverageValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 7 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.Mg.VRTYear1.MinimumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 8 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString((field.Mg.VRTYear1.TotalProduct / 1000).ToString("0.00"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 10 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            End If
            If Year = 2 Then
                doc.DrawString(field.Mg.VRTYear2.MaximumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 6 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.Mg.VRTYear2.AverageValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 7 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.Mg.VRTYear2.MinimumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 8 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString((field.Mg.VRTYear2.TotalProduct / 1000).ToString("0.00"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 10 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            End If
            If Year = 3 Then
                doc.DrawString(field.Mg.VRTYear3.MaximumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 6 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.Mg.VRTYear3.AverageValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 7 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.Mg.VRTYear3.MinimumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 8 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString((field.Mg.VRTYear3.TotalProduct / 1000).ToString("0.00"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 10 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            End If
            If Year = 4 Then
                doc.DrawString(field.Mg.VRTYear4.MaximumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 6 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.Mg.VRTYear4.AverageValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 7 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.Mg.VRTYear4.MinimumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 8 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString((field.Mg.VRTYear4.TotalProduct / 1000).ToString("0.00"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 10 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            End If
        End If

        ' pH is checked last, so its row is 2 plus the number of enabled flags. With all four
        ' enabled that is row 6, the last body row when numberOfNutrients is 4.
        If template.NutrientpH Then
            row += 1
            'REM:::::WRITE VALUES
            doc.DrawString("pH", smallArialFont, blackBrush, New Point(xPos + 3, yPos + 3 + rowHeight * row))
            doc.DrawString(field.pH.Nutrient.MaximumValue.ToString("0.0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            doc.DrawString(field.pH.Nutrient.AverageValue.ToString("0.0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            doc.DrawString(field.pH.Nutrient.MinimumValue.ToString("0.0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 2 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            doc.DrawString(CalculateIndexString(field.pH.Nutrient.MaximumIndex), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 3 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            doc.DrawString(CalculateIndexString(field.pH.Nutrient.AverageIndex), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 4 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            doc.DrawString(CalculateIndexString(field.pH.Nutrient.MinimumIndex), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 5 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            ' Unlike the other nutrients, the pH target is not a literal. It is the text
            ' GetTargetpHFromProduct returns for the field's pH VRT product name, so it follows
            ' whichever product the data names.
            doc.DrawString(GetTargetpHFromProduct(field.pH.VRTProductName), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 9 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)

            If Year = 1 Then
                doc.DrawString(field.pH.VRTYear1.MaximumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 6 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.pH.VRTYear1.AverageValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 7 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.pH.VRTYear1.MinimumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 8 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                ' pH tonnes are written with one decimal rather than two; for example, 2500 gives
                ' "2.5".
                doc.DrawString((field.pH.VRTYear1.TotalProduct / 1000).ToString("0.0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 10 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            End If
            If Year = 2 Then
                doc.DrawString(field.pH.VRTYear2.MaximumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 6 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.pH.VRTYear2.AverageValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 7 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.pH.VRTYear2.MinimumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 8 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString((field.pH.VRTYear2.TotalProduct / 1000).ToString("0.0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 10 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            End If
            If Year = 3 Then
                doc.DrawString(field.pH.VRTYear3.MaximumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 6 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.pH.VRTYear3.AverageValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 7 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.pH.VRTYear3.MinimumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 8 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString((field.pH.VRTYear3.TotalProduct / 1000).ToString("0.0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 10 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            End If
            If Year = 4 Then
                doc.DrawString(field.pH.VRTYear4.MaximumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 6 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.pH.VRTYear4.AverageValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 7 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString(field.pH.VRTYear4.MinimumValue.ToString("0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 8 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
                doc.DrawString((field.pH.VRTYear4.TotalProduct / 1000).ToString("0.0"), smallArialFont, blackBrush, New Point(xPos + 3 + nameColumnWidth + columnWidth * 10 + indexColumnWidth, yPos + 3 + rowHeight * row), strFormat)
            End If
        End If

        'REM::::::SET YPOS RETURN

        yPos = topOfTable + tableHeight + rowHeight

        ' The returned position is the table top plus its height plus one spare row, which leaves
        ' a gap before the next section. Example: 4 nutrients, rowHeight 18 and topOfTable 200
        ' give 200 + 126 + 18 = 344.
        Return yPos
    End Function

#End Region

End Class
