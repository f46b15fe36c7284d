' Builds an A4 PDF report of farm pH results and lime application from per-field summary records.
' Build creates the document, calls one page-adding method for each section the template enables,
' and then saves. The order of those calls fixes the page order. All methods share the document,
' the page metrics and the firstPage flag. Each page method starts a new page only when something
' is already drawn, then sets firstPage to False. Every bitmap drawn is added to the shared images
' list and is disposed only by SetupDocument or ReleaseDocument, after saving. Because all this
' state is Shared, one build must finish before the next begins.
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.IO
Imports C1.C1Pdf

Public Class FarmReportBuilderpHOnly
    ''' <summary>
    ''' The one document every method draws into; SetupDocument replaces it at the start of each
    ''' Build.
    ''' </summary>
    Private Shared doc As C1.C1Pdf.C1PdfDocument
    ''' <summary>
    ''' True until the first page has content. Page methods test it so that the page the document
    ''' starts with is used, and later sections open new pages.
    ''' </summary>
    Private Shared firstPage As Boolean = True
    ''' <summary>
    ''' These three are untyped, so they hold late-bound values taken from the page rectangle; every
    ''' layout position below is computed from them.
    ''' </summary>
    Private Shared pageHeight
    Private Shared pageWidth
    Private Shared margin
    ''' <summary>
    ''' Keeps every bitmap passed to DrawImage alive until the PDF is saved; SetupDocument and
    ''' ReleaseDocument dispose and clear it.
    ''' </summary>
    Private Shared images As New List(Of Bitmap)
    Private Shared PIndexValues As New List(Of String)
    Private Shared KIndexValues As New List(Of String)
    Private Shared MgIndexValues As New List(Of String)
    ''' <summary>
    ''' Shared drawing objects reused across pages; other methods also create fonts and brushes
    ''' inline for single strings.
    ''' </summary>
    Private Shared blackPen As New Pen(Color.Black)
    Private Shared blackBrush As New SolidBrush(Color.Black)
    Private Shared backgroundBrush As New SolidBrush(Color.DarkGray)
    Private Shared smallArialFont As New Font("Arial", 10)
    Private Shared smallBoldArialFont As New Font("Arial", 10, FontStyle.Bold)
    Private Shared mediumArialFont As New Font("Arial", 12)
    ''' <summary>
    ''' The sequence of tests here is the page order of the report. Front and back pages come only
    ''' from the template filenames and are skipped when those are empty strings. Lime maps need
    ''' SectionLimeMaps and then Year1 or Year2, and the two years are added in separate passes, so
    ''' all year 1 pages precede all year 2 pages.
    ''' </summary>
    Public Shared Sub Build(summaryRecords() As ReportingWS.FarmpHReportDTO, template As FarmReportpHOnlyTemplate,
                            filename As String, selectedCustomer As Customer, selectedFarm As Farm)
        ' Must run first: it replaces the document and resets firstPage and the image list left by
        ' any earlier build.
        SetupDocument()
        If template.FrontPageFilename <> "" Then AddFrontPages(template.FrontPageFilename)
        If template.SectionCoverPage = True Then AddCoverPage(summaryRecords, template, selectedFarm.Name)
        If template.SectionFarmMap = True Then AddFarmMap(summaryRecords, template, selectedCustomer, selectedFarm)
        If template.SectionFarmpHMaps = True Then AddFarmNutrientMaps(summaryRecords, template)
        If template.SectionDetailedpHMaps = True Then AddDetailedNutrientMaps(summaryRecords, template, selectedCustomer, selectedFarm)
        If template.SectionLimeMaps = True Then
            If template.Year1 = True Then AddApplicationMaps(summaryRecords, template, selectedCustomer, selectedFarm, 1)
            If template.Year2 = True Then AddApplicationMaps(summaryRecords, template, selectedCustomer, selectedFarm, 2)
        End If
        If template.SectionSummaryPage = True Then AddSummaryPage(summaryRecords, selectedCustomer, selectedFarm)
        If template.BackPageFilename <> "" Then AddBackPages(template.BackPageFilename)
        ' Save must happen before ReleaseDocument, because the bitmaps drawn into the document
        ' stay in the images list until this point. ReleaseDocument runs whether or not Save succeeds.
        Try
            ' If Save throws, the Dispose on the next line is skipped, but ReleaseDocument in
            ' Finally still disposes the document.
            doc.Save(filename)
            doc.Dispose()
        Catch ex As Exception
            ' Any exception from Save or Dispose ends up here with the same
            ' message.
            MsgBox("Unable to create the PDF file. The file maybe open in another application.")
        Finally
            ReleaseDocument()
        End Try
    End Sub
    ''' <summary>
    ''' Prepares a fresh portrait A4 document and derives the layout metrics every page method uses.
    ''' Example: for a page rectangle 600 units wide, margin becomes 30, so a full-width map is 600
    ''' - 2 * 30 = 540 units square.
    ''' </summary>
    Private Shared Sub SetupDocument()
        ' Disposes a document left over from an earlier build before the field is replaced.
        If doc IsNot Nothing Then doc.Dispose()
        doc = New C1.C1Pdf.C1PdfDocument
        doc.ImageQuality = C1.C1Pdf.ImageQualityEnum.High
        doc.Landscape = False
        doc.PaperKind = PaperKind.A4
        doc.ViewerPreferences.FitWindow = True
        doc.ViewerPreferences.PageMode = PageModeEnum.Automatic
        doc.ViewerPreferences.PageLayout = C1.C1Pdf.PageLayoutEnum.SinglePage
        ' These are read after PaperKind and Landscape are set, so the metrics match the A4
        ' portrait page.
        pageHeight = doc.PageRectangle.Height
        pageWidth = doc.PageRectangle.Width
        margin = pageWidth * 0.05
        ' Reset so that the first section of this build draws on the document's initial page.
        firstPage = True
        ' Disposes any bitmaps still listed, so the list starts empty for this build.
        For Each img As Bitmap In images
            img.Dispose()
        Next
        images.Clear()
    End Sub
    ''' <summary>
    ''' Public so callers can free the document and all report bitmaps; Build calls it after saving.
    ''' The doc field keeps its reference after Dispose.
    ''' </summary>
    Public Shared Sub ReleaseDocument()
        If doc IsNot Nothing Then doc.Dispose()
        For Each img As Bitmap In images
            img.Dispose()
        Next
        images.Clear()
    End Sub
    ''' <summary>
    ''' A PDF front page is rendered to PNG files in the temp folder, and each file becomes one
    ''' full-page image. Any other file is loaded directly as a single bitmap filling the current
    ''' page.
    ''' </summary>
    Private Shared Sub AddFrontPages(filename As String)
        ' The check ignores case and has no dot, so a name ending "PDF" is also converted as a
        ' PDF.
        If filename.EndsWith("pdf", StringComparison.OrdinalIgnoreCase) Then
            Dim pdf As New PDFConvert
            ' The "front" prefix is what the GetFiles pattern on the next line matches, so the two
            ' must change together.
            pdf.ConvertPDFToPNGs(filename, "front")
            ' Every file in the temp folder matching front*.png becomes a page, in the order
            ' GetFiles returns them.
            Dim frontImageFiles = Directory.GetFiles(FileHelper.TempFolder, "front*.png")
            For Each frontImageFile As String In frontImageFiles
                ' The first image uses the existing page; each later one opens a new page.
                If firstPage = False Then
                    doc.NewPage()
                End If
                Dim bitmap = New Bitmap(frontImageFile)
                images.Add(bitmap)
                ' images.Last is the bitmap just added, stretched over the whole page rectangle.
                doc.DrawImage(images.Last, doc.PageRectangle)
                firstPage = False
            Next
        Else
            ' Draws on the current page without calling NewPage. Front pages are the first section
            ' Build adds, so nothing else is on that page yet.
            Dim bitmap = New Bitmap(filename)
            images.Add(bitmap)
            doc.DrawImage(images.Last, doc.PageRectangle)
            firstPage = False
        End If
    End Sub
    ''' <summary>
    ''' Mirrors AddFrontPages with the "back" prefix. Because back pages come last, the single-image
    ''' branch also opens a new page when content already exists.
    ''' </summary>
    Private Shared Sub AddBackPages(filename As String)
        If filename.EndsWith("pdf", StringComparison.OrdinalIgnoreCase) Then
            Dim pdf As New PDFConvert
            pdf.ConvertPDFToPNGs(filename, "back")
            Dim frontImageFiles = Directory.GetFiles(FileHelper.TempFolder, "back*.png")
            For Each frontImageFile As String In frontImageFiles
                If firstPage = False Then
                    doc.NewPage()
                End If
                Dim bitmap = New Bitmap(frontImageFile)
                images.Add(bitmap)
                doc.DrawImage(images.Last, doc.PageRectangle)
                firstPage = False
            Next
        Else
            If firstPage = False Then
                doc.NewPage()
            End If
            Dim bitmap = New Bitmap(filename)
            images.Add(bitmap)
            doc.DrawImage(images.Last, doc.PageRectangle)
            firstPage = False
        End If
    End Sub
    ''' <summary>
    ''' Lists each field with its size rounded to two decimals, in two columns of 38 rows. Trace:
    ''' after the 38th field, rows is 38, which is above 37, so the 39th field goes to the second
    ''' column at x = margin * 10 with y reset. After 76 fields, a new page with a "Results
    ''' continued" heading starts again in the first column.
    ''' </summary>
    Private Shared Sub AddCoverPage(summaryRecords() As ReportingWS.FarmpHReportDTO, template As FarmReportpHOnlyTemplate, farmname As String)
        If firstPage = False Then doc.NewPage()
        PDFHelper.DrawLogo(doc)
        PDFHelper.DrawCenterText(doc, 18, Color.Black, farmname, margin, "Arial", pageWidth)
        PDFHelper.DrawCenterText(doc, 12, Color.Black, "Report Date: " & Now.ToShortDateString, margin + 23, "Arial", pageWidth)
        PDFHelper.DrawCenterText(doc, 16, Color.Black, "Contents", margin + 40, "Arial", pageWidth)
        doc.DrawString("Results for", New Font("Arial", 14, FontStyle.Regular), New SolidBrush(Color.Black), New Point(margin * 2, margin * 3.5))
        ' y is the vertical offset from the start of the list, growing 18 units per row, so 38
        ' rows span 684 units below margin * 4.2.
        Dim y = 0
        Dim rows = 0
        Dim colMove = 0
        For Each record As ReportingWS.FarmpHReportDTO In summaryRecords
            If colMove = 0 Then
                doc.DrawString("• " & record.FieldName & " (" & Math.Round(record.FieldSize, 2).ToString & "Ha)", mediumArialFont, blackBrush, New Point(margin * 2.6, (margin * 4.2) + y))
            Else
                doc.DrawString("• " & record.FieldName & " (" & Math.Round(record.FieldSize, 2).ToString & "Ha)", mediumArialFont, blackBrush, New Point(margin * 10, (margin * 4.2) + y))
            End If
            y += 18
            rows += 1
            If rows > 37 Then
                If colMove = 0 Then
                    colMove += 1
                    y = 0
                    rows = 0
                Else
                    doc.NewPage()
                    PDFHelper.DrawLogo(doc)
                    PDFHelper.DrawCenterText(doc, 18, Color.Black, farmname, margin, "Arial", pageWidth)
                    PDFHelper.DrawCenterText(doc, 12, Color.Black, "Report Date: " & Now.ToShortDateString, margin + 23, "Arial", pageWidth)
                    doc.DrawString("Results continued", New Font("Arial", 14, FontStyle.Regular), New SolidBrush(Color.Black), New Point(margin * 2, margin * 3.5))
                    colMove = 0
                    y = 0
                    rows = 0
                End If
            End If
        Next
        ' Set after the loop; with no records, only the headings are drawn and the page still
        ' counts as used.
        firstPage = False
    End Sub
    ''' <summary>
    ''' Draws the boundary image as a square of side pageWidth - 2 * margin, with a four-row label
    ''' block beneath it. Example: with width 600 and margin 30, the map spans y 60 to 600. The
    ''' first label row sits at 30 + 50 + 540 = 620, and each later row is 17 lower.
    ''' </summary>
    Private Shared Sub AddFarmMap(summaryRecords() As ReportingWS.FarmpHReportDTO, template As FarmReportpHOnlyTemplate, selectedCustomer As Customer, selectedFarm As Farm)
        If firstPage = False Then doc.NewPage()
        PDFHelper.DrawLogo(doc)
        PDFHelper.DrawCenterText(doc, 18, Color.Black, "Farm Map", margin, "Arial", pageWidth)
        ' boundary.png is read from the temp folder and is not created here; New Bitmap throws if
        ' it is absent.
        images.Add(New Bitmap(FileHelper.TempFolder & "boundary.png"))
        doc.DrawImage(images.Last, New RectangleF(CSng(margin), CSng(margin * 2), CSng(pageWidth - margin * 2), CSng(pageWidth - margin * 2)), ContentAlignment.TopLeft, ImageSizeModeEnum.Scale)
        PDFHelper.DrawMapAndTextLayout(doc, pageWidth, pageHeight, margin)
        Dim rowSpacing = 17
        ' The total area is the plain sum of every field's size, shown rounded to three decimals.
        Dim totalArea As Single = 0
        For Each record As ReportingWS.FarmpHReportDTO In summaryRecords
            totalArea += record.FieldSize
        Next
        doc.DrawString("Customer:", New Font("Arial", 10, FontStyle.Bold), New SolidBrush(Color.Black), New Point(margin * 2, margin + 10 + 40 + (pageWidth - margin * 2)))
        doc.DrawString(selectedCustomer.CompanyName, New Font("Arial", 10, FontStyle.Regular), New SolidBrush(Color.Black), New Point(margin * 5, margin + 10 + 40 + (pageWidth - margin * 2)))
        doc.DrawString("Farm:", New Font("Arial", 10, FontStyle.Bold), New SolidBrush(Color.Black), New Point(margin * 2, margin + 10 + 40 + (pageWidth - margin * 2) + rowSpacing))
        doc.DrawString(selectedFarm.Name, New Font("Arial", 10, FontStyle.Regular), New SolidBrush(Color.Black), New Point(margin * 5, margin + 10 + 40 + (pageWidth - margin * 2) + rowSpacing))
        doc.DrawString("Total Size:", New Font("Arial", 10, FontStyle.Bold), New SolidBrush(Color.Black), New Point(margin * 2, margin + 10 + 40 + (pageWidth - margin * 2) + rowSpacing * 2))
        doc.DrawString(Math.Round(totalArea, 3).ToString & "Ha", New Font("Arial", 10, FontStyle.Regular), New SolidBrush(Color.Black), New Point(margin * 5, margin + 10 + 40 + (pageWidth - margin * 2) + rowSpacing * 2))
        doc.DrawString("Report Date:", New Font("Arial", 10, FontStyle.Bold), New SolidBrush(Color.Black), New Point(margin * 2, margin + 10 + 40 + (pageWidth - margin * 2) + rowSpacing * 3))
        doc.DrawString(Now.ToShortDateString, New Font("Arial", 10, FontStyle.Regular), New SolidBrush(Color.Black), New Point(margin * 5, margin + 10 + 40 + (pageWidth - margin * 2) + rowSpacing * 3))
        firstPage = False
    End Sub
    ''' <summary>
    ''' The legend comes from the first record's pH file, so summaryRecords must not be empty: First
    ''' throws on an empty array. The farm pH image is read from the temp folder, not created here.
    ''' </summary>
    Private Shared Sub AddFarmNutrientMaps(summaryRecords() As ReportingWS.FarmpHReportDTO, template As FarmReportpHOnlyTemplate)
        If template.NutrientpH = True Then AddFarmNutrientMap(FileHelper.TempFolder & "farmnutrient_pH.png", summaryRecords.First.pH.Nutrient.Filename, "pH", template)
    End Sub
    ''' <summary>
    ''' Places the farm pH map in the same square as the farm map page, with the legend below it at
    ''' x = 2 * margin. The title is drawn only when nutrient is "pH"; any other value gets the page
    ''' without a title.
    ''' </summary>
    Private Shared Sub AddFarmNutrientMap(nutrientBitMapFilename As String, nutrientXMLFilename As String, nutrient As String, template As FarmReportpHOnlyTemplate)
        If firstPage = False Then doc.NewPage()
        PDFHelper.DrawLogo(doc)
        If nutrient = "pH" Then
            PDFHelper.DrawCenterText(doc, 18, Color.Black, "Farm Map Soil pH", margin / 2, "Arial", pageWidth)
        End If
        images.Add(New Bitmap(nutrientBitMapFilename))
        doc.DrawImage(images.Last, New RectangleF(CSng(margin), CSng(margin * 2), CSng(pageWidth - margin * 2), CSng(pageWidth - margin * 2)), ContentAlignment.TopLeft, ImageSizeModeEnum.Scale)
        PDFHelper.DrawMapAndTextLayout(doc, pageWidth, pageHeight, margin)
        PDFHelper.DrawpHLegend(doc, margin * 2, margin + 40 + (pageWidth - margin * 2), nutrientXMLFilename)
        firstPage = False
    End Sub
    ''' <summary>
    ''' Adds one page per field, in record order, even when the field has no pH map file. The page
    ''' and heading are drawn before AddDetailedNutrientMap decides whether to draw anything more.
    ''' The size in the heading has two decimals and no unit.
    ''' </summary>
    Private Shared Sub AddDetailedNutrientMaps(summaryRecords() As ReportingWS.FarmpHReportDTO, template As FarmReportpHOnlyTemplate, selectedCustomer As Customer, selectedFarm As Farm)
        For Each summaryRecord As ReportingWS.FarmpHReportDTO In summaryRecords
            If firstPage = False Then doc.NewPage()
            PDFHelper.DrawLogo(doc)
            PDFHelper.DrawCenterText(doc, 18, Color.Black, summaryRecord.FieldName & " (" & summaryRecord.FieldSize.ToString("0.00") & ")", margin / 2, "Arial", pageWidth)
            AddDetailedNutrientMap(summaryRecord.pH, summaryRecord.Samples, template)
            firstPage = False
        Next
    End Sub
    ''' <summary>
    ''' Renders an 800 by 800 snapshot from the field's pH file in local storage, with sample pH
    ''' values overlaid when the template asks for them. It then loads the image named from that
    ''' same path. The map is a square of pageWidth - 2 * margin placed 20 units below mapTop,
    ''' leaving room for the centred title. The legend sits 30 units below the map, and the min/max
    ''' block starts 70% across the map width.
    ''' </summary>
    Private Shared Sub AddDetailedNutrientMap(map As ReportingWS.FarmpHReportMapDTO, samples() As ReportingWS.FarmpHReportSamplesDTO, template As FarmReportpHOnlyTemplate)
        If map.Nutrient.Filename <> "" Then
            ' Called before the bitmap is loaded from the snapshot path derived from the same
            ' filename below.
            Snapshot.CreateSnapshotFromPWXMLUsingMercatorForNutrientWithpH(FileHelper.LocalStorage & map.Nutrient.Filename, 800, 800, template.DisplaypHOnMaps, samples)
            Dim mapSize = pageWidth - (margin * 2)
            ' Half the map width, so mapLeft + mapX is the horizontal centre used for the centred
            ' "Soil pH" title.
            Dim mapX = mapSize / 2
            Dim mapLeft, mapTop
            Dim stringFormat As New StringFormat()
            stringFormat.Alignment = StringAlignment.Center
            stringFormat.LineAlignment = StringAlignment.Center
            mapLeft = margin
            mapTop = margin * 2
            doc.DrawString("Soil pH", New Font("Arial", 16), blackBrush, New Point(mapLeft + mapX, mapTop - 10), stringFormat)
            images.Add(New Bitmap(Snapshot.SnapShotFileNameFromFilename(FileHelper.LocalStorage & map.Nutrient.Filename)))
            doc.DrawImage(images.Last, New RectangleF(CSng(mapLeft), CSng(mapTop + 20), CSng(mapSize), CSng(mapSize)), ContentAlignment.TopLeft, ImageSizeModeEnum.Scale)
            ' The border uses the same rectangle as the image, so it frames the map exactly.
            doc.DrawRectangle(blackPen, New RectangleF(CSng(mapLeft), CSng(mapTop + 20), CSng(mapSize), CSng(mapSize)))
            AddDetailedNutrientMapIndicies(template, New Point(mapLeft + 10, mapTop + mapSize + 30), map.Nutrient.Filename)
            AddDetailedNutrientMapMinMax(template, map, New Point(mapLeft + 10 + (mapSize * 0.7), mapTop + mapSize + 30))
        End If
    End Sub
    Private Shared Sub AddDetailedNutrientMapIndicies(template As FarmReportpHOnlyTemplate, startPosition As Point, nutrientXMLFilename As String)
        PDFHelper.DrawpHLegend(doc, startPosition.X, startPosition.Y, nutrientXMLFilename)
    End Sub
    ''' <summary>
    ''' Three rows 14 units apart, with labels at the start point and values 40 units to the right,
    ''' each value shown to one decimal.
    ''' </summary>
    Private Shared Sub AddDetailedNutrientMapMinMax(template As FarmReportpHOnlyTemplate, map As ReportingWS.FarmpHReportMapDTO, startPosition As Point)
        doc.DrawString("Min:", New Font("Arial", 12, FontStyle.Bold), New SolidBrush(Color.Black), New Point(startPosition.X, startPosition.Y))
        doc.DrawString("Max:", New Font("Arial", 12, FontStyle.Bold), New SolidBrush(Color.Black), New Point(startPosition.X, startPosition.Y + 14))
        doc.DrawString("Avg:", New Font("Arial", 12, FontStyle.Bold), New SolidBrush(Color.Black), New Point(startPosition.X, startPosition.Y + 28))
        doc.DrawString(map.Nutrient.MinimumValue.ToString("0.0"), New Font("Arial", 12), New SolidBrush(Color.Black), New Point(startPosition.X + 40, startPosition.Y))
        doc.DrawString(map.Nutrient.MaximumValue.ToString("0.0"), New Font("Arial", 12), New SolidBrush(Color.Black), New Point(startPosition.X + 40, startPosition.Y + 14))
        doc.DrawString(map.Nutrient.AverageValue.ToString("0.0"), New Font("Arial", 12), New SolidBrush(Color.Black), New Point(startPosition.X + 40, startPosition.Y + 28))
    End Sub
    ''' <summary>
    ''' A field gets a page only when the template's lime option is set and that year's total
    ''' product is non-zero; the year argument picks VRTYear1 or VRTYear2. And evaluates both
    ''' operands, so the VRT entry is read even when ProductLime is False.
    ''' </summary>
    Private Shared Sub AddApplicationMaps(summaryRecords() As ReportingWS.FarmpHReportDTO, template As FarmReportpHOnlyTemplate, selectedCustomer As Customer, selectedFarm As Farm,
                                                year As Int16)
        For Each summaryRecord As ReportingWS.FarmpHReportDTO In summaryRecords
            If year = 1 Then If template.ProductLime = True And summaryRecord.pH.VRTYear1.TotalProduct <> 0 Then AddApplicationMap(summaryRecord.pH.VRTYear1, summaryRecord.pH, template, selectedCustomer, selectedFarm, summaryRecord, year)
            If year = 2 Then If template.ProductLime = True And summaryRecord.pH.VRTYear2.TotalProduct <> 0 Then AddApplicationMap(summaryRecord.pH.VRTYear2, summaryRecord.pH, template, selectedCustomer, selectedFarm, summaryRecord, year)
        Next
    End Sub
    ''' <summary>
    ''' When the VRT map has no filename, nothing is drawn and no page is opened. Otherwise it
    ''' renders an 800 by 800 snapshot from the VRT file and the field boundary file, with the
    ''' field's samples. The snapshot is drawn as a square inset by four margins each side, starting
    ''' 35% of the page width down. Example: width 600 and margin 30 give x 120, y 210 and side 600
    ''' - 240 = 360.
    ''' </summary>
    Private Shared Sub AddApplicationMap(map As ReportingWS.FarmpHReportVRTMapDTO, nutrient As ReportingWS.FarmpHReportMapDTO,
                                            template As FarmReportpHOnlyTemplate, selectedCustomer As Customer, selectedFarm As Farm,
                                            field As ReportingWS.FarmpHReportDTO, year As Int16)
        If map.Filename <> "" Then
            If firstPage = False Then doc.NewPage()
            Snapshot.CreateSnapshotFromPWXMLUsingMercatorForLime(FileHelper.LocalStorage & map.Filename, FileHelper.LocalStorage & field.FieldBoundaryFilename, 800, 800, template.DisplaypHOnMaps, field.Samples)
            PDFHelper.DrawLogo(doc)
            PDFHelper.DrawCenterText(doc, 18, Color.Black, field.FieldName & " - " & nutrient.VRTProductName & " (Year " & year.ToString & ")", margin / 2, "Arial", pageWidth)
            PDFHelper.DrawMapAndTextLayoutWithHeaderSection(doc, pageWidth, pageHeight, margin)
            images.Add(New Bitmap(Snapshot.SnapShotFileNameFromFilename(FileHelper.LocalStorage & map.Filename)))
            doc.DrawImage(images.Last, New Rectangle(margin * 4, pageWidth * 0.35, pageWidth - (margin * 8), pageWidth - (margin * 8)), ContentAlignment.TopLeft, ImageSizeModeEnum.Scale)
            ' The heading block takes customer and farm from the customer store, not from this
            ' method's parameters.
            AddApplicationMapHeadingText(doc, pageWidth, pageHeight, margin, field, map, nutrient)
            PDFHelper.DrawApplicationLegend(doc, margin + 10, margin + 10 + 40 + (pageWidth - margin * 2), map.Filename)
            firstPage = False
        End If
    End Sub
    ''' <summary>
    ''' Draws two label columns of five rows, 17 units apart, from y = margin * 2.4. The left column
    ''' sits at 2 and 5 margins, the right at pageWidth minus 8 and 5 margins. The total is
    ''' TotalProduct divided by 1000 with a T suffix, so 12345 shows as 12.35T; rates show one
    ''' decimal in kg/Ha.
    ''' </summary>
    Private Shared Sub AddApplicationMapHeadingText(doc As C1PdfDocument, pageWidth As Single, pageHeight As Single, margin As Single, field As ReportingWS.FarmpHReportDTO, map As ReportingWS.FarmpHReportVRTMapDTO,
                                                    nutrient As ReportingWS.FarmpHReportMapDTO)
        ' Reads the current selection from the store state rather than from the values Build was
        ' given.
        Dim cust As Customer = CustomerStore.GetState().selectedCustomer
        Dim currentFarm As Farm = CustomerStore.GetState().selectedFarm
        Dim rowSpacing = 17
        doc.DrawString("Customer:", New Font("Arial", 10, FontStyle.Regular), New SolidBrush(Color.Black), New Point(margin * 2, margin * 2.4))
        doc.DrawString(cust.CompanyName, New Font("Arial", 10, FontStyle.Bold), New SolidBrush(Color.Black), New Point(margin * 5, margin * 2.4))
        doc.DrawString("Farm:", New Font("Arial", 10, FontStyle.Regular), New SolidBrush(Color.Black), New Point(margin * 2, margin * 2.4 + rowSpacing))
        doc.DrawString(currentFarm.Name, New Font("Arial", 10, FontStyle.Bold), New SolidBrush(Color.Black), New Point(margin * 5, margin * 2.4 + rowSpacing))
        doc.DrawString("Field:", New Font("Arial", 10, FontStyle.Regular), New SolidBrush(Color.Black), New Point(margin * 2, margin * 2.4 + rowSpacing * 2))
        doc.DrawString(field.FieldName, New Font("Arial", 10, FontStyle.Bold), New SolidBrush(Color.Black), New Point(margin * 5, margin * 2.4 + rowSpacing * 2))
        doc.DrawString("Field Size:", New Font("Arial", 10, FontStyle.Regular), New SolidBrush(Color.Black), New Point(margin * 2, margin * 2.4 + rowSpacing * 3))
        doc.DrawString(Math.Round(field.FieldSize, 3).ToString & "Ha", New Font("Arial", 10, FontStyle.Bold), New SolidBrush(Color.Black), New Point(margin * 5, margin * 2.4 + rowSpacing * 3))
        doc.DrawString("Report Date:", New Font("Arial", 10, FontStyle.Regular), New SolidBrush(Color.Black), New Point(margin * 2, margin * 2.4 + rowSpacing * 4))
        doc.DrawString(Now.ToShortDateString, New Font("Arial", 10, FontStyle.Bold), New SolidBrush(Color.Black), New Point(margin * 5, margin * 2.4 + rowSpacing * 4))
        doc.DrawString("Total:", New Font("Arial", 10, FontStyle.Regular), New SolidBrush(Color.Black), New Point(pageWidth - (margin * 8), margin * 2.4))
        doc.DrawString(Math.Round(map.TotalProduct / 1000.0F, 2).ToString & "T", New Font("Arial", 10, FontStyle.Bold), New SolidBrush(Color.Black), New Point(pageWidth - (margin * 5), margin * 2.4))
        doc.DrawString("Product:", New Font("Arial", 10, FontStyle.Regular), New SolidBrush(Color.Black), New Point(pageWidth - (margin * 8), margin * 2.4 + rowSpacing))
        doc.DrawString(nutrient.VRTProductName, New Font("Arial", 10, FontStyle.Bold), New SolidBrush(Color.Black), New Point(pageWidth - (margin * 5), margin * 2.4 + rowSpacing))
        doc.DrawString("Min App Rate:", New Font("Arial", 10, FontStyle.Regular), New SolidBrush(Color.Black), New Point(pageWidth - (margin * 8), margin * 2.4 + rowSpacing * 2))
        doc.DrawString(map.MinimumValue.ToString("0.0") & " kg/Ha", New Font("Arial", 10, FontStyle.Bold), New SolidBrush(Color.Black), New Point(pageWidth - (margin * 5), margin * 2.4 + rowSpacing * 2))
        doc.DrawString("Max App Rate:", New Font("Arial", 10, FontStyle.Regular), New SolidBrush(Color.Black), New Point(pageWidth - (margin * 8), margin * 2.4 + rowSpacing * 3))
        doc.DrawString(map.MaximumValue.ToString("0.0") & " kg/Ha", New Font("Arial", 10, FontStyle.Bold), New SolidBrush(Color.Black), New Point(pageWidth - (margin * 5), margin * 2.4 + rowSpacing * 3))
        doc.DrawString("Avg App Rate:", New Font("Arial", 10, FontStyle.Regular), New SolidBrush(Color.Black), New Point(pageWidth - (margin * 8), margin * 2.4 + rowSpacing * 4))
        doc.DrawString(map.AverageValue.ToString("0.0") & " kg/Ha", New Font("Arial", 10, FontStyle.Bold), New SolidBrush(Color.Black), New Point(pageWidth - (margin * 5), margin * 2.4 + rowSpacing * 4))
    End Sub
    ''' <summary>
    ''' Draws a table of nine equal columns between the margins. The field name takes columns 0 and
    ''' 1, size column 2, the lowest, highest and average pH columns 3 to 5, the literal "var"
    ''' column 6, and year 1 and year 2 tonnes columns 7 and 8. Example: width 600 and margin 30
    ''' give colWidth 60, so year 1 values start at x 30 + 420 = 450.
    ''' </summary>
    Private Shared Sub AddSummaryPage(summaryRecords() As ReportingWS.FarmpHReportDTO, selectedCustomer As Customer, selectedFarm As Farm)
        Dim startX = margin
        Dim startY = margin * 2.5
        Dim currentY = startY
        Dim lineHeight As Integer = 14
        Dim colWidth = (pageWidth - (margin * 2)) / 9
        Dim rowCount As Integer = 0
        Dim totalArea As Double = 0
        Dim totalYr1 As Integer = 0
        Dim totalYr2 As Integer = 0
        ' currentY is passed ByRef, so after the headings it points to the first data row below
        ' them.
        AddSummaryPageLayout(selectedCustomer, selectedFarm, startX, currentY, lineHeight, colWidth)
        For Each record In summaryRecords
            doc.DrawString(record.FieldName, smallBoldArialFont, blackBrush, New Point(startX, currentY))
            doc.DrawString(Math.Round(record.FieldSize, 3).ToString("0.000"), smallBoldArialFont, blackBrush, New Point(startX + (colWidth * 2), currentY))
            doc.DrawString(Math.Round(record.pH.Nutrient.MinimumValue, 1).ToString("0.0"), smallBoldArialFont, blackBrush, New Point(startX + (colWidth * 3), currentY))
            doc.DrawString(Math.Round(record.pH.Nutrient.MaximumValue, 1).ToString("0.0"), smallBoldArialFont, blackBrush, New Point(startX + (colWidth * 4), currentY))
            doc.DrawString(Math.Round(record.pH.Nutrient.AverageValue, 1).ToString("0.0"), smallBoldArialFont, blackBrush, New Point(startX + (colWidth * 5), currentY))
            doc.DrawString("var", smallBoldArialFont, blackBrush, New Point(startX + (colWidth * 6), currentY))
            ' Product totals are divided by 1000 to give tonnes, so 12345 shows as 12.3.
            doc.DrawString(Math.Round(record.pH.VRTYear1.TotalProduct / 1000.0F, 1).ToString("0.0"), smallBoldArialFont, blackBrush, New Point(startX + (colWidth * 7), currentY))
            doc.DrawString(Math.Round(record.pH.VRTYear2.TotalProduct / 1000.0F, 1).ToString("0.0"), smallBoldArialFont, blackBrush, New Point(startX + (colWidth * 8), currentY))
            currentY += lineHeight
            rowCount += 1
            ' The totals add the raw per-record values; conversion to tonnes happens once, in the
            ' footer.
            totalArea += record.FieldSize
            totalYr1 += record.pH.VRTYear1.TotalProduct
            totalYr2 += record.pH.VRTYear2.TotalProduct
            ' A page holds 46 rows: after the 46th, rowCount exceeds 45, a new page with fresh
            ' headings starts, and currentY restarts from startY before the headings advance it.
            If rowCount > 45 Then
                rowCount = 0
                currentY = startY
                AddSummaryPageLayout(selectedCustomer, selectedFarm, startX, currentY, lineHeight, colWidth)
            End If
        Next
        'footer
        currentY += lineHeight * 2
        ' The footer sits two line heights below the last data row, between two rules spanning
        ' columns 4 to 8.6, with grand totals under the size and both year columns.
        doc.DrawLine(blackPen, New Point(startX + (colWidth * 4), currentY - 2), New Point(startX + (colWidth * 8.6), currentY - 2))
        doc.DrawLine(blackPen, New Point(startX + (colWidth * 4), currentY + 14), New Point(startX + (colWidth * 8.6), currentY + 14))
        doc.DrawString(Math.Round(totalArea, 3).ToString("0.000"), smallBoldArialFont, blackBrush, New Point(startX + (colWidth * 2), currentY))
        doc.DrawString("TOTAL Tonnes", smallBoldArialFont, blackBrush, New Point(startX + (colWidth * 4), currentY))
        doc.DrawString(Math.Round(totalYr1 / 1000.0, 1).ToString("0.0"), smallBoldArialFont, blackBrush, New Point(startX + (colWidth * 7), currentY))
        doc.DrawString(Math.Round(totalYr2 / 1000.0, 1).ToString("0.0"), smallBoldArialFont, blackBrush, New Point(startX + (colWidth * 8), currentY))
    End Sub
    ''' <summary>
    ''' Opens a page unless nothing is drawn yet, then draws the title, the date, a rule at margin *
    ''' 2.2, a customer and farm line, and a two-line column header. The Int16 parameters round the
    ''' caller's positions and column width to whole units. currentY advances by six line heights in
    ''' all, which is 84 units for 14-unit lines.
    ''' </summary>
    Private Shared Sub AddSummaryPageLayout(selectedCustomer As Customer, selectedFarm As Farm, startX As Int16, ByRef currentY As Int16, lineHeight As Int16, colWidth As Int16)
        If firstPage = False Then doc.NewPage()
        PDFHelper.DrawLogo(doc)
        PDFHelper.DrawCenterText(doc, 18, Color.Black, "Summary Report", margin / 2, "Arial", pageWidth)
        PDFHelper.DrawCenterText(doc, 10, Color.Black, "Report Date: " & Now.ToShortDateString, margin * 1.3, "Arial", pageWidth)
        doc.DrawLine(blackPen, New Point(CInt(margin), CInt(margin * 2.2)), New Point(CInt(pageWidth - margin), CInt(margin * 2.2)))
        currentY += lineHeight
        doc.DrawString(selectedCustomer.CompanyName & ", " & selectedFarm.Name, smallArialFont, blackBrush, New Point(startX, currentY))
        currentY += (lineHeight * 2)
        doc.DrawString("Field Name", smallBoldArialFont, blackBrush, New Point(startX, currentY))
        doc.DrawString("Size", smallBoldArialFont, blackBrush, New Point(startX + (colWidth * 2), currentY))
        doc.DrawString("Lowest", smallBoldArialFont, blackBrush, New Point(startX + (colWidth * 3), currentY))
        doc.DrawString("Highest", smallBoldArialFont, blackBrush, New Point(startX + (colWidth * 4), currentY))
        doc.DrawString("Average", smallBoldArialFont, blackBrush, New Point(startX + (colWidth * 5), currentY))
        doc.DrawString("Lime", smallBoldArialFont, blackBrush, New Point(startX + (colWidth * 6), currentY))
        doc.DrawString("Total yr1", smallBoldArialFont, blackBrush, New Point(startX + (colWidth * 7), currentY))
        doc.DrawString("Total yr2", smallBoldArialFont, blackBrush, New Point(startX + (colWidth * 8), currentY))
        currentY += lineHeight
        doc.DrawString("Ha", smallBoldArialFont, blackBrush, New Point(startX + (colWidth * 2), currentY))
        doc.DrawString("Result", smallBoldArialFont, blackBrush, New Point(startX + (colWidth * 3), currentY))
        doc.DrawString("Result", smallBoldArialFont, blackBrush, New Point(startX + (colWidth * 4), currentY))
        doc.DrawString("Result", smallBoldArialFont, blackBrush, New Point(startX + (colWidth * 5), currentY))
        doc.DrawString("Req.", smallBoldArialFont, blackBrush, New Point(startX + (colWidth * 6), currentY))
        doc.DrawString("Lime (T)", smallBoldArialFont, blackBrush, New Point(startX + (colWidth * 7), currentY))
        doc.DrawString("Lime (T)", smallBoldArialFont, blackBrush, New Point(startX + (colWidth * 8), currentY))
        currentY += (lineHeight * 2)
        firstPage = False
    End Sub
End Class
