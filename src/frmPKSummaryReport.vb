''' <summary>
''' The selected farm's sampling summary records of the period as a PDF: a table of the pH records
''' and, unless pHOnly, a table of the P, K and Mg records. It is shown in the PDF viewer this form
''' extends, with its Save and Print buttons.
''' </summary>
Public Class frmPKSummaryReport
    Public CustomerName As String
    Public FarmName As String
    ''' <summary>
    ''' Records whose sample plan date lies within this many days before today; -1 for all.
    ''' </summary>
    Public DatePeriodInDays As Integer
    Public pHOnly As Boolean

    Private Shared ReadOnly tableFont As New Font("Arial", 8)
    Private Shared ReadOnly headerFont As New Font("Arial", 8, FontStyle.Bold)

    ''' <summary>
    ''' The report must exist before the viewer's Load handler opens it, so it is built before the
    ''' Load event is raised.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        Dim reportFilename As String = FileHelper.TempFolder & "SummaryReport.pdf"
        BuildPDF(reportFilename)
        Init(reportFilename, FarmName & "-SummaryReport.pdf")
        MyBase.OnLoad(e)
    End Sub

    Private Function InPeriod(ByVal samplePlanDate As Date) As Boolean
        Return DatePeriodInDays = -1 OrElse samplePlanDate >= Today.AddDays(-DatePeriodInDays)
    End Function

    Private Sub BuildPDF(ByVal reportFilename As String)
        Dim farmGuid As String = CustomerStore.GetState().selectedFarm.Guid
        Dim doc As New C1.C1Pdf.C1PdfDocument
        doc.PaperKind = Printing.PaperKind.A4
        doc.ViewerPreferences.FitWindow = True
        Dim pageWidth As Single = doc.PageRectangle.Width
        Dim margin As Single = pageWidth * 0.05

        PDFHelper.DrawLogo(doc)
        PDFHelper.DrawCenterText(doc, 18, Color.Black, FarmName & If(pHOnly, " - pH Summary Report", " - Summary Report"), margin, "Arial", pageWidth)
        Dim y As Single = margin * 2 + 10
        For Each line As String In {"Customer: " & CustomerName,
                                    "Period: " & If(DatePeriodInDays = -1, "All records", "Last " & DatePeriodInDays & " days"),
                                    "Report Date: " & Now.ToShortDateString}
            doc.DrawString(line, New Font("Arial", 10), Brushes.Black, New PointF(margin, y))
            y += 14
        Next

        Dim pHRows As New List(Of String())
        For Each record In BBCoreWSHelper.GetListOfPHSummaryRecordsForFarm(farmGuid).Where(Function(r) InPeriod(r.SamplePlanDate)).OrderBy(Function(r) r.FieldName).ThenBy(Function(r) r.SamplePlanDate)
            pHRows.Add({record.FieldName, record.SamplePlanDate.ToShortDateString, Math.Round(record.FieldSize, 3).ToString, Math.Round(record.MinpH, 2).ToString, Math.Round(record.MaxpH, 2).ToString,
                        Math.Round(record.AvpH, 2).ToString, record.LimeProductName, Math.Round((record.TotalLime + record.TotalLime2) / 1000, 3).ToString})
        Next
        y = DrawTable(doc, "pH", {"Field", "Sample Date", "Size (ha)", "Min pH", "Max pH", "Av pH", "Lime Product", "Lime (T)"},
                      {100, 60, 45, 40, 40, 40, 110, 50}, pHRows, y + 20, margin)

        If Not pHOnly Then
            Dim nutrientRows As New List(Of String())
            For Each record In BBCoreWSHelper.GetListOfPKMgSummaryRecordsForFarm(farmGuid).Where(Function(r) InPeriod(r.SamplePlanDate)).OrderBy(Function(r) r.FieldName).ThenBy(Function(r) r.SamplePlanDate)
                nutrientRows.Add({record.FieldName, record.SamplePlanDate.ToShortDateString, record.Nutrient, Math.Round(record.MinNutrient, 1).ToString, Math.Round(record.MaxNutrient, 1).ToString,
                                  Math.Round(record.AvNutrient, 1).ToString, record.ProductName, Math.Round(record.Total1).ToString, Math.Round(record.Total2).ToString,
                                  Math.Round(record.Total3).ToString, Math.Round(record.Total4).ToString})
            Next
            DrawTable(doc, "P, K and Mg", {"Field", "Sample Date", "Nutrient", "Min", "Max", "Av", "Product", "Yr 1 (kg)", "Yr 2 (kg)", "Yr 3 (kg)", "Yr 4 (kg)"},
                      {90, 55, 40, 35, 35, 35, 90, 38, 38, 38, 38}, nutrientRows, y + 20, margin)
        End If

        doc.Save(reportFilename)
    End Sub

    ''' <summary>
    ''' Draws the title, the header row and a row for each entry from y down, going on to a new page
    ''' (header repeated) at the bottom margin; returns the y below the last row.
    ''' </summary>
    Private Function DrawTable(doc As C1.C1Pdf.C1PdfDocument, title As String, headers As String(), widths As Single(), rows As List(Of String()), y As Single, margin As Single) As Single
        doc.DrawString(title, New Font("Arial", 12, FontStyle.Bold), Brushes.Black, New PointF(margin, y))
        y += 20
        DrawRow(doc, headers, widths, y, margin, headerFont)
        y += 14
        If rows.Count = 0 Then
            doc.DrawString("No records in this period", tableFont, Brushes.Black, New PointF(margin, y))
            Return y + 12
        End If
        For Each row As String() In rows
            If y > doc.PageRectangle.Height - margin - 12 Then
                doc.NewPage()
                y = margin
                DrawRow(doc, headers, widths, y, margin, headerFont)
                y += 14
            End If
            DrawRow(doc, row, widths, y, margin, tableFont)
            y += 12
        Next
        Return y
    End Function

    ''' <summary>
    ''' One line of cells, each cut to its column's width; a header row is underlined.
    ''' </summary>
    Private Sub DrawRow(doc As C1.C1Pdf.C1PdfDocument, cells As String(), widths As Single(), y As Single, margin As Single, font As Font)
        Dim x As Single = margin
        For i = 0 To cells.Length - 1
            doc.DrawString(If(cells(i), ""), font, Brushes.Black, New RectangleF(x, y, widths(i) - 3, 12), 0, New StringFormat())
            x += widths(i)
        Next
        If font Is headerFont Then doc.DrawLine(Pens.Black, margin, y + 12, x, y + 12)
    End Sub

End Class
