' Draws a small fertiliser table near the top right of a report page, summing product totals
' across the given records for one chosen application year. The function counts the nutrients
' enabled on the template to size the box, draws the grid onto the shared doc surface, then writes
' one row per enabled nutrient. Each row shows the year's summed total divided by 1000 beside the
' product name from the first record. It returns the number of data rows drawn.
Imports System.Drawing
Imports BlackBoxCore.ReportingWS
Imports GMap.NET

Partial Public Class FarmReportBuilder

    ''' <summary>
    ''' Throws if any nutrient is enabled and summaryRecords is empty, because First() is called for
    ''' each enabled row's product name.
    ''' </summary>
    Private Shared Function AddSampleResultsPageHeaderFertSummary(ByVal summaryRecords As BlackBoxCore.ReportingWS.FarmPKReportDTO(), ByVal template As FarmReportTemplate, ByVal Year As Int16) As Int16
        'count number of columns needed
        Dim numberOfColumns As Int16 = 0
        ' Each enabled nutrient adds one data row below the header, so numberOfColumns is really
        ' the data row count.
        If template.NutrientP Then numberOfColumns += 1
        If template.NutrientK Then numberOfColumns += 1
        If template.NutrientMg Then numberOfColumns += 1
        If template.NutrientpH Then numberOfColumns += 1

        'set row height
        Dim rowHeight As Integer = 18

        'ystart
        Dim yStart = margin + 40

        'xstart
        Dim xStart = pageWidth * 0.8 - margin
        ' The table ends exactly at the right margin, e.g. pageWidth 600 and margin 20 give xStart
        ' 460, width 120 and a right edge at 580.
        Dim tableWidth = pageWidth * 0.2

        ' One header row plus one row per nutrient, e.g. three nutrients give 18 * 4 = 72.
        Dim rectHeight As Integer = rowHeight * (numberOfColumns + 1)

        'draw background for header row
        doc.FillRectangle(backgroundBrush, New Rectangle(xStart, yStart, tableWidth, rowHeight))
        'draw background for right half
        doc.FillRectangle(backgroundBrush, New Rectangle(xStart + (tableWidth / 2), yStart, tableWidth / 2, rectHeight))
        'draw overall rectangle
        doc.DrawRectangle(blackPen, New Rectangle(xStart, yStart, tableWidth, rectHeight))

        'draw lines between each row 

        For i As Integer = 1 To numberOfColumns

            ' Line i sits below row i - 1, so i = 1 closes off the header row.
            doc.DrawLine(blackPen, New Point(xStart, yStart + (rowHeight * i)), New Point(xStart + tableWidth, yStart + (rowHeight * i)))
        Next

        'draw vertical divider halfway 
        doc.DrawLine(blackPen, New Point(xStart + (tableWidth * 0.5), yStart + rowHeight), New Point(xStart + (tableWidth * 0.5), yStart + (rowHeight * (numberOfColumns + 1))))

        Dim pTotal As Single = 0
        Dim kTotal As Single = 0
        Dim mgTotal As Single = 0
        Dim pHTotal As Single = 0

        For Each sample As FarmPKReportDTO In summaryRecords

            ' Only years 1 to 4 are summed; any other Year adds nothing, so every total prints as
            ' 0.00.
            If Year = 1 Then
                pTotal += sample.P.VRTYear1.TotalProduct
                kTotal += sample.K.VRTYear1.TotalProduct
                mgTotal += sample.Mg.VRTYear1.TotalProduct
                pHTotal += sample.pH.VRTYear1.TotalProduct
            End If
            If Year = 2 Then

                pTotal += sample.P.VRTYear2.TotalProduct
                kTotal += sample.K.VRTYear2.TotalProduct
                mgTotal += sample.Mg.VRTYear2.TotalProduct
                pHTotal += sample.pH.VRTYear2.TotalProduct

            End If
            If Year = 3 Then
                pTotal += sample.P.VRTYear3.TotalProduct
                kTotal += sample.K.VRTYear3.TotalProduct
                mgTotal += sample.Mg.VRTYear3.TotalProduct
                pHTotal += sample.pH.VRTYear3.TotalProduct
            End If
            If Year = 4 Then
                pTotal += sample.P.VRTYear4.TotalProduct
                kTotal += sample.K.VRTYear4.TotalProduct
                mgTotal += sample.Mg.VRTYear4.TotalProduct
                pHTotal += sample.pH.VRTYear4.TotalProduct
            End If
        Next

        doc.DrawString("Fertiliser Tonnages", smallArialFont, blackBrush, New Point(xStart + 3, yStart + 3))

        Dim row As Integer = 0

        If template.NutrientP Then
            row += 1
            ' P is always the first data row when enabled, so rowHeight here equals rowHeight *
            ' row.
            doc.DrawString((pTotal / 1000).ToString("0.00"), smallArialFont, blackBrush, New Point(xStart + 3, yStart + 3 + rowHeight))
            ' The product name comes from the first record only; names in other records are not
            ' read.
            doc.DrawString(summaryRecords.First().P.VRTProductName, smallArialFont, blackBrush, New Point(xStart + 3 + (tableWidth / 2), yStart + 3 + rowHeight))

        End If


        If template.NutrientK Then
            row += 1
            ' The running row counter lets disabled nutrients leave no gap, e.g. P off and K on
            ' puts K in row 1.
            doc.DrawString((kTotal / 1000).ToString("0.00"), smallArialFont, blackBrush, New Point(xStart + 3, yStart + 3 + (rowHeight * row)))
            doc.DrawString(summaryRecords.First().K.VRTProductName, smallArialFont, blackBrush, New Point(xStart + 3 + (tableWidth / 2), yStart + 3 + (rowHeight * row)))

        End If


        If template.NutrientMg Then
            row += 1
            doc.DrawString((mgTotal / 1000).ToString("0.00"), smallArialFont, blackBrush, New Point(xStart + 3, yStart + 3 + (rowHeight * row)))
            doc.DrawString(summaryRecords.First().Mg.VRTProductName, smallArialFont, blackBrush, New Point(xStart + 3 + (tableWidth / 2), yStart + 3 + (rowHeight * row)))
        End If


        If template.NutrientpH Then
            row += 1
            doc.DrawString((pHTotal / 1000).ToString("0.00"), smallArialFont, blackBrush, New Point(xStart + 3, yStart + 3 + (rowHeight * row)))
            doc.DrawString(summaryRecords.First().pH.VRTProductName, smallArialFont, blackBrush, New Point(xStart + 3 + (tableWidth / 2), yStart + 3 + (rowHeight * row)))
        End If

        ' The caller gets the data row count, which is zero when no nutrient is enabled and only
        ' the header is drawn.
        Return numberOfColumns

    End Function

End Class
