' Builds a farm soil report as an A4 portrait PDF, using shared state that lives for one build.
' Build calls SetupDocument first, which resets the document, the page metrics, the firstPage
' flag, the index lists and the bitmap list. Build then appends only the sections the template
' enables, in a fixed order, and saves. Every section that starts a page checks firstPage, so the
' first content lands on the document's initial blank page rather than after it. Bitmaps drawn
' into the document stay in the shared list until ReleaseDocument or the next SetupDocument
' disposes them.
Imports C1.C1Pdf
Imports System.Drawing.Drawing2D
Imports System.IO

Partial Public Class FarmReportBuilder

    ''' <summary>
    ''' True until some section has drawn on the document's initial page; each page-adding method
    ''' sets it to False after drawing.
    ''' </summary>
    Private Shared firstPage As Boolean = True

    Private Shared doc As C1PdfDocument
    ''' <summary>
    ''' Holds every bitmap passed to DrawImage, so they can be disposed together in SetupDocument or
    ''' ReleaseDocument rather than straight after drawing.
    ''' </summary>
    Private Shared images As New List(Of Bitmap)

    ''' <summary>
    ''' Ordered from highest to lowest, with an empty string as the last entry; they are refilled by
    ''' the BuildIndexValues methods on each SetupDocument.
    ''' </summary>
    Private Shared PIndexValues As New List(Of String)
    Private Shared KIndexValues As New List(Of String)
    Private Shared MgIndexValues As New List(Of String)

    Private Shared blackPen As New Pen(Color.Black)
    Private Shared blackBrush As New SolidBrush(Color.Black)
    Private Shared backgroundBrush As New SolidBrush(Color.DarkGray)
    Private Shared smallArialFont As New Font("Arial", 10)
    Private Shared mediumArialFont As New Font("Arial", 12)

    ''' <summary>
    ''' Sections are emitted in the order below, whatever order the template flags were set in. For
    ''' sections that take a year number, each enabled year from 1 to 4 gets its own call, in
    ''' ascending order.
    ''' </summary>
    Public Shared Sub Build(ByVal summaryRecords() As ReportingWS.FarmPKReportDTO, template As FarmReportTemplate, filename As String, selectedCustomer As Customer, selectedFarm As Farm)

        SetupDocument()

        If template.FrontPageFilename <> "" Then
            AddFrontPages(template.FrontPageFilename)
        End If

        If template.SectionCoverPage Then
            AddCoverPage(summaryRecords, template, selectedFarm.Name)
        End If

        If template.SectionFarmMap Then
            AddFarmMap(summaryRecords, template, selectedCustomer, selectedFarm)
        End If

        If template.SectionFarmNutrientMaps Then
            AddFarmNutrientMaps(summaryRecords, template)
        End If

        If template.SectionSampleResultsTable Then
            If template.Year1 Then AddSampleResultsTable(summaryRecords, template, selectedCustomer, selectedFarm, 1)
            If template.Year2 Then AddSampleResultsTable(summaryRecords, template, selectedCustomer, selectedFarm, 2)
            If template.Year3 Then AddSampleResultsTable(summaryRecords, template, selectedCustomer, selectedFarm, 3)
            If template.Year4 Then AddSampleResultsTable(summaryRecords, template, selectedCustomer, selectedFarm, 4)
        End If

        If template.SectionDetailedNutrientMaps Then
            AddDetailedNutrientMaps(summaryRecords, template, selectedCustomer, selectedFarm)
        End If

        If template.SectionApplicationMaps Then
            If template.Year1 Then AddApplicationMaps(summaryRecords, template, selectedCustomer, selectedFarm, 1)
            If template.Year2 Then AddApplicationMaps(summaryRecords, template, selectedCustomer, selectedFarm, 2)
            If template.Year3 Then AddApplicationMaps(summaryRecords, template, selectedCustomer, selectedFarm, 3)
            If template.Year4 Then AddApplicationMaps(summaryRecords, template, selectedCustomer, selectedFarm, 4)
        End If

        If template.SectionFarmNutrientAndApplicationCombined Then
            If template.Year1 Then AddCombinedApplicationMaps(summaryRecords, template, selectedCustomer, selectedFarm, 1)
            If template.Year2 Then AddCombinedApplicationMaps(summaryRecords, template, selectedCustomer, selectedFarm, 2)
            If template.Year3 Then AddCombinedApplicationMaps(summaryRecords, template, selectedCustomer, selectedFarm, 3)
            If template.Year4 Then AddCombinedApplicationMaps(summaryRecords, template, selectedCustomer, selectedFarm, 4)
        End If

        If template.BackPageFilename <> "" Then
            AddBackPages(template.BackPageFilename)
        End If

        ' If Save throws, the message box is shown and the document stays undisposed until the
        ' next SetupDocument or ReleaseDocument call disposes it.
        Try
            doc.Save(filename)
            doc.Dispose()
            ReleaseDocument()
        Catch ex As Exception
            MsgBox("Unable to create the PDF file. The file maybe open in another application.")
        End Try

    End Sub

    ''' <summary>
    ''' Must run before any drawing, because it sets the page metrics and clears the flag and lists
    ''' that the section methods rely on.
    ''' </summary>
    Private Shared Sub SetupDocument()

        ' Disposes a document left over from an earlier build, for example one whose save failed.
        If doc IsNot Nothing Then doc.Dispose()

        doc = New C1PdfDocument

        doc.ImageQuality = ImageQualityEnum.High
        doc.Landscape = False
        doc.PaperKind = Drawing.Printing.PaperKind.A4
        doc.ViewerPreferences.FitWindow = True
        doc.ViewerPreferences.PageMode = PageModeEnum.None
        doc.ViewerPreferences.PageLayout = PageLayoutEnum.SinglePage

        pageHeight = doc.PageRectangle.Height
        pageWidth = doc.PageRectangle.Width
        ' Margin is 5% of the page width, and all layout below is expressed as multiples of it; a
        ' 595-unit-wide page gives a margin of about 29.75.
        margin = pageWidth * 0.05

        firstPage = True

        BuildIndexValuesForP()
        BuildIndexValuesForK()
        BuildIndexValuesForMg()

        For Each bmp In images
            bmp.Dispose()
        Next
        images.Clear()

    End Sub

    ''' <summary>
    ''' Fills the list with twelve entries from "5+" down to "0", then an empty entry.
    ''' </summary>
    Private Shared Sub BuildIndexValuesForP()
        PIndexValues.Clear()
        PIndexValues.Add("5+")
        PIndexValues.Add("5-")
        PIndexValues.Add("4+")
        PIndexValues.Add("4-")
        PIndexValues.Add("3+")
        PIndexValues.Add("3-")
        PIndexValues.Add("2+")
        PIndexValues.Add("2-")
        PIndexValues.Add("1+")
        PIndexValues.Add("1-")
        PIndexValues.Add("0")
        PIndexValues.Add("")
    End Sub

    Private Shared Sub BuildIndexValuesForK()
        KIndexValues.Clear()
        KIndexValues.Add("5+")
        KIndexValues.Add("5-")
        KIndexValues.Add("4+")
        KIndexValues.Add("4-")
        KIndexValues.Add("3+")
        KIndexValues.Add("3-")
        KIndexValues.Add("2+")
        KIndexValues.Add("2-")
        KIndexValues.Add("1+")
        KIndexValues.Add("1-")
        KIndexValues.Add("0")
        KIndexValues.Add("")
    End Sub

    ''' <summary>
    ''' Mg has only ten entries, because levels 5 and 4 have no +/- split, unlike P and K.
    ''' </summary>
    Private Shared Sub BuildIndexValuesForMg()
        MgIndexValues.Clear()
        MgIndexValues.Add("5")
        MgIndexValues.Add("4")
        MgIndexValues.Add("3+")
        MgIndexValues.Add("3-")
        MgIndexValues.Add("2+")
        MgIndexValues.Add("2-")
        MgIndexValues.Add("1+")
        MgIndexValues.Add("1-")
        MgIndexValues.Add("0")
        MgIndexValues.Add("")
    End Sub

    Public Shared Sub ReleaseDocument()
        If doc IsNot Nothing Then doc.Dispose()
        For Each bmp In images
            bmp.Dispose()
        Next
        images.Clear()
    End Sub

    ''' <summary>
    ''' In Build this is the first section, so firstPage is still True and the non-PDF branch can
    ''' draw straight onto the initial page without calling NewPage.
    ''' </summary>
    Private Shared Sub AddFrontPages(filename As String)
        ' The check ignores case, so a ".PDF" name also goes down the PDF branch.
        If filename.EndsWith("pdf", StringComparison.OrdinalIgnoreCase) Then
            Dim converter = New PDFConvert
            ' Each page of the PDF is rendered to a PNG in the temp folder whose name starts with
            ' "front", and is then picked up by the file search below.
            converter.ConvertPDFToPNGs(filename, "front")

            Dim files = IO.Directory.GetFiles(FileHelper.TempFolder, "front*.png")
            ' Each PNG fills a whole page, in the order Directory.GetFiles returns the names.
            For Each pageFile In files
                If Not firstPage Then doc.NewPage()
                Dim img As New Bitmap(pageFile)
                images.Add(img)
                doc.DrawImage(images.Last, doc.PageRectangle)
                firstPage = False
            Next
        Else
            Dim img As New Bitmap(filename)
            images.Add(img)
            doc.DrawImage(images.Last, doc.PageRectangle)
            firstPage = False
        End If
    End Sub

    ''' <summary>
    ''' Works like AddFrontPages with the "back" prefix, but here the single-image branch also calls
    ''' NewPage, because back pages always follow other content.
    ''' </summary>
    Private Shared Sub AddBackPages(filename As String)
        If filename.EndsWith("pdf", StringComparison.OrdinalIgnoreCase) Then
            Dim converter = New PDFConvert
            converter.ConvertPDFToPNGs(filename, "back")

            Dim files = IO.Directory.GetFiles(FileHelper.TempFolder, "back*.png")
            For Each pageFile In files
                If Not firstPage Then doc.NewPage()
                Dim img As New Bitmap(pageFile)
                images.Add(img)
                doc.DrawImage(images.Last, doc.PageRectangle)
                firstPage = False
            Next
        Else
            If Not firstPage Then doc.NewPage()
            Dim img As New Bitmap(filename)
            images.Add(img)
            doc.DrawImage(images.Last, doc.PageRectangle)
            firstPage = False
        End If
    End Sub

    ''' <summary>
    ''' Lists every record as "name (size Ha)" in two columns of 38 entries, 18 units apart. For 80
    ''' records, entries 1–38 fill the left column and 39–76 the right. A new page headed "Results
    ''' continued" then takes entries 77–80.
    ''' </summary>
    Private Shared Sub AddCoverPage(ByVal summaryRecords() As ReportingWS.FarmPKReportDTO, template As FarmReportTemplate, farmname As String)

        If Not firstPage Then doc.NewPage()

        PDFHelper.DrawLogo(doc)
        PDFHelper.DrawCenterText(doc, 18, Color.Black, farmname, margin, "Arial", pageWidth)
        PDFHelper.DrawCenterText(doc, 12, Color.Black, "Report Date: " & Now.ToShortDateString, margin + 23, "Arial", pageWidth)
        PDFHelper.DrawCenterText(doc, 16, Color.Black, "Contents", margin + 40, "Arial", pageWidth)
        doc.DrawString("Results for", New Font("Arial", 14, FontStyle.Regular), New SolidBrush(Color.Black), New Point(margin * 2, margin * 3.5))

        ' Offset is the vertical step inside the current column, lines counts entries in that
        ' column, and page is used as a column index (0 is left, 1 is right), not as a page count.
        Dim offset As Integer = 0
        Dim lines As Integer = 0
        Dim page As Integer = 0
        For Each item In summaryRecords
            If page = 0 Then
                doc.DrawString("• " & item.FieldName & " (" & Math.Round(item.FieldSize, 2).ToString & "Ha)", mediumArialFont, blackBrush, New Point(margin * 2.6, margin * 4.2 + offset))
            Else
                doc.DrawString("• " & item.FieldName & " (" & Math.Round(item.FieldSize, 2).ToString & "Ha)", mediumArialFont, blackBrush, New Point(margin * 10, margin * 4.2 + offset))
            End If
            offset += 18
            lines += 1

            ' The counter is checked after increment, so a column breaks after its 38th entry.
            ' With exactly 76 records, the last break still adds a continuation page that has
            ' headers but no entries.
            If lines > 37 Then
                If page = 0 Then
                    'carry on with second column
                    page += 1
                    offset = 0
                    lines = 0
                Else
                    're-start new page
                    doc.NewPage()
                    PDFHelper.DrawLogo(doc)
                    PDFHelper.DrawCenterText(doc, 18, Color.Black, farmname, margin, "Arial", pageWidth)
                    PDFHelper.DrawCenterText(doc, 12, Color.Black, "Report Date: " & Now.ToShortDateString, margin + 23, "Arial", pageWidth)
                    doc.DrawString("Results continued", New Font("Arial", 14, FontStyle.Regular), New SolidBrush(Color.Black), New Point(margin * 2, margin * 3.5))
                    page = 0
                    offset = 0
                    lines = 0
                End If
            End If

        Next

        ' Set only once at the end, because any continuation pages were already added explicitly
        ' with NewPage.
        firstPage = False

    End Sub

    ''' <summary>
    ''' Draws the boundary image from the temp folder into a square whose side is the page width
    ''' minus two margins. Below it are four label/value rows, 17 units apart.
    ''' </summary>
    Private Shared Sub AddFarmMap(ByVal summaryRecords() As ReportingWS.FarmPKReportDTO, template As FarmReportTemplate, selectedCustomer As Customer, selectedFarm As Farm)

        If Not firstPage Then doc.NewPage()

        PDFHelper.DrawLogo(doc)
        PDFHelper.DrawCenterText(doc, 18, Color.Black, "Farm Map", margin, "Arial", pageWidth)
        images.Add(New Bitmap(FileHelper.TempFolder & "boundary.png"))
        doc.DrawImage(images.Last, New RectangleF(margin, margin * 2, pageWidth - (margin * 2), pageWidth - (margin * 2)), Drawing.ContentAlignment.TopLeft, ImageSizeModeEnum.Scale)
        PDFHelper.DrawMapAndTextLayout(doc, pageWidth, pageHeight, margin)

        ' Row spacing for the info block under the map.
        Dim offset As Integer = 17
        ' Sum of all field sizes, rounded to 3 decimals for display; it is 0 when there are no
        ' records.
        Dim totalSize As Single = 0
        For Each item In summaryRecords
            totalSize += item.FieldSize
        Next

        ' The block starts at margin + 50 plus the side of the map square. With page width 595 and
        ' margin 29.75, the side is 535.5, so the first row sits at about 615.25. Labels are drawn
        ' at 2 margins from the left and values at 5.
        doc.DrawString("Customer:", New Font("Arial", 10, FontStyle.Bold), New SolidBrush(Color.Black), New Point(margin * 2, margin + 10 + 40 + (pageWidth - (margin * 2))))
        doc.DrawString(selectedCustomer.CompanyName, New Font("Arial", 10, FontStyle.Regular), New SolidBrush(Color.Black), New Point(margin * 5, margin + 10 + 40 + (pageWidth - (margin * 2))))
        doc.DrawString("Farm:", New Font("Arial", 10, FontStyle.Bold), New SolidBrush(Color.Black), New Point(margin * 2, margin + 10 + 40 + (pageWidth - (margin * 2)) + offset))
        doc.DrawString(selectedFarm.Name, New Font("Arial", 10, FontStyle.Regular), New SolidBrush(Color.Black), New Point(margin * 5, margin + 10 + 40 + (pageWidth - (margin * 2)) + offset))
        doc.DrawString("Total Size:", New Font("Arial", 10, FontStyle.Bold), New SolidBrush(Color.Black), New Point(margin * 2, margin + 10 + 40 + (pageWidth - (margin * 2)) + (offset * 2)))
        doc.DrawString(Math.Round(totalSize, 3).ToString & "Ha", New Font("Arial", 10, FontStyle.Regular), New SolidBrush(Color.Black), New Point(margin * 5, margin + 10 + 40 + (pageWidth - (margin * 2)) + (offset * 2)))
        doc.DrawString("Report Date:", New Font("Arial", 10, FontStyle.Bold), New SolidBrush(Color.Black), New Point(margin * 2, margin + 10 + 40 + (pageWidth - (margin * 2)) + (offset * 3)))
        doc.DrawString(Now.ToShortDateString, New Font("Arial", 10, FontStyle.Regular), New SolidBrush(Color.Black), New Point(margin * 5, margin + 10 + 40 + (pageWidth - (margin * 2)) + (offset * 3)))

        firstPage = False

    End Sub

    ''' <summary>
    ''' The nutrient image filenames come only from the first record, so summaryRecords must hold at
    ''' least one entry, or First throws. Maps are added in the fixed order P, K, Mg, pH, each only
    ''' if its template flag is set.
    ''' </summary>
    Private Shared Sub AddFarmNutrientMaps(ByVal summaryRecords() As ReportingWS.FarmPKReportDTO, template As FarmReportTemplate)

        If template.NutrientP Then
            AddFarmNutrientMap(FileHelper.TempFolder & "farmnutrient_P.png", summaryRecords.First.P.Nutrient.Filename, "P", template)
        End If

        If template.NutrientK Then
            AddFarmNutrientMap(FileHelper.TempFolder & "farmnutrient_K.png", summaryRecords.First.K.Nutrient.Filename, "K", template)
        End If

        If template.NutrientMg Then
            AddFarmNutrientMap(FileHelper.TempFolder & "farmnutrient_Mg.png", summaryRecords.First.Mg.Nutrient.Filename, "Mg", template)
        End If

        If template.NutrientpH Then
            AddFarmNutrientMap(FileHelper.TempFolder & "farmnutrient_pH.png", summaryRecords.First.pH.Nutrient.Filename, "pH", template)
        End If

    End Sub

End Class
