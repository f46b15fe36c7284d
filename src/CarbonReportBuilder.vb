''' <summary>
''' Builds a multi-page A4 PDF report of soil carbon results in a C1PdfDocument held in Shared
''' fields. Build creates a fresh document through SetupDocument and computes per-column min/max
''' over all records. It then adds ten farm pages, one per measure, and ten pages for each record,
''' then saves and releases everything. Every page uses the same layout: logo and title, a square
''' map image, then legend, min/max, range bar and customer details below it. The shared firstPage
''' flag decides when NewPage is needed, and each drawn bitmap stays in images until ReleaseDocument
''' disposes it.
''' </summary>
Public Class CarbonReportBuilder

    ''' <summary>
    ''' The one document being built, replaced by SetupDocument and disposed by ReleaseDocument.
    ''' </summary>
    Private Shared doc As C1.C1Pdf.C1PdfDocument

    ''' <summary>
    ''' True until the first page is drawn, so that page goes on the page the new document already
    ''' has and every later page calls NewPage.
    ''' </summary>
    Private Shared firstPage As Boolean = True

    ''' <summary>
    ''' Every bitmap drawn into the document, held until ReleaseDocument disposes them after the
    ''' save.
    ''' </summary>
    Private Shared images As New List(Of Bitmap)

    Private Shared PIndexValues As List(Of String) = New List(Of String)
    Private Shared KIndexValues As List(Of String) = New List(Of String)
    Private Shared MgIndexValues As List(Of String) = New List(Of String)

    Private Shared blackPen As New Pen(Color.Black)
    Private Shared blackBrush As SolidBrush = New SolidBrush(Color.Black)
    Private Shared backgroundBrush As SolidBrush = New SolidBrush(Color.DarkGray)

    Private Shared smallArialFont As Font = New Font("Arial", 10)
    Private Shared smallBoldArialFont As Font = New Font("Arial", 10, FontStyle.Bold)

    ''' <summary>
    ''' Filled once per Build from all records; farm and field pages both read column ranges from
    ''' it, so field pages show farm-wide min and max.
    ''' </summary>
    Private Shared cabonMinMax As CarbonMinMaxValues = New CarbonMinMaxValues

    Private Shared pageHeight
    Private Shared pageWidth
    Private Shared margin

    '==================================================================================================
    'Build - Build the PDF report protocol.
    Public Shared Sub Build(ByVal carbonRecords As List(Of CarbonResult), ByVal filename As String, ByVal selectedCustomer As Customer, ByVal selectedFarm As Farm)
        SetupDocument()

        Try
            ' Must run before any page is drawn, because both page methods query these ranges.
            cabonMinMax.CalculateMinMax(carbonRecords)

            ' Each call adds one page, and the call order is the page order; the last argument is
            ' the number of decimals used when rounding that measure's min and max.
            AddFarmCarbonMap(carbonRecords, selectedCustomer, selectedFarm, "BulkDensityKgPerL", "Bulk Density kg/l", 2)
            AddFarmCarbonMap(carbonRecords, selectedCustomer, selectedFarm, "SICPercent", "Soil Inorganic Carbon (SIC) %", 2)
            AddFarmCarbonMap(carbonRecords, selectedCustomer, selectedFarm, "TotalCarbonPercent", "Total Carbon %", 1)
            AddFarmCarbonMap(carbonRecords, selectedCustomer, selectedFarm, "TotalNitrogenPercent", "Total Nitrogen %", 2)
            AddFarmCarbonMap(carbonRecords, selectedCustomer, selectedFarm, "CNRatio", "C:N Ratio", 1)
            AddFarmCarbonMap(carbonRecords, selectedCustomer, selectedFarm, "OrganicMatterPercent", "Organic Matter %", 1)
            AddFarmCarbonMap(carbonRecords, selectedCustomer, selectedFarm, "SOCPercent", "Soil Organic Carbon (SOC) %", 1)
            AddFarmCarbonMap(carbonRecords, selectedCustomer, selectedFarm, "ActiveCarbonMgPerKg", "Active Carbon mg/kg", 1)
            AddFarmCarbonMap(carbonRecords, selectedCustomer, selectedFarm, "ActiveCarbonPercent", "Active Carbon % of  SOC", 1)
            AddFarmCarbonMap(carbonRecords, selectedCustomer, selectedFarm, "OCSTPerHa", "Organic Carbon Stock t/ha", 1)
            ' Adds ten pages per record after the ten farm pages, e.g. three records give 10 + 30
            ' = 40 pages.
            AddFieldCarbonMap(carbonRecords, selectedCustomer, selectedFarm)

            Try
                ' Only saving is inside this Try. An exception while drawing pages goes to the
                ' caller without the message box; either way the Finally below releases the document.
                doc.Save(filename)
                doc.Dispose()
            Catch ex As Exception
                MsgBox("Unable to create the PDF file. The file maybe open in another application.")
            End Try
        Finally
            ' Runs after a successful save, a failed save, or an exception while drawing, so
            ' bitmaps are disposed in every case.
            ReleaseDocument()
        End Try
    End Sub

    '==================================================================================================
    'SetupDocument - Setup the report protocol.
    Private Shared Sub SetupDocument()
        ' Disposes a document left over from an earlier Build before replacing it.
        If Not doc Is Nothing Then
            doc.Dispose()
        End If

        doc = New C1.C1Pdf.C1PdfDocument

        doc.ImageQuality = C1.C1Pdf.ImageQualityEnum.Highest
        doc.Landscape = False
        doc.PaperKind = Drawing.Printing.PaperKind.A4

        'fit window to width
        doc.ViewerPreferences.FitWindow = True

        'No panels
        doc.ViewerPreferences.PageMode = C1.C1Pdf.PageModeEnum.UseNone

        'Make single page
        doc.ViewerPreferences.PageLayout = C1.C1Pdf.PageLayoutEnum.SinglePage

        ' Read after PaperKind and Landscape are set, so these are the portrait A4 size. With a
        ' width of 600, margin is 30, the square map side is 600 - 60 = 540 and the map top is at
        ' 60.
        pageHeight = doc.PageRectangle.Height
        pageWidth = doc.PageRectangle.Width
        margin = pageWidth * 0.05

        ' Resets page and image state so a new report starts on its first page with no old
        ' bitmaps.
        firstPage = True
        images.Clear()
    End Sub

    '==================================================================================================
    'ReleaseDocument - Release memory for the report
    Public Shared Sub ReleaseDocument()
        ' Safe to call again after Build, since it only disposes what the fields still reference
        ' and then empties the list.
        If Not doc Is Nothing Then
            doc.Dispose()
        End If

        For Each image As Bitmap In images
            image.Dispose()
        Next
        images.Clear()
    End Sub

    '==================================================================================================
    'AddFarmCarbonMap - Add a farm site carbon map
    Private Shared Sub AddFarmCarbonMap(ByVal carbonRecords As List(Of CarbonResult), ByVal selectedCustomer As Customer, ByVal selectedFarm As Farm, ByVal carbonColumnName As String, ByVal legendString As String, ByVal numberOfDecimals As Integer)
        ' Every page after the first needs a new page; the flag is set at the end of this method.
        If firstPage = False Then
            doc.NewPage()
        End If

        Dim resultdepth As String
        ' The depth shown is taken from the first record only; an empty list throws here, because
        ' First needs an element.
        resultdepth = " (Sample Depth: " & carbonRecords.First().ResultDepth.ToString() & "cm)"

        PDFHelper.DrawLogo(doc)
        PDFHelper.DrawCenterText(doc, 18, Color.Black, "Farm Carbon Map" & resultdepth, margin / 2, "Arial", pageWidth)

        ' The farm map PNG for this column must already exist in the temp folder, because this
        ' method only loads it; a missing file makes the Bitmap constructor throw.
        images.Add(New Bitmap(FileHelper.TempFolder & carbonColumnName & ".png"))
        ' The map box is a square as wide as the page minus both margins, starting two margins
        ' down, so all text below is positioned from its bottom edge.
        doc.DrawImage(images.Last(), New RectangleF(margin, margin * 2, pageWidth - (margin * 2), pageWidth - (margin * 2)), System.Drawing.ContentAlignment.TopLeft, C1.C1Pdf.ImageSizeModeEnum.Scale)

        PDFHelper.DrawMapAndTextLayout(doc, pageWidth, pageHeight, margin)

        ' Vertical spacing, in page units, between the rows of the customer block.
        Dim dls = 17

        ' Farm size is the sum of every record's FieldSize, shown rounded to three decimals.
        Dim Total_Size As Single = 0
        For Each v As CarbonResult In carbonRecords
            Total_Size += v.FieldSize
        Next

        Dim cmm = cabonMinMax.GetMinMaxForColumn(carbonColumnName)
        ' Rounded to the decimals given per measure, e.g. 1.2367 with two decimals shows as 1.24.
        Dim fmin As String = Math.Round(cmm.min, numberOfDecimals).ToString()
        Dim fmax As String = Math.Round(cmm.max, numberOfDecimals).ToString()

        ' Legend rows sit at mid-page, 20 units apart, below the map; at width 600 they fall at y
        ' = 630, 650 and 670.
        doc.DrawString(legendString, smallArialFont, blackBrush, New Point(pageWidth / 2, margin + 60 + (pageWidth - (margin * 2))))
        doc.DrawString("Min: " & fmin, smallArialFont, blackBrush, New Point(pageWidth / 2, margin + 80 + (pageWidth - (margin * 2))))
        doc.DrawString("Max: " & fmax, smallArialFont, blackBrush, New Point(pageWidth / 2, margin + 100 + (pageWidth - (margin * 2))))

        ' The range bar starts five margins in from the right edge, level with the legend title.
        PDFHelper.DrawNutrientRange(doc, pageWidth - (margin * 5), margin + 60 + (pageWidth - (margin * 2)), carbonColumnName)

        'Customers Info
        doc.DrawString("Customer:", smallBoldArialFont, blackBrush, New Point(margin * 2, margin + 10 + 50 + (pageWidth - (margin * 2))))
        ' Labels sit two margins in and values five margins in; each later row moves down by dls.
        doc.DrawString(selectedCustomer.CompanyName, smallArialFont, blackBrush, New Point(margin * 5, margin + 10 + 50 + (pageWidth - (margin * 2))))

        'Site Info aka Farm
        doc.DrawString("Farm:", smallBoldArialFont, blackBrush, New Point(margin * 2, margin + 10 + 50 + (pageWidth - (margin * 2)) + dls))
        doc.DrawString(selectedFarm.Name, smallArialFont, blackBrush, New Point(margin * 5, margin + 10 + 50 + (pageWidth - (margin * 2)) + dls))

        doc.DrawString("Total Size:", smallBoldArialFont, blackBrush, New Point(margin * 2, margin + 10 + 50 + (pageWidth - (margin * 2)) + (dls * 2)))
        doc.DrawString(Math.Round(Total_Size, 3).ToString + "Ha", smallArialFont, blackBrush, New Point(margin * 5, margin + 10 + 50 + (pageWidth - (margin * 2)) + (dls * 2)))

        'Report ID/Date
        doc.DrawString("Report Date:", smallBoldArialFont, blackBrush, New Point(margin * 2, margin + 10 + 50 + (pageWidth - (margin * 2)) + (dls * 3)))
        ' Report date is the current local date in the short date format.
        doc.DrawString(Now.ToShortDateString(), smallArialFont, blackBrush, New Point(margin * 5, margin + 10 + 50 + (pageWidth - (margin * 2)) + (dls * 3)))

        ' Marks that a page now exists so the next page call starts a new page.
        firstPage = False
    End Sub

    '==================================================================================================
    'AddFieldCarbonMap - Add a field site carbon map
    Private Shared Sub AddFieldCarbonMap(ByVal carbonRecords As List(Of CarbonResult), ByVal selectedCustomer As Customer, ByVal selectedFarm As Farm)
        ' The outer loop is per record, so all ten measures of one field come before the next
        ' field's pages.
        For Each carbonRecord As CarbonResult In carbonRecords
            AddFieldCarbonMapPage(carbonRecord, selectedCustomer, selectedFarm, "BulkDensityKgPerL", "Bulk Density kg/l", 2)
            AddFieldCarbonMapPage(carbonRecord, selectedCustomer, selectedFarm, "SICPercent", "Soil Inorganic Carbon (SIC) %", 2)
            AddFieldCarbonMapPage(carbonRecord, selectedCustomer, selectedFarm, "TotalCarbonPercent", "Total Carbon %", 1)
            AddFieldCarbonMapPage(carbonRecord, selectedCustomer, selectedFarm, "TotalNitrogenPercent", "Total Nitrogen %", 2)
            AddFieldCarbonMapPage(carbonRecord, selectedCustomer, selectedFarm, "CNRatio", "C:N Ratio", 1)
            AddFieldCarbonMapPage(carbonRecord, selectedCustomer, selectedFarm, "OrganicMatterPercent", "Organic Matter %", 1)
            AddFieldCarbonMapPage(carbonRecord, selectedCustomer, selectedFarm, "SOCPercent", "Soil Organic Carbon (SOC) %", 1)
            AddFieldCarbonMapPage(carbonRecord, selectedCustomer, selectedFarm, "ActiveCarbonMgPerKg", "Active Carbon mg/kg", 1)
            AddFieldCarbonMapPage(carbonRecord, selectedCustomer, selectedFarm, "ActiveCarbonPercent", "Active Carbon % of  SOC", 1)
            AddFieldCarbonMapPage(carbonRecord, selectedCustomer, selectedFarm, "OCSTPerHa", "Organic Carbon Stock t/ha", 1)
        Next
    End Sub

    ''' <summary>
    ''' Builds one page for one record and measure, rendering that field's boundary image itself
    ''' instead of loading a prepared map.
    ''' </summary>
    Private Shared Sub AddFieldCarbonMapPage(ByVal result As CarbonResult, ByVal selectedCustomer As Customer, ByVal selectedfarm As Farm, ByVal carbonColumnName As String, ByVal legendString As String, ByVal numberOfDecimals As Integer)
        If firstPage = False Then
            doc.NewPage()
        End If

        Dim resultdepth As String
        resultdepth = " (Sample Depth: " & result.ResultDepth.ToString() & "cm)"

        PDFHelper.DrawLogo(doc)
        PDFHelper.DrawCenterText(doc, 18, Color.Black, "Field Carbon Map" & resultdepth, margin / 2, "Arial", pageWidth)

        ' The fill colour comes from the measure's colour range at this record's value; the "#" is
        ' prepended so FromHtml reads the returned hex code.
        Dim column_index As Short = ColorRanges.FindColorRangeByName(carbonColumnName)
        Dim carbonValue As Single = CarbonMapBuilder.CalculateCarbonValueByColumn(result, carbonColumnName)
        Dim fillColour As Color = ColorTranslator.FromHtml("#" + ColorRanges.GetColorForValue(column_index, carbonValue))

        ' The record's Guid plus the column name gives each field and measure its own temp image
        ' file.
        Dim filename As String = FileHelper.TempFolder & result.Guid & "-" & carbonColumnName & ".png"
        ' Draws the stored field boundary filled with the range colour and a 1-unit black outline,
        ' writing the PNG that is loaded next.
        Snapshot.CreateSnapshotFromPWXMLUsingMercatorForCarbonBoundary(FileHelper.LocalStorage & result.FieldBoundaryFilename, fillColour, Color.Black, 1.0F, filename)

        images.Add(New Bitmap(filename))
        doc.DrawImage(images.Last(), New RectangleF(margin, margin * 2, pageWidth - (margin * 2), pageWidth - (margin * 2)), System.Drawing.ContentAlignment.TopLeft, C1.C1Pdf.ImageSizeModeEnum.Scale)

        PDFHelper.DrawMapAndTextLayout(doc, pageWidth, pageHeight, margin)

        Dim dls = 17

        Dim fs = result.FieldSize

        ' Min and max are farm-wide, which is why they are labelled "Farm", while fres is this
        ' record's value rounded the same way.
        Dim cmm = cabonMinMax.GetMinMaxForColumn(carbonColumnName)
        Dim fmin As String = Math.Round(cmm.min, numberOfDecimals).ToString()
        Dim fmax As String = Math.Round(cmm.max, numberOfDecimals).ToString()
        Dim fres As String = Math.Round(carbonValue, numberOfDecimals).ToString()

        doc.DrawString(legendString, smallArialFont, blackBrush, New Point(pageWidth / 2, margin + 60 + (pageWidth - (margin * 2))))
        doc.DrawString("Farm Min: " & fmin, smallArialFont, blackBrush, New Point(pageWidth / 2, margin + 80 + (pageWidth - (margin * 2))))
        doc.DrawString("Farm Max: " & fmax, smallArialFont, blackBrush, New Point(pageWidth / 2, margin + 100 + (pageWidth - (margin * 2))))
        ' The fourth legend row, 20 units below Farm Max, shows the field's own value.
        doc.DrawString("This Field: " & fres, smallArialFont, blackBrush, New Point(pageWidth / 2, margin + 120 + (pageWidth - (margin * 2))))

        PDFHelper.DrawNutrientRange(doc, pageWidth - (margin * 5), margin + 60 + (pageWidth - (margin * 2)), carbonColumnName)

        'Customers Info
        doc.DrawString("Customer:", smallBoldArialFont, blackBrush, New Point(margin * 2, margin + 10 + 50 + (pageWidth - (margin * 2))))
        doc.DrawString(selectedCustomer.CompanyName, smallArialFont, blackBrush, New Point(margin * 5, margin + 10 + 50 + (pageWidth - (margin * 2))))

        'Site Info aka Farm
        doc.DrawString("Farm:", smallBoldArialFont, blackBrush, New Point(margin * 2, margin + 10 + 50 + (pageWidth - (margin * 2)) + dls))
        doc.DrawString(selectedfarm.Name, smallArialFont, blackBrush, New Point(margin * 5, margin + 10 + 50 + (pageWidth - (margin * 2)) + dls))

        'Field
        doc.DrawString("Field:", smallBoldArialFont, blackBrush, New Point(margin * 2, margin + 10 + 50 + (pageWidth - (margin * 2)) + (dls * 2)))
        doc.DrawString(result.FieldName, smallArialFont, blackBrush, New Point(margin * 5, margin + 10 + 50 + (pageWidth - (margin * 2)) + (dls * 2)))

        'Field Size
        doc.DrawString("Field Size:", smallBoldArialFont, blackBrush, New Point(margin * 2, margin + 10 + 50 + (pageWidth - (margin * 2)) + (dls * 3)))
        doc.DrawString(Math.Round(result.FieldSize, 3).ToString + "Ha", smallArialFont, blackBrush, New Point(margin * 5, margin + 10 + 50 + (pageWidth - (margin * 2)) + (dls * 3)))

        'Report ID/Date
        doc.DrawString("Report Date:", smallBoldArialFont, blackBrush, New Point(margin * 2, margin + 10 + 50 + (pageWidth - (margin * 2)) + (dls * 4)))
        doc.DrawString(Now.ToShortDateString(), smallArialFont, blackBrush, New Point(margin * 5, margin + 10 + 50 + (pageWidth - (margin * 2)) + (dls * 4)))

        ' Set last so a page that failed part-way still leaves firstPage unchanged.
        firstPage = False
    End Sub
End Class
