' Builds the variable-rate application map pages of a farm PDF report, plus a helper that totals
' product across fields. AddApplicationMaps walks each field record and, for every nutrient
' enabled on the template whose chosen-year map has a nonzero total, calls AddApplicationMap.
' AddApplicationMap renders a snapshot image, then draws the logo, title, layout, map image,
' heading text and legend onto the shared doc. These methods share the partial class's doc,
' firstPage, images, margin, pageWidth and pageHeight members. AddCombinedApplicationMaps
' dispatches by nutrient code string, and CalcTotalProduct sums one nutrient-year total over all
' records.
Imports BlackBoxCore.ReportingWS
Imports Patchwork.Libraries.PWXML.Win32
Imports ObjectListView
Imports Microsoft.VisualBasic.FileIO
Imports C1.C1Pdf
Imports System.Drawing.Drawing2D

Partial Public Class FarmReportBuilder

#Region "VRT Maps"
    ''' <summary>
    ''' Pages come out grouped by field: the outer loop is over records, and the inner order is P,
    ''' K, Mg, then lime. A year outside 1 to 4 adds nothing. VB's And does not short-circuit, so
    ''' the year's map object is read even when that product is switched off on the template, and it
    ''' must not be Nothing.
    ''' </summary>
    Private Shared Sub AddApplicationMaps(ByVal summaryRecords() As FarmPKReportDTO, ByVal template As FarmReportTemplate, ByVal selectedCustomer As Customer, ByVal selectedFarm As Farm, ByVal year As Int16)
        For Each item As FarmPKReportDTO In summaryRecords
            If year = 1 Then
                ' For example, with ProductP True and item.P.VRTYear1.TotalProduct = 0, no P page
                ' is added for this field in year 1.
                If template.ProductP = True And item.P.VRTYear1.TotalProduct <> 0 Then AddApplicationMap(item.P.VRTYear1, item.P, template, selectedCustomer, selectedFarm, item, year)
                If template.ProductK = True And item.K.VRTYear1.TotalProduct <> 0 Then AddApplicationMap(item.K.VRTYear1, item.K, template, selectedCustomer, selectedFarm, item, year)
                If template.ProductMg = True And item.Mg.VRTYear1.TotalProduct <> 0 Then AddApplicationMap(item.Mg.VRTYear1, item.Mg, template, selectedCustomer, selectedFarm, item, year)
                If template.ProductLime = True And item.pH.VRTYear1.TotalProduct <> 0 Then AddApplicationMap(item.pH.VRTYear1, item.pH, template, selectedCustomer, selectedFarm, item, year)
            End If

            If year = 2 Then
                If template.ProductP = True And item.P.VRTYear2.TotalProduct <> 0 Then AddApplicationMap(item.P.VRTYear2, item.P, template, selectedCustomer, selectedFarm, item, year)
                If template.ProductK = True And item.K.VRTYear2.TotalProduct <> 0 Then AddApplicationMap(item.K.VRTYear2, item.K, template, selectedCustomer, selectedFarm, item, year)
                If template.ProductMg = True And item.Mg.VRTYear2.TotalProduct <> 0 Then AddApplicationMap(item.Mg.VRTYear2, item.Mg, template, selectedCustomer, selectedFarm, item, year)
                If template.ProductLime = True And item.pH.VRTYear2.TotalProduct <> 0 Then AddApplicationMap(item.pH.VRTYear2, item.pH, template, selectedCustomer, selectedFarm, item, year)
            End If
            If year = 3 Then
                If template.ProductP = True And item.P.VRTYear3.TotalProduct <> 0 Then AddApplicationMap(item.P.VRTYear3, item.P, template, selectedCustomer, selectedFarm, item, year)
                If template.ProductK = True And item.K.VRTYear3.TotalProduct <> 0 Then AddApplicationMap(item.K.VRTYear3, item.K, template, selectedCustomer, selectedFarm, item, year)
                If template.ProductMg = True And item.Mg.VRTYear3.TotalProduct <> 0 Then AddApplicationMap(item.Mg.VRTYear3, item.Mg, template, selectedCustomer, selectedFarm, item, year)
                If template.ProductLime = True And item.pH.VRTYear3.TotalProduct <> 0 Then AddApplicationMap(item.pH.VRTYear3, item.pH, template, selectedCustomer, selectedFarm, item, year)
            End If
            If year = 4 Then
                If template.ProductP = True And item.P.VRTYear4.TotalProduct <> 0 Then AddApplicationMap(item.P.VRTYear4, item.P, template, selectedCustomer, selectedFarm, item, year)
                If template.ProductK = True And item.K.VRTYear4.TotalProduct <> 0 Then AddApplicationMap(item.K.VRTYear4, item.K, template, selectedCustomer, selectedFarm, item, year)
                If template.ProductMg = True And item.Mg.VRTYear4.TotalProduct <> 0 Then AddApplicationMap(item.Mg.VRTYear4, item.Mg, template, selectedCustomer, selectedFarm, item, year)
                If template.ProductLime = True And item.pH.VRTYear4.TotalProduct <> 0 Then AddApplicationMap(item.pH.VRTYear4, item.pH, template, selectedCustomer, selectedFarm, item, year)
            End If
        Next
    End Sub

    Private Shared Sub AddApplicationMap(ByVal map As FarmPKReportVRTMapDTO, ByVal nutrient As FarmPKReportMapDTO, ByVal template As FarmReportTemplate, ByVal selectedCustomer As Customer, ByVal selectedFarm As Farm, ByVal field As FarmPKReportDTO, ByVal year As Int16)
        ' firstPage lets the first map use the page already open. It is cleared at the end of this
        ' method, so each later map starts on a new page.
        If firstPage = False Then doc.NewPage()
        ' The 800 by 800 snapshot is built from the map file and the field boundary under
        ' LocalStorage. Its PPM and index overlays are controlled by the template flags. The image
        ' is loaded below by a name derived from the same path, so this call must come first.
        Snapshot.CreateSnapshotFromPWXMLUsingMercatorForVRT(FileHelper.LocalStorage & map.Filename, FileHelper.LocalStorage & field.FieldBoundaryFilename, 800, 800, template.DisplayPPMOnMaps, template.DisplayIndexOnMaps, nutrient.NutrientName, field.Samples)
        PDFHelper.DrawLogo(doc)

        ' The title is 18pt, centred across pageWidth at height margin/2, and reads as "FieldName
        ' - ProductName (Year n)".
        PDFHelper.DrawCenterText(doc, 18, Color.Black, field.FieldName & " - " & nutrient.VRTProductName & " (Year " & year.ToString & ")", margin / 2, "Arial", pageWidth)

        PDFHelper.DrawMapAndTextLayoutWithHeaderSection(doc, pageWidth, pageHeight, margin)

        Dim halfMargin = margin
        Dim mapWidth = pageWidth * 0.3
        mapWidth = pageWidth - (margin * 2)
        ' The bitmap is kept in the shared images list, and the draw call reads it back as the
        ' list's last entry.
        images.Add(New Bitmap(Snapshot.SnapShotFileNameFromFilename(FileHelper.LocalStorage & map.Filename)))
        ' The map is drawn as a square at x = 4 * margin and y = 0.35 * pageWidth, with side
        ' pageWidth - 8 * margin. With pageWidth 600 and margin 30, that is a 360-unit square at
        ' (120, 210).
        doc.DrawImage(images.Last, New System.Drawing.Rectangle(margin * 4, pageWidth * 0.35, pageWidth - (margin * 8), pageWidth - (margin * 8)), ContentAlignment.TopLeft, ImageSizeModeEnum.Scale)
        AddApplicationMapHeadingText(doc, pageWidth, pageHeight, margin, field, map, nutrient)
        ' The legend sits at x = margin + 10 and y = margin + 50 + (pageWidth - 2 * margin). With
        ' pageWidth 600 and margin 30, that is (40, 620). It receives the bare map.Filename,
        ' without the LocalStorage prefix.
        PDFHelper.DrawApplicationLegend(doc, margin + 10, margin + 10 + 40 + (pageWidth - (margin * 2)), map.Filename)

        firstPage = False
    End Sub
    ''' <summary>
    ''' Customer and farm names come from CustomerStore's current state, not from any argument. Text
    ''' is laid out in two columns of five rows each, starting at y = 2.4 * margin. Left labels sit
    ''' at 2 * margin with their values at 5 * margin. Right labels sit at pageWidth - 8 * margin
    ''' with their values at pageWidth - 5 * margin.
    ''' </summary>
    Private Shared Sub AddApplicationMapHeadingText(ByVal doc As C1.C1Pdf.C1PdfDocument, ByVal pageWidth As Single, ByVal pageHeight As Single, ByVal margin As Single, ByVal field As FarmPKReportDTO, ByVal map As FarmPKReportVRTMapDTO, ByVal nutrient As FarmPKReportMapDTO)
        Dim selectedCustomer As BlackBoxCore.Customer = CustomerStore.GetState.selectedCustomer
        Dim selectedFarm As BlackBoxCore.Farm = CustomerStore.GetState.selectedFarm
        ' d is the vertical step between rows. Row n (0 to 4) is drawn at 2.4 * margin + n * d, so
        ' with margin 30 the rows fall at 72, 89, 106, 123 and 140.
        Dim d As Int32 = 17
        ' The Using block disposes both fonts and the brush once all the strings are drawn.
        Using regularFont As New Font("Arial", 10, FontStyle.Regular), boldFont As New Font("Arial", 10, FontStyle.Bold), blackBrush As New SolidBrush(Color.Black)
            'Field Information
            doc.DrawString("Customer:", regularFont, blackBrush, New Point(margin * 2, margin * 2.4))
            doc.DrawString(selectedCustomer.CompanyName, boldFont, blackBrush, New Point(margin * 5, margin * 2.4))
            doc.DrawString("Farm:", regularFont, blackBrush, New Point(margin * 2, margin * 2.4 + d))
            doc.DrawString(selectedFarm.Name, boldFont, blackBrush, New Point(margin * 5, margin * 2.4 + d))
            doc.DrawString("Field:", regularFont, blackBrush, New Point(margin * 2, margin * 2.4 + (d * 2)))
            doc.DrawString(field.FieldName, boldFont, blackBrush, New Point(margin * 5, margin * 2.4 + (d * 2)))
            doc.DrawString("Field Size:", regularFont, blackBrush, New Point(margin * 2, margin * 2.4 + (d * 3)))
            ' Field size is rounded to three decimals with "Ha" appended and no space, so 12.34567
            ' prints as "12.346Ha".
            doc.DrawString(Math.Round(field.FieldSize, 3).ToString & "Ha", boldFont, blackBrush, New Point(margin * 5, margin * 2.4 + (d * 3)))
            doc.DrawString("Report Date:", regularFont, blackBrush, New Point(margin * 2, margin * 2.4 + (d * 4)))
            ' The report date is the local date at render time, formatted in the current culture's
            ' short date pattern.
            doc.DrawString(Now.ToShortDateString, boldFont, blackBrush, New Point(margin * 5, margin * 2.4 + (d * 4)))
            doc.DrawString("Total:", regularFont, blackBrush, New Point(pageWidth - (margin * 8), margin * 2.4))
            ' Total product is divided by 1000 and rounded to two decimals, with a "T" suffix. For
            ' example, 15678 prints as "15.68T".
            doc.DrawString(Math.Round((map.TotalProduct / 1000), 2).ToString & "T", boldFont, blackBrush, New Point(pageWidth - (margin * 5), margin * 2.4))
            doc.DrawString("Product:", regularFont, blackBrush, New Point(pageWidth - (margin * 8), margin * 2.4 + (d * 1)))
            doc.DrawString(nutrient.VRTProductName, boldFont, blackBrush, New Point(pageWidth - (margin * 5), margin * 2.4 + (d * 1)))
            doc.DrawString("Min App Rate:", regularFont, blackBrush, New Point(pageWidth - (margin * 8), margin * 2.4 + (d * 2)))
            ' The "0.0" format rounds to one decimal, so a minimum of 85.26 prints as "85.3
            ' kg/Ha". The max and average rows use the same format.
            doc.DrawString(map.MinimumValue.ToString("0.0") & " kg/Ha", boldFont, blackBrush, New Point(pageWidth - (margin * 5), margin * 2.4 + (d * 2)))
            doc.DrawString("Max App Rate:", regularFont, blackBrush, New Point(pageWidth - (margin * 8), margin * 2.4 + (d * 3)))
            doc.DrawString(map.MaximumValue.ToString("0.0") & " kg/Ha", boldFont, blackBrush, New Point(pageWidth - (margin * 5), margin * 2.4 + (d * 3)))
            doc.DrawString("Avg App Rate:", regularFont, blackBrush, New Point(pageWidth - (margin * 8), margin * 2.4 + (d * 4)))
            doc.DrawString(map.AverageValue.ToString("0.0") & " kg/Ha", boldFont, blackBrush, New Point(pageWidth - (margin * 5), margin * 2.4 + (d * 4)))
        End Using
    End Sub

    ''' <summary>
    ''' Each nutrient enabled on the template gets one combined map for the given year, passed as
    ''' the code "P", "K", "Mg" or "pH". Lime is keyed as "pH". Unlike the per-field version, there
    ''' is no check for a zero total here, and a year outside 1 to 4 produces nothing.
    ''' </summary>
    Private Shared Sub AddCombinedApplicationMaps(ByVal summaryRecords() As FarmPKReportDTO, ByVal template As FarmReportTemplate, ByVal selectedCustomer As Customer, ByVal selectedFarm As Farm, ByVal Year As Int16)
        If Year = 1 Then
            If template.ProductP = True Then AddCombinedApplicationMap(summaryRecords, selectedCustomer, selectedFarm, "P", Year)
            If template.ProductK = True Then AddCombinedApplicationMap(summaryRecords, selectedCustomer, selectedFarm, "K", Year)
            If template.ProductMg = True Then AddCombinedApplicationMap(summaryRecords, selectedCustomer, selectedFarm, "Mg", Year)
            If template.ProductLime = True Then AddCombinedApplicationMap(summaryRecords, selectedCustomer, selectedFarm, "pH", Year)
        End If

        If Year = 2 Then
            If template.ProductP = True Then AddCombinedApplicationMap(summaryRecords, selectedCustomer, selectedFarm, "P", Year)
            If template.ProductK = True Then AddCombinedApplicationMap(summaryRecords, selectedCustomer, selectedFarm, "K", Year)
            If template.ProductMg = True Then AddCombinedApplicationMap(summaryRecords, selectedCustomer, selectedFarm, "Mg", Year)
            If template.ProductLime = True Then AddCombinedApplicationMap(summaryRecords, selectedCustomer, selectedFarm, "pH", Year)
        End If
        If Year = 3 Then
            If template.ProductP = True Then AddCombinedApplicationMap(summaryRecords, selectedCustomer, selectedFarm, "P", Year)
            If template.ProductK = True Then AddCombinedApplicationMap(summaryRecords, selectedCustomer, selectedFarm, "K", Year)
            If template.ProductMg = True Then AddCombinedApplicationMap(summaryRecords, selectedCustomer, selectedFarm, "Mg", Year)
            If template.ProductLime = True Then AddCombinedApplicationMap(summaryRecords, selectedCustomer, selectedFarm, "pH", Year)
        End If
        If Year = 4 Then
            If template.ProductP = True Then AddCombinedApplicationMap(summaryRecords, selectedCustomer, selectedFarm, "P", Year)
            If template.ProductK = True Then AddCombinedApplicationMap(summaryRecords, selectedCustomer, selectedFarm, "K", Year)
            If template.ProductMg = True Then AddCombinedApplicationMap(summaryRecords, selectedCustomer, selectedFarm, "Mg", Year)
            If template.ProductLime = True Then AddCombinedApplicationMap(summaryRecords, selectedCustomer, selectedFarm, "pH", Year)
        End If

    End Sub
    ''' <summary>
    ''' No return type is declared, so the Single total is returned as Object. Only one of the
    ''' sixteen branches can match per record, so only that nutrient-year map is read. An empty
    ''' array, an unknown code or a year outside 1 to 4 returns 0. For example, two records with P
    ''' year-2 totals of 1200 and 800 give 2000 for ("P", 2).
    ''' </summary>
    Private Shared Function CalcTotalProduct(ByVal summaryRecords() As FarmPKReportDTO, ByVal nutrient As String, ByVal Year As Int16)
        ' The sum is kept as a Single, so very large totals over many fields carry Single
        ' precision.
        Dim total As Single = 0.0
        For Each item As FarmPKReportDTO In summaryRecords
            If nutrient = "P" And Year = 1 Then total = total + item.P.VRTYear1.TotalProduct
            If nutrient = "P" And Year = 2 Then total = total + item.P.VRTYear2.TotalProduct
            If nutrient = "P" And Year = 3 Then total = total + item.P.VRTYear3.TotalProduct
            If nutrient = "P" And Year = 4 Then total = total + item.P.VRTYear4.TotalProduct
            If nutrient = "K" And Year = 1 Then total = total + item.K.VRTYear1.TotalProduct
            If nutrient = "K" And Year = 2 Then total = total + item.K.VRTYear2.TotalProduct
            If nutrient = "K" And Year = 3 Then total = total + item.K.VRTYear3.TotalProduct
            If nutrient = "K" And Year = 4 Then total = total + item.K.VRTYear4.TotalProduct
            If nutrient = "Mg" And Year = 1 Then total = total + item.Mg.VRTYear1.TotalProduct
            If nutrient = "Mg" And Year = 2 Then total = total + item.Mg.VRTYear2.TotalProduct
            If nutrient = "Mg" And Year = 3 Then total = total + item.Mg.VRTYear3.TotalProduct
            If nutrient = "Mg" And Year = 4 Then total = total + item.Mg.VRTYear4.TotalProduct
            If nutrient = "pH" And Year = 1 Then total = total + item.pH.VRTYear1.TotalProduct
            If nutrient = "pH" And Year = 2 Then total = total + item.pH.VRTYear2.TotalProduct
            If nutrient = "pH" And Year = 3 Then total = total + item.pH.VRTYear3.TotalProduct
            If nutrient = "pH" And Year = 4 Then total = total + item.pH.VRTYear4.TotalProduct
        Next
        Return total
    End Function
#End Region

End Class
