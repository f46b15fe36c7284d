' Builds the detailed nutrient pages of the farm PDF report, one page per field record, using
' state shared across the class: doc, firstPage, images, margin, pageWidth, fonts, brushes and the
' per-nutrient index value arrays. AddDetailedNutrientMaps starts each page, draws the logo and
' field heading, and places the map of each nutrient the template enables into a two-by-two grid.
' AddDetailedNutrientMap renders the map to a snapshot image and draws its title, image and
' border. It then calls the legend and Min/Max/Avg helpers beneath the cell. Two small helpers
' format a target pH looked up by lime product name and a signed index value.
Imports BlackBoxCore.ReportingWS
Imports C1.C1Pdf
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports Patchwork.Libraries.IsoXml.Win32.CrossPlatformPicture.CrossPlatformPictureIO
Imports System.Drawing.Text
Imports System.Drawing.Printing
Imports System.IO.Compression
Imports System.Web.Services

Partial Public Class FarmReportBuilder

    ''' <summary>
    ''' Scans LimeProducts.LimeProductList for an exact name match and returns the first match's
    ''' TargetPh rounded to one decimal. Math.Round defaults to round-half-to-even, so 6.84 gives
    ''' "6.8" and 6.25 gives "6.2".
    ''' </summary>
    Private Shared Function GetTargetpHFromProduct(productNAME As String) As String
        For Each item In LimeProducts.LimeProductList
            If item.Name = productNAME Then
                Return Math.Round(item.TargetPh, 1).ToString
            End If
        Next
        ' Fallback used when no product in the list has the given name.
        Return "6.5"
    End Function

    ''' <summary>
    ''' Writes the magnitude first and the sign last: 2 gives "2+", -3 gives "3-" and 0 gives "0".
    ''' Multiplying by the Integer literal -1 widens the value to Integer, so -32768 yields "32768-"
    ''' without overflowing Int16.
    ''' </summary>
    Public Shared Function CalculateIndexString(indexValue As Int16) As String

        If indexValue = 0 Then
            Return "0"
        ElseIf indexValue > 0 Then
            Return indexValue.ToString + "+"
        Else
            Return (indexValue * -1).ToString + "-"
        End If

    End Function

    Private Shared Sub AddDetailedNutrientMaps(summaryRecords As FarmPKReportDTO(), template As FarmReportTemplate, selectedCustomer As Customer, selectedFarm As Farm)
        For Each Record In summaryRecords
            ' The shared firstPage flag lets the first record draw on the page that is already
            ' open. It is cleared only after at least one map has been drawn.
            If firstPage = False Then
                doc.NewPage()
            End If
            'Insert Logo to first page
            PDFHelper.DrawLogo(doc)

            'Draw Name of the Field and the total size 
            PDFHelper.DrawCenterText(doc, 18, Color.Black, Record.FieldName & " (" & Record.FieldSize.ToString("0.00") & ")", margin / 2, "Arial", pageWidth)

            ' Grid slots are filled in the fixed order P, K, Mg, pH, and disabled nutrients leave
            ' no gaps. For example, with only K and pH enabled, K goes to slot 1 and pH to slot 2.
            Dim count As Integer = 1

            If template.NutrientP Then
                AddDetailedNutrientMap(Record.P, Record.Samples, count, template, "P")
                count += 1
                firstPage = False
            End If

            If template.NutrientK Then
                AddDetailedNutrientMap(Record.K, Record.Samples, count, template, "K")
                count += 1
                firstPage = False
            End If


            If template.NutrientMg Then
                AddDetailedNutrientMap(Record.Mg, Record.Samples, count, template, "Mg")
                count += 1
                firstPage = False
            End If

            If template.NutrientpH Then
                AddDetailedNutrientMap(Record.pH, Record.Samples, count, template, "pH")
                count += 1
                firstPage = False
            End If
        Next


    End Sub

    ''' <summary>
    ''' Renders the nutrient file to an 800x800 snapshot using the template's ppm and index display
    ''' flags and the field's samples. It then draws that snapshot into grid slot 1 to 4. Any other
    ''' position value draws nothing.
    ''' </summary>
    Private Shared Sub AddDetailedNutrientMap(map As FarmPKReportMapDTO, samples As FarmPKReportSamplesDTO(), position As Short, template As FarmReportTemplate, nutrient As String)

        'If there is a map our there render it.
        Snapshot.CreateSnapshotFromPWXMLUsingMercatorForNutrientWithPPM(FileHelper.LocalStorage & map.Nutrient.Filename, 800, 800, template.DisplayPPMOnMaps, template.DisplayIndexOnMaps, nutrient, samples)

        ' Gives two equal square cells with matching outer margins and a half-margin gutter. With
        ' pageWidth 612 and margin 40, width is 306 - 50 = 256. The right cell then starts at 60 +
        ' 256 = 316 and ends at 572, which is 40 from the edge.
        Dim width = pageWidth / 2 - (margin * 1.25)
        ' Half the cell width, added to x so each title is centred over its cell.
        Dim fifthWidth = width / 2

        ' Declared without a type, so x and y hold Object values and the arithmetic below is
        ' late-bound.
        Dim x
        Dim y

        ' Centring on both axes makes each title's Point its midpoint rather than its top-left
        ' corner.
        Dim format As New StringFormat()
        format.Alignment = StringAlignment.Center
        format.LineAlignment = StringAlignment.Center

        'First Position
        If position = 1 Then
            ' Slot 1 is top-left; the title sits at y and the image begins 20 points lower.
            x = margin
            y = margin * 2

            'Draw Title of the map
            If nutrient = "P" Then
                doc.DrawString("Phosphorous (P)", mediumArialFont, blackBrush, New Point(x + fifthWidth, y), format)
            End If

            If nutrient = "K" Then
                doc.DrawString("Potassium (K)", mediumArialFont, blackBrush, New Point(x + fifthWidth, y), format)
            End If

            If nutrient = "Mg" Then
                doc.DrawString("Magnesium (Mg)", mediumArialFont, blackBrush, New Point(x + fifthWidth, y), format)
            End If

            If nutrient = "pH" Then
                doc.DrawString("Soil pH", mediumArialFont, blackBrush, New Point(x + fifthWidth, y), format)
            End If


            ' The snapshot is only loaded when the map has a file name. The bitmap is kept in the
            ' shared images list rather than disposed here.
            If Not map.Nutrient.Filename = "" Then
                images.Add(New Bitmap(Snapshot.SnapShotFileNameFromFilename(FileHelper.LocalStorage & map.Nutrient.Filename)))
                ' The image is scaled into a width-by-width square, so every map occupies the same
                ' cell size regardless of its pixel shape.
                doc.DrawImage(images.Last, New RectangleF(x, y + 20, width, width), ContentAlignment.TopLeft, ImageSizeModeEnum.Scale)
            End If

            ' The border is drawn whether or not an image was placed, so an empty slot still shows
            ' its frame.
            doc.DrawRectangle(blackPen, New RectangleF(x, y + 20, width, width))

            'Draw Ind to the next map or legend
            AddDetailedNutrientMapIndicies(template, nutrient, New Point(x + 10, y + width + 25), map.Nutrient.Filename)
            ' The legend starts at the cell's left edge plus 10, and the statistics start 70%
            ' across. Both sit at y + width + 25, which is 5 points below the cell's bottom edge
            ' at y + 20 + width.
            AddDetailedNutrientMapMinMax(template, map, New Point(x + 10 + (width * 0.7), y + width + 25), nutrient)
        End If

        'Second Position
        If position = 2 Then
            ' Slot 2 is the right column of the top row, one cell plus a half margin in from the
            ' left margin.
            x = (margin * 1.5) + width
            y = margin * 2

            'Draw Title of the map
            If nutrient = "P" Then
                doc.DrawString("Phosphorous (P)", mediumArialFont, blackBrush, New Point(x + fifthWidth, y), format)
            End If

            If nutrient = "K" Then
                doc.DrawString("Potassium (K)", mediumArialFont, blackBrush, New Point(x + fifthWidth, y), format)
            End If

            If nutrient = "Mg" Then
                doc.DrawString("Magnesium (Mg)", mediumArialFont, blackBrush, New Point(x + fifthWidth, y), format)
            End If

            If nutrient = "pH" Then
                doc.DrawString("Soil pH", mediumArialFont, blackBrush, New Point(x + fifthWidth, y), format)
            End If


            If Not map.Nutrient.Filename = "" Then
                images.Add(New Bitmap(Snapshot.SnapShotFileNameFromFilename(FileHelper.LocalStorage & map.Nutrient.Filename)))
                doc.DrawImage(images.Last, New RectangleF(x, y + 20, width, width), ContentAlignment.TopLeft, ImageSizeModeEnum.Scale)
            End If

            doc.DrawRectangle(blackPen, New RectangleF(x, y + 20, width, width))

            'Draw Ind to the next map or legend
            AddDetailedNutrientMapIndicies(template, nutrient, New Point(x + 10, y + width + 25), map.Nutrient.Filename)
            AddDetailedNutrientMapMinMax(template, map, New Point(x + 10 + (width * 0.7), y + width + 25), nutrient)
        End If

        'Third Position
        If position = 3 Then
            x = margin
            ' The lower row begins 1.5 cell widths below the top row's title. With margin 40 and
            ' width 256, the top image spans 100 to 356 and its legend starts at 361. The lower
            ' title then sits at 464.
            y = (margin * 2) + (width * 1.5)

            'Draw Title of the map
            If nutrient = "P" Then
                doc.DrawString("Phosphorous (P)", mediumArialFont, blackBrush, New Point(x + fifthWidth, y), format)
            End If

            If nutrient = "K" Then
                doc.DrawString("Potassium (K)", mediumArialFont, blackBrush, New Point(x + fifthWidth, y), format)
            End If

            If nutrient = "Mg" Then
                doc.DrawString("Magnesium (Mg)", mediumArialFont, blackBrush, New Point(x + fifthWidth, y), format)
            End If

            If nutrient = "pH" Then
                doc.DrawString("Soil pH", mediumArialFont, blackBrush, New Point(x + fifthWidth, y), format)
            End If


            If Not map.Nutrient.Filename = "" Then
                images.Add(New Bitmap(Snapshot.SnapShotFileNameFromFilename(FileHelper.LocalStorage & map.Nutrient.Filename)))
                doc.DrawImage(images.Last, New RectangleF(x, y + 20, width, width), ContentAlignment.TopLeft, ImageSizeModeEnum.Scale)
            End If

            doc.DrawRectangle(blackPen, New RectangleF(x, y + 20, width, width))

            'Draw Ind to the next map or legend
            AddDetailedNutrientMapIndicies(template, nutrient, New Point(x + 10, y + width + 25), map.Nutrient.Filename)
            AddDetailedNutrientMapMinMax(template, map, New Point(x + 10 + (width * 0.7), y + width + 25), nutrient)
        End If

        'Last Position
        If position = 4 Then
            ' Slot 4 combines the right-column x of slot 2 with the lower-row y of slot 3.
            x = (margin * 1.5) + width
            y = (margin * 2) + (width * 1.5)

            'Draw Title of the map
            If nutrient = "P" Then
                doc.DrawString("Phosphorous (P)", mediumArialFont, blackBrush, New Point(x + fifthWidth, y), format)
            End If

            If nutrient = "K" Then
                doc.DrawString("Potassium (K)", mediumArialFont, blackBrush, New Point(x + fifthWidth, y), format)
            End If

            If nutrient = "Mg" Then
                doc.DrawString("Magnesium (Mg)", mediumArialFont, blackBrush, New Point(x + fifthWidth, y), format)
            End If

            If nutrient = "pH" Then
                doc.DrawString("Soil pH", mediumArialFont, blackBrush, New Point(x + fifthWidth, y), format)
            End If


            If Not map.Nutrient.Filename = "" Then
                images.Add(New Bitmap(Snapshot.SnapShotFileNameFromFilename(FileHelper.LocalStorage & map.Nutrient.Filename)))
                doc.DrawImage(images.Last, New RectangleF(x, y + 20, width, width), ContentAlignment.TopLeft, ImageSizeModeEnum.Scale)
            End If

            doc.DrawRectangle(blackPen, New RectangleF(x, y + 20, width, width))

            'Draw Ind to the next map or legend
            AddDetailedNutrientMapIndicies(template, nutrient, New Point(x + 10, y + width + 25), map.Nutrient.Filename)
            AddDetailedNutrientMapMinMax(template, map, New Point(x + 10 + (width * 0.7), y + width + 25), nutrient)
        End If

    End Sub

    ''' <summary>
    ''' pH always gets the pH legend. P, K and Mg get either an index-only legend or a coloured ppm
    ''' legend, depending on DisplayIndexOnMaps. The ppm legend is built from that nutrient's index
    ''' value array. A nutrient name outside these four draws no legend.
    ''' </summary>
    Private Shared Sub AddDetailedNutrientMapIndicies(template As FarmReportTemplate, nutrient As String, startPosition As Point, nutrientXMLFilename As String)
        If nutrient <> "pH" Then
            If template.DisplayIndexOnMaps Then

                If (nutrient = "P") Then
                    PDFHelper.DrawNutrientLegendIndexOnlySmall(doc, startPosition.X, startPosition.Y, nutrientXMLFilename, nutrient)
                End If

                If (nutrient = "K") Then
                    PDFHelper.DrawNutrientLegendIndexOnlySmall(doc, startPosition.X, startPosition.Y, nutrientXMLFilename, nutrient)
                End If

                If (nutrient = "Mg") Then
                    PDFHelper.DrawNutrientLegendIndexOnlySmall(doc, startPosition.X, startPosition.Y, nutrientXMLFilename, nutrient)
                End If

            Else 'Normal Colored Legend with PPM values

                If (nutrient = "P") Then
                    ' Each nutrient passes its own shared index value array, so the ppm colour
                    ' bands match that nutrient's index scale.
                    PDFHelper.DrawNutrientLegendSmall(doc, startPosition.X, startPosition.Y, nutrientXMLFilename, PIndexValues)
                End If

                If (nutrient = "K") Then
                    PDFHelper.DrawNutrientLegendSmall(doc, startPosition.X, startPosition.Y, nutrientXMLFilename, KIndexValues)
                End If

                If (nutrient = "Mg") Then
                    PDFHelper.DrawNutrientLegendSmall(doc, startPosition.X, startPosition.Y, nutrientXMLFilename, MgIndexValues)
                End If


            End If


        Else 'Draw pH Legend
            ' pH ignores DisplayIndexOnMaps and always uses the pH legend.
            PDFHelper.DrawpHLegendSmall(doc, startPosition.X, startPosition.Y, nutrientXMLFilename)
        End If
    End Sub

    Private Shared Sub AddDetailedNutrientMapMinMax(template As FarmReportTemplate, map As FarmPKReportMapDTO, startPosition As Point, nutrient As String)
        ' The fonts and brush are created per call and disposed when the Using block ends, after
        ' all six strings are drawn.
        Using labelFont As New Font("Arial", 6, FontStyle.Bold), valueFont As New Font("Arial", 6), textBrush As New SolidBrush(Color.Black)
            ' Labels are stacked 7 points apart in 6-point Arial, and values are placed 20 points
            ' to their right.
            doc.DrawString("Min:", labelFont, textBrush, New Point(startPosition.X, startPosition.Y))
            doc.DrawString("Max:", labelFont, textBrush, New Point(startPosition.X, startPosition.Y + 7))
            doc.DrawString("Avg:", labelFont, textBrush, New Point(startPosition.X, startPosition.Y + 14))

            If nutrient = "pH" Then 'Draw the values in pH
                ' pH values use one decimal and no unit, regardless of the index setting.
                doc.DrawString(map.Nutrient.MinimumValue.ToString("0.0"), valueFont, textBrush, New Point(startPosition.X + 20, startPosition.Y))
                doc.DrawString(map.Nutrient.MaximumValue.ToString("0.0"), valueFont, textBrush, New Point(startPosition.X + 20, startPosition.Y + 7))
                doc.DrawString(map.Nutrient.AverageValue.ToString("0.0"), valueFont, textBrush, New Point(startPosition.X + 20, startPosition.Y + 14))
            Else
                If template.DisplayIndexOnMaps Then 'Draw the values in index
                    ' In index mode the DTO's index fields are drawn exactly as stored, with no
                    ' formatting applied.
                    doc.DrawString(map.Nutrient.MinimumIndex, valueFont, textBrush, New Point(startPosition.X + 20, startPosition.Y))
                    doc.DrawString(map.Nutrient.MaximumIndex, valueFont, textBrush, New Point(startPosition.X + 20, startPosition.Y + 7))
                    doc.DrawString(map.Nutrient.AverageIndex, valueFont, textBrush, New Point(startPosition.X + 20, startPosition.Y + 14))
                Else 'Draw the values in ppm
                    ' In ppm mode values are rounded to one decimal and suffixed with the unit, so
                    ' 12.34 prints "12.3 ppm".
                    doc.DrawString(map.Nutrient.MinimumValue.ToString("0.0") & " ppm", valueFont, textBrush, New Point(startPosition.X + 20, startPosition.Y))
                    doc.DrawString(map.Nutrient.MaximumValue.ToString("0.0") & " ppm", valueFont, textBrush, New Point(startPosition.X + 20, startPosition.Y + 7))
                    doc.DrawString(map.Nutrient.AverageValue.ToString("0.0") & " ppm", valueFont, textBrush, New Point(startPosition.X + 20, startPosition.Y + 14))
                End If
            End If
        End Using

    End Sub


End Class
