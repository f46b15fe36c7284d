' Adds one PDF page for a nutrient and application year, holding a pre-rendered combined
' variable-rate map image, a centered title, a legend and a customer, farm, date and total block.
' AddCombinedApplicationMap computes the total product first and adds no page when it is zero. It
' draws onto doc and relies on images, firstPage, margin, pageWidth and pageHeight, none of which
' are passed in. AddCombinedApplicationMapHeadingText reads the customer and farm from
' CustomerStore, not from the caller's parameters.
Imports System.Data.SqlClient
Imports C1.C1Pdf
Imports Patchwork.Libraries
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Partial Public Class FarmReportBuilder


#Region "Application Maps"

    Private Shared Sub AddCombinedApplicationMap(summaryRecords() As BlackBoxCore.ReportingWS.FarmPKReportDTO, _
                                                 selectedCustomer As Customer, selectedFarm As Farm, nutrient As String, _
                                                 year As Int16)

        ' A zero total skips the whole page and leaves firstPage unchanged, so the next map still
        ' goes on the current page.
        Dim totalProduct As Object = CalcTotalProduct(summaryRecords, nutrient, year)
        If Not totalProduct = 0 Then
            ' The first map drawn reuses the document's current page; each later one starts a new
            ' page.
            If Not firstPage Then doc.NewPage()

            PDFHelper.DrawLogo(doc)

            ' The file name comes from nutrient and year, so nutrient "K" in year 2 loads
            ' combinedvrt_K_2.png from the temp folder.
            images.Add(New Bitmap(FileHelper.TempFolder & "combinedvrt_" & nutrient & "_" & year.ToString & ".png"))
            ' The map fills a square with sides of pageWidth minus two margins, with its top at
            ' twice the margin. With pageWidth 612 and margin 36, that is a 540 by 540 area at
            ' (36, 72).
            doc.DrawImage(images.Last, New RectangleF(margin, margin * 2, pageWidth - (margin * 2), pageWidth - (margin * 2)), ContentAlignment.TopLeft, ImageSizeModeEnum.Scale)

            PDFHelper.DrawMapAndTextLayout(doc, pageWidth, pageHeight, margin)

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' Get VRT product
            Dim nutrientTitle As String = ""
            ' Only the selected year's Filename is used. A nutrient other than P, K, Mg or pH, or
            ' a year outside 1 to 4, leaves both strings empty.
            Dim vrtProductNames As String = ""
            ' Only the first summary record supplies the product name and file name, so an empty
            ' array fails here.
            If nutrient = "P" Then
                nutrientTitle = summaryRecords.First.P.VRTProductName
                If year = 1 Then vrtProductNames = summaryRecords.First.P.VRTYear1.Filename
                If year = 2 Then vrtProductNames = summaryRecords.First.P.VRTYear2.Filename
                If year = 3 Then vrtProductNames = summaryRecords.First.P.VRTYear3.Filename
                If year = 4 Then vrtProductNames = summaryRecords.First.P.VRTYear4.Filename
            End If
            If nutrient = "K" Then
                nutrientTitle = summaryRecords.First.K.VRTProductName
                If year = 1 Then vrtProductNames = summaryRecords.First.K.VRTYear1.Filename
                If year = 2 Then vrtProductNames = summaryRecords.First.K.VRTYear2.Filename
                If year = 3 Then vrtProductNames = summaryRecords.First.K.VRTYear3.Filename
                If year = 4 Then vrtProductNames = summaryRecords.First.K.VRTYear4.Filename
            End If
            If nutrient = "Mg" Then
                nutrientTitle = summaryRecords.First.Mg.VRTProductName
                If year = 1 Then vrtProductNames = summaryRecords.First.Mg.VRTYear1.Filename
                If year = 2 Then vrtProductNames = summaryRecords.First.Mg.VRTYear2.Filename
                If year = 3 Then vrtProductNames = summaryRecords.First.Mg.VRTYear3.Filename
                If year = 4 Then vrtProductNames = summaryRecords.First.Mg.VRTYear4.Filename
            End If
            If nutrient = "pH" Then
                nutrientTitle = summaryRecords.First.pH.VRTProductName
                If year = 1 Then vrtProductNames = summaryRecords.First.pH.VRTYear1.Filename
                If year = 2 Then vrtProductNames = summaryRecords.First.pH.VRTYear2.Filename
                If year = 3 Then vrtProductNames = summaryRecords.First.pH.VRTYear3.Filename
                If year = 4 Then vrtProductNames = summaryRecords.First.pH.VRTYear4.Filename
            End If

            PDFHelper.DrawCenterText(doc, 18, Color.Black, nutrientTitle & " -  (Year " & year.ToString & ")", CInt(margin / 2), "Arial", CShort(pageWidth))

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            AddCombinedApplicationMapHeadingText(doc, pageWidth, pageHeight, margin, totalProduct)
            ' The legend starts 50 points below the bottom of the map square. With margin 36 and a
            ' 540-point square, its y is 36 + 10 + 40 + 540 = 626.
            PDFHelper.DrawApplicationLegend(doc, margin + 10, margin + 10 + 40 + (pageWidth - (margin * 2)), vrtProductNames)
            firstPage = False
        End If
    End Sub

    ''' <summary>
    ''' Draws four label and value rows to the right of the legend area, with each value in bold.
    ''' </summary>
    Private Shared Sub AddCombinedApplicationMapHeadingText(ByVal doc As C1.C1Pdf.C1PdfDocument, _
                                          ByVal pageWidth As Single, _
                                          ByVal pageHeight As Single, _
                                          ByVal margin As Single, _
                                          ByVal totalProduct As Single)

        Dim selectedCustomer As Customer = CustomerStore.GetState.selectedCustomer
        Dim selectedFarm As Farm = CustomerStore.GetState.selectedFarm

        ' Rows are 17 points apart, and values sit 80 points right of their labels. With margin
        ' 36, the labels start at x = 432.
        Dim offset As Integer = 17
        Dim x As Single = margin * 12
        ' This y is 10 points above the legend's y, so the text block lines up with the top of the
        ' legend.
        Dim y As Single = margin + 40 + (pageWidth - (margin * 2))
        Dim indent As Integer = 80

        Using regularFont As New System.Drawing.Font("Arial", 10, FontStyle.Regular), boldFont As New System.Drawing.Font("Arial", 10, FontStyle.Bold), blackBrush As New SolidBrush(Color.Black)
            doc.DrawString("Customer:", regularFont, blackBrush, New Point(x, y))
            doc.DrawString(selectedCustomer.CompanyName, boldFont, blackBrush, New Point(x + indent, y))
            doc.DrawString("Farm:", regularFont, blackBrush, New Point(x, y + offset))
            doc.DrawString(selectedFarm.Name, boldFont, blackBrush, New Point(x + indent, y + offset))
            doc.DrawString("Report Date:", regularFont, blackBrush, New Point(x, y + (offset * 2)))
            doc.DrawString((Now.ToShortDateString), boldFont, blackBrush, New Point(x + indent, y + (offset * 2)))
            doc.DrawString("Total:", regularFont, blackBrush, New Point(x, y + (offset * 3)))
            ' The total is divided by 1000, rounded to two decimals and given a T suffix, so 2500
            ' prints as 2.5T.
            doc.DrawString(Math.Round((totalProduct / 1000), 2).ToString & "T", boldFont, blackBrush, New Point(x + indent, y + (offset * 3)))
        End Using

    End Sub

#End Region

End Class
