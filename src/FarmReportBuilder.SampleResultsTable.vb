' Lays out the PDF pages for farm nutrient maps and the per-field sample results tables on the
' shared document `doc`. AddFarmNutrientMap draws one nutrient map page with a nutrient-specific
' title and legend. AddSampleResultsTable draws a header box and a fertiliser summary, then flows
' one section per record, breaking onto new pages. Both methods read and clear the shared
' `firstPage` flag, so whichever runs first reuses the current page and every later call starts a
' new one. Every position is derived from the shared pageWidth, pageHeight and margin values.
Imports C1.C1Pdf
Imports System.Drawing
Imports BlackBoxCore.ReportingWS
Imports BlackBoxCore.TemplateDTOClasses
Imports BlackBoxCore.BoundaryWS
Imports System.Web.Services
Imports System.Linq
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Partial Public Class FarmReportBuilder

    ''' <summary>
    ''' These are declared as Object, so every coordinate computed from them uses late-bound
    ''' arithmetic.
    ''' </summary>
    Private Shared pageHeight, pageWidth, margin As Object

    Private Shared Sub AddFarmNutrientMap(ByVal nutrientBitMapFilename As String, ByVal nutrientXMLFilename As String, ByVal nutrient As String, ByVal template As FarmReportTemplate)
        ' Only the very first section drawn reuses the current page; every later call opens a
        ' fresh one.
        If firstPage = False Then
            doc.NewPage()
        End If
        PDFHelper.DrawLogo(doc)
        ' A nutrient code other than P, K, Mg or pH gets no title, but its map is still drawn
        ' below.
        If nutrient = "P" Then PDFHelper.DrawCenterText(doc, 18, Color.Black, "Farm Map Phosphorous (P)", margin / 2, "Arial", pageWidth)
        If nutrient = "K" Then PDFHelper.DrawCenterText(doc, 18, Color.Black, "Farm Map Potassium (K)", margin / 2, "Arial", pageWidth)
        If nutrient = "Mg" Then PDFHelper.DrawCenterText(doc, 18, Color.Black, "Farm Map Magnesium (Mg)", margin / 2, "Arial", pageWidth)
        If nutrient = "pH" Then PDFHelper.DrawCenterText(doc, 18, Color.Black, "Farm Map Soil pH", margin / 2, "Arial", pageWidth)
        images.Add(New Bitmap(nutrientBitMapFilename))
        ' The map is drawn as a square whose side equals the content width (pageWidth minus both
        ' margins). For example, with pageWidth 612 and margin 36 the side is 540, starting at y
        ' 72.
        doc.DrawImage(images.Last, New RectangleF(margin, margin * 2, pageWidth - (margin * 2), pageWidth - (margin * 2)), ContentAlignment.TopLeft, ImageSizeModeEnum.Scale)
        PDFHelper.DrawMapAndTextLayout(doc, pageWidth, pageHeight, margin)
        ' The legend sits 40 below a point one margin down plus the map side. pH always gets its
        ' own legend. P, K and Mg get either an index-only legend or a full legend with their
        ' index value table, depending on the template.
        If nutrient <> "pH" Then
            If template.DisplayIndexOnMaps = True Then
                If nutrient = "P" Then
                    PDFHelper.DrawNutrientLegendIndexOnly(doc, margin * 2, margin + 40 + (pageWidth - (margin * 2)), nutrientXMLFilename, nutrient)
                End If
                If nutrient = "K" Then
                    PDFHelper.DrawNutrientLegendIndexOnly(doc, margin * 2, margin + 40 + (pageWidth - (margin * 2)), nutrientXMLFilename, nutrient)
                End If
                If nutrient = "Mg" Then
                    PDFHelper.DrawNutrientLegendIndexOnly(doc, margin * 2, margin + 40 + (pageWidth - (margin * 2)), nutrientXMLFilename, nutrient)
                End If
            Else
                If nutrient = "P" Then
                    PDFHelper.DrawNutrientLegend(doc, margin * 2, margin + 40 + (pageWidth - (margin * 2)), nutrientXMLFilename, PIndexValues)
                End If
                If nutrient = "K" Then
                    PDFHelper.DrawNutrientLegend(doc, margin * 2, margin + 40 + (pageWidth - (margin * 2)), nutrientXMLFilename, KIndexValues)
                End If
                If nutrient = "Mg" Then
                    PDFHelper.DrawNutrientLegend(doc, margin * 2, margin + 40 + (pageWidth - (margin * 2)), nutrientXMLFilename, MgIndexValues)
                End If
            End If
        Else
            PDFHelper.DrawpHLegend(doc, margin * 2, margin + 40 + (pageWidth - (margin * 2)), nutrientXMLFilename)
        End If
        firstPage = False
    End Sub

    Private Shared Sub AddSampleResultsTable(ByVal summaryRecords As FarmPKReportDTO(), ByVal template As FarmReportTemplate, ByVal selectedCustomer As Customer, ByVal selectedFarm As Farm, ByVal Year As Int16)
        If firstPage = False Then
            doc.NewPage()
        End If
        PDFHelper.DrawLogo(doc)
        AddSampleResultsPageHeader(summaryRecords, template, selectedCustomer, selectedFarm, Year)
        Dim maxFieldsPerColumn As Int16
        ' The fertiliser summary reports how many fields share a column, and that value sets how
        ' many field sections fit on one page.
        maxFieldsPerColumn = AddSampleResultsPageHeaderFertSummary(summaryRecords, template, Year)
        Dim maxFieldsPerPage As Int32
        maxFieldsPerPage = 0
        ' Any value outside 1–4 leaves maxFieldsPerPage at 0, so the check below breaks the page
        ' after every record.
        If maxFieldsPerColumn = 1 Then maxFieldsPerPage = 6
        If maxFieldsPerColumn = 2 Then maxFieldsPerPage = 5
        If maxFieldsPerColumn = 3 Then maxFieldsPerPage = 5
        If maxFieldsPerColumn = 4 Then maxFieldsPerPage = 4
        Dim fieldCount As Integer
        fieldCount = 0
        Dim yPos As Int16
        yPos = pageHeight * 0.23
        Dim recordsDrawn As Integer
        recordsDrawn = 0
        For Each record In summaryRecords
            ' Each section returns the y position where the next one should start.
            yPos = AddSampleResultsSectionLayout(record, template, maxFieldsPerColumn, yPos, Year)
            fieldCount = fieldCount + 1
            recordsDrawn = recordsDrawn + 1
            ' The recordsDrawn test stops a blank page being added after the last record.
            ' Continuation pages repeat the header box, but not the logo or the fertiliser
            ' summary.
            If fieldCount >= maxFieldsPerPage AndAlso recordsDrawn < summaryRecords.Length Then
                doc.NewPage()
                AddSampleResultsPageHeader(summaryRecords, template, selectedCustomer, selectedFarm, Year)
                fieldCount = 0
                yPos = pageHeight * 0.23
            End If
        Next
        firstPage = False
    End Sub

    ''' <summary>
    ''' The season runs July to June, and selectedYear 1 means the season of the sample itself. A
    ''' March 2020 sample gives 2019/2020 for year 1 and 2020/2021 for year 2. A September 2020
    ''' sample gives 2020/2021 for year 1.
    ''' </summary>
    Private Shared Function CalculateCroppingYearFromSampleDateAndChosenYear(ByVal sampleDate As Date, ByVal selectedYear As Int16)
        Dim firstYear As Object
        Dim secondYear As Object
        If sampleDate.Month < 7 Then
            firstYear = sampleDate.Year - 1 + (selectedYear - 1)
            secondYear = sampleDate.Year + (selectedYear - 1)
        Else
            firstYear = sampleDate.Year + (selectedYear - 1)
            secondYear = sampleDate.Year + 1 + (selectedYear - 1)
        End If
        Return firstYear.ToString + "/" + secondYear.ToString
    End Function

    ''' <summary>
    ''' Draws a four-row box (customer, farm, field count, season) spanning half the content width,
    ''' with a shaded label column covering its first 30%.
    ''' </summary>
    Private Shared Sub AddSampleResultsPageHeader(ByVal summaryRecords As FarmPKReportDTO(), ByVal template As FarmReportTemplate, ByVal selectedCustomer As Customer, ByVal selectedFarm As Farm, ByVal Year As Int16)
        Dim rowHeight As Integer
        rowHeight = 18
        Dim yPos As Object
        yPos = margin + 40
        Dim xPos As Object
        xPos = margin
        Dim width As Object
        width = (pageWidth - (margin * 2)) / 2
        Dim tableHeight As Integer
        ' Four rows of 18 give a table height of 72.
        tableHeight = rowHeight * 4
        'fill table background
        doc.FillRectangle(backgroundBrush, New Rectangle(xPos, yPos, width * 0.3, tableHeight))
        'draw table box
        doc.DrawRectangle(blackPen, New Rectangle(xPos, yPos, width, tableHeight))
        'draw table lines
        doc.DrawLine(blackPen, New Point(xPos, yPos + rowHeight), New Point(xPos + width, yPos + rowHeight))
        doc.DrawLine(blackPen, New Point(xPos, yPos + (rowHeight * 2)), New Point(xPos + width, yPos + (rowHeight * 2)))
        doc.DrawLine(blackPen, New Point(xPos, yPos + (rowHeight * 3)), New Point(xPos + width, yPos + (rowHeight * 3)))
        doc.DrawLine(blackPen, New Point(xPos + (width * 0.3), yPos), New Point(xPos + (width * 0.3), yPos + (rowHeight * 4)))
        'draw header labels
        doc.DrawString("Customer", smallArialFont, blackBrush, New Point(xPos + 3, yPos + 3))
        doc.DrawString("Farm", smallArialFont, blackBrush, New Point(xPos + 3, yPos + 3 + rowHeight))
        doc.DrawString("Number of fields", smallArialFont, blackBrush, New Point(xPos + 3, yPos + 3 + rowHeight * 2))
        doc.DrawString("Year", smallArialFont, blackBrush, New Point(xPos + 3, yPos + 3 + rowHeight * 3))
        'draw data
        doc.DrawString(selectedCustomer.CompanyName, smallArialFont, blackBrush, New Point(xPos + 3 + (width * 0.3), yPos + 3))
        doc.DrawString(selectedFarm.Name, smallArialFont, blackBrush, New Point(xPos + 3 + (width * 0.3), yPos + 3 + rowHeight))
        doc.DrawString(summaryRecords.Count.ToString, smallArialFont, blackBrush, New Point(xPos + 3 + (width * 0.3), yPos + 3 + rowHeight * 2))
        Dim yearString As Object
        ' The season comes from the first record's sample date only, so an empty summaryRecords
        ' array makes First throw.
        yearString = CalculateCroppingYearFromSampleDateAndChosenYear(summaryRecords.First.SampleDate, Year)
        doc.DrawString(yearString, smallArialFont, blackBrush, New Point(xPos + 3 + (width * 0.3), yPos + 3 + rowHeight * 3))
    End Sub

End Class
