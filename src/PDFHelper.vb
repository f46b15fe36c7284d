' Shared drawing routines for report pages on a C1PdfDocument: centred captions, colour-keyed
' legends, a logo and the frame that splits a page into map and text areas. Legends get their
' colours in one of two ways. Some look up a ColorRanges entry by name and list its ranges from
' the last to the first. Others build a SnapshotLegend from a local file and list its colours in
' file order. Each legend row is a filled, outlined swatch with text to its right. Standard rows
' step 12 units with 10-point text, and the Small variants step 7 units with 6-point text.
Imports System.Drawing.Text
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers

Public Class PDFHelper

    ''' <summary>
    ''' Measures the text wrapped at 500 units, then centres a box of that size on PageWidth / 2 at
    ''' YPos, with 10 extra units of height. For example, PageWidth 600 and a measured width of 120
    ''' give a box from x 240 to 360. The StringFormat then centres the text inside the box both
    ''' ways.
    ''' </summary>
    Public Shared Sub DrawCenterText(mypdf As C1.C1Pdf.C1PdfDocument, TextHeight As Integer, TextColor As Color, Text As String, YPos As Integer, FontName As String, PageWidth As Int16)
        Dim center As New StringFormat()
        center.Alignment = StringAlignment.Center
        center.LineAlignment = StringAlignment.Center
        Using textFont As New Font(FontName, TextHeight, FontStyle.Regular, GraphicsUnit.Point), textBrush As New SolidBrush(TextColor)
            Dim MysizeF As SizeF = mypdf.MeasureString(Text, textFont, 500.0F)
            mypdf.DrawString(Text, textFont, textBrush, New RectangleF(PageWidth / 2 - (MysizeF.Width / 2), YPos, MysizeF.Width, MysizeF.Height + 10), 0, center)
        End Using
    End Sub

    ''' <summary>
    ''' Subtracts half the measured width from position.X and keeps position.Y as given; for
    ''' example, x 300 and a width of 80 give x 260. The caller supplies the font and brush, and
    ''' they are not disposed here.
    ''' </summary>
    Public Shared Sub DrawCenteredText(mypdf As C1.C1Pdf.C1PdfDocument, font As Font, textBrush As SolidBrush, Text As String, position As Point)
        Dim center As New StringFormat()
        center.Alignment = StringAlignment.Center
        center.LineAlignment = StringAlignment.Center
        Dim MysizeF As SizeF = mypdf.MeasureString(Text, font)
        mypdf.DrawString(Text, font, textBrush, New Point(position.X - MysizeF.Width / 2, position.Y), center)
    End Sub

    ''' <summary>
    ''' Draws a bold "Legend" heading, then the pH ranges from the highest index down. The rows
    ''' start 15 units below the heading and are 12 units apart.
    ''' </summary>
    Public Shared Sub DrawpHLegend(mypdf As C1.C1Pdf.C1PdfDocument, startX As Int32, startY As Integer)
        mypdf.DrawString("Legend", New Font("Arial", 10, FontStyle.Bold), New SolidBrush(Color.Black), New Point(startX + 30, startY))

        ' When no range is named "pH", -1 comes back and only the heading is drawn.
        Dim index As Int16 = ColorRanges.FindColorRangeByName("pH")
        If index <> -1 Then
            startY = startY + 15
            Dim i As Integer
            For i = ColorRanges.ColorRangeList(index).IndicyValues.Count - 1 To 0 Step -1
                Dim myRect As Rectangle = New Rectangle(startX, startY, 10, 10)
                mypdf.FillRectangle(New SolidBrush(ColorRanges.ColorRangeList(index).IndicyValues(i).RangeColor), myRect)
                mypdf.DrawRectangle(New Pen(Color.Black), myRect)
                Dim rangeText As String = ""
                ' The first range is open-ended below, and its boundary is taken from the next
                ' range's lower value, so this branch needs at least two ranges. If range 1 starts
                ' at 5.5, the label reads "< 5.5". Values are rounded to NumDecimals and then
                ' shown with exactly one decimal place.
                If i = 0 Then
                    rangeText = "< " & Math.Round(ColorRanges.ColorRangeList(index).IndicyValues(i + 1).LowerValue, ColorRanges.ColorRangeList(index).NumDecimals).ToString("0.0")
                Else
                    ' The last range is open-ended above and shows only its lower value followed
                    ' by " > ".
                    If i = ColorRanges.ColorRangeList(index).IndicyValues.Count - 1 Then
                        rangeText = Math.Round(ColorRanges.ColorRangeList(index).IndicyValues(i).LowerValue, ColorRanges.ColorRangeList(index).NumDecimals).ToString("0.0") & " > "
                    Else
                        ' The upper value gets default formatting, unlike the lower one. A range
                        ' from 6.5 to 7 therefore reads "6.5 - 7".
                        rangeText = Math.Round(ColorRanges.ColorRangeList(index).IndicyValues(i).LowerValue, ColorRanges.ColorRangeList(index).NumDecimals).ToString("0.0") & " - " & Math.Round(ColorRanges.ColorRangeList(index).IndicyValues(i).UpperValue, ColorRanges.ColorRangeList(index).NumDecimals).ToString
                    End If
                End If
                mypdf.DrawString(rangeText, New Font("Arial", 10), New SolidBrush(Color.Black), New Point(startX + 30, startY))
                startY = startY + 12
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Draws a row only for colours whose entry in indexValues exists and is non-empty. Skipped
    ''' entries still advance the position, so each colour keeps its fixed slot. For example, {"A",
    ''' "", "C"} draws rows at startY and startY + 24, leaving a gap at +12. A Nothing file name
    ''' draws nothing.
    ''' </summary>
    Public Shared Sub DrawNutrientLegendIndexOnly(mypdf As C1.C1Pdf.C1PdfDocument, startX As Int32, startY As Integer, nutrientFilename As String, indexValues As List(Of String))
        If nutrientFilename IsNot Nothing Then
            Dim legend As New SnapshotLegend(FileHelper.BuildLocalFilename(nutrientFilename))
            Dim myPos As Integer = startY
            For i = 0 To legend.colors.Count - 1
                Dim myRect As Rectangle = New Rectangle(startX, myPos, 20, 10)
                ' AndAlso stops the test before indexing when indexValues is shorter than the
                ' colour list.
                If i < indexValues.Count AndAlso indexValues(i) <> "" Then
                    mypdf.FillRectangle(New SolidBrush(legend.colors(i)), myRect)
                    mypdf.DrawRectangle(New Pen(Color.DarkGray), myRect)
                    mypdf.DrawString("Index " & indexValues(i), New Font("Arial", 10), New SolidBrush(Color.Black), New Point(startX + 40, myPos))
                End If
                myPos = myPos + 12
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Overload that takes its swatches and labels from the named ColorRanges entry instead of a
    ''' file, from the last range to the first. The file name only gates the drawing: Nothing draws
    ''' nothing.
    ''' </summary>
    Public Shared Sub DrawNutrientLegendIndexOnly(mypdf As C1.C1Pdf.C1PdfDocument, startX As Int32, startY As Integer, nutrientFilename As String, nutrient As String)
        If nutrientFilename IsNot Nothing Then
            ' The result is used as an index without a -1 check, so the nutrient name must exist
            ' in ColorRanges.
            Dim index As Int16 = ColorRanges.FindColorRangeByName(nutrient)
            Dim myPos As Integer = startY
            Dim i As Integer
            For i = ColorRanges.ColorRangeList(index).IndicyValues.Count - 1 To 0 Step -1
                Dim myRect As Rectangle = New Rectangle(startX, myPos, 20, 10)
                Dim legend As IndicyType = ColorRanges.ColorRangeList(index).IndicyValues(i)

                mypdf.FillRectangle(New SolidBrush(legend.RangeColor), myRect)
                mypdf.DrawRectangle(New Pen(Color.DarkGray), myRect)
                mypdf.DrawString("Index " & legend.Text, New Font("Arial", 10), New SolidBrush(Color.Black), New Point(startX + 40, myPos))
                myPos = myPos + 12
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Shows each range's own Text with no "Index " prefix, 25 units from the swatch's left edge
    ''' instead of 40. It has no file-name gate, and the nutrient must exist in ColorRanges.
    ''' </summary>
    Public Shared Sub DrawNutrientTextOnly(mypdf As C1.C1Pdf.C1PdfDocument, startX As Int32, startY As Integer, nutrient As String)
        Dim index As Int16 = ColorRanges.FindColorRangeByName(nutrient)
        Dim myPos As Integer = startY
        Dim i As Integer
        For i = ColorRanges.ColorRangeList(index).IndicyValues.Count - 1 To 0 Step -1
            Dim myRect As Rectangle = New Rectangle(startX, myPos, 20, 10)
            Dim legend As IndicyType = ColorRanges.ColorRangeList(index).IndicyValues(i)

            mypdf.FillRectangle(New SolidBrush(legend.RangeColor), myRect)
            mypdf.DrawRectangle(New Pen(Color.DarkGray), myRect)
            mypdf.DrawString(legend.Text, New Font("Arial", 10), New SolidBrush(Color.Black), New Point(startX + 25, myPos))
            myPos = myPos + 12
        Next i
    End Sub

    ''' <summary>
    ''' Labels each range with its numeric bounds, highest range first, each rounded to the entry's
    ''' NumDecimals.
    ''' </summary>
    Public Shared Sub DrawNutrientRange(mypdf As C1.C1Pdf.C1PdfDocument, startX As Int32, startY As Integer, nutrient As String)
        Dim index As Int16 = ColorRanges.FindColorRangeByName(nutrient)
        Dim myPos As Integer = startY
        Dim i As Integer
        For i = ColorRanges.ColorRangeList(index).IndicyValues.Count - 1 To 0 Step -1
            Dim myRect As Rectangle = New Rectangle(startX, myPos, 20, 10)
            Dim legend As IndicyType = ColorRanges.ColorRangeList(index).IndicyValues(i)
            ' Builds the number format with one zero per decimal place; NumDecimals 2 gives
            ' "0.00", so 3.1 shows as "3.10".
            Dim format As String = "0." & StrDup(ColorRanges.ColorRangeList(index).NumDecimals, "0")
            Dim minText As String = Math.Round(legend.LowerValue, ColorRanges.ColorRangeList(index).NumDecimals).ToString(format)
            Dim maxText As String = Math.Round(legend.UpperValue, ColorRanges.ColorRangeList(index).NumDecimals).ToString(format)

            Dim label
            ' The top range is drawn first and labelled "> min" because it has no upper bound.
            ' Every other range reads "min - max", for example "1.50 - 3.00".
            If i = ColorRanges.ColorRangeList(index).IndicyValues.Count - 1 Then
                label = "> " & minText
            Else
                label = minText & " - " & maxText
            End If

            mypdf.FillRectangle(New SolidBrush(legend.RangeColor), myRect)
            mypdf.DrawRectangle(New Pen(Color.DarkGray), myRect)
            mypdf.DrawString(label, New Font("Arial", 10), New SolidBrush(Color.Black), New Point(startX + 25, myPos))
            myPos = myPos + 12
        Next i
    End Sub

    ''' <summary>
    ''' Compact form of the file-based index legend. It uses 7-unit rows and 6-point text drawn one
    ''' unit above the row, with the label 30 units from the swatch edge. Unlike the full-size
    ''' overload, it does not check the file name for Nothing.
    ''' </summary>
    Public Shared Sub DrawNutrientLegendIndexOnlySmall(mypdf As C1.C1Pdf.C1PdfDocument, startX As Int32, startY As Integer, nutrientFilename As String, indexValues As List(Of String))
        Dim legend As New SnapshotLegend(FileHelper.BuildLocalFilename(nutrientFilename))

        Dim myPos As Integer = startY
        For i = 0 To legend.colors.Count - 1
            Dim myRect As Rectangle = New Rectangle(startX, myPos, 20, 7)
            ' Empty or missing index entries leave a blank 7-unit slot, so rows stay aligned with
            ' the file's colour order.
            If i < indexValues.Count AndAlso indexValues(i) <> "" Then
                mypdf.FillRectangle(New SolidBrush(legend.colors(i)), myRect)
                mypdf.DrawRectangle(New Pen(Color.DarkGray), myRect)
                mypdf.DrawString("Index " & indexValues(i), New Font("Arial", 6), New SolidBrush(Color.Black), New Point(startX + 30, myPos - 1))
            End If
            myPos = myPos + 7
        Next i

    End Sub

    ''' <summary>
    ''' Compact form of the name-based index legend. nutrientFilename is not read here, and the
    ''' nutrient name must exist in ColorRanges.
    ''' </summary>
    Public Shared Sub DrawNutrientLegendIndexOnlySmall(mypdf As C1.C1Pdf.C1PdfDocument, startX As Int32, startY As Integer, nutrientFilename As String, nutrient As String)
        Dim index As Int16 = ColorRanges.FindColorRangeByName(nutrient)

        Dim myPos As Integer = startY
        Dim i As Integer
        For i = ColorRanges.ColorRangeList(index).IndicyValues.Count - 1 To 0 Step -1
            Dim myRect As Rectangle = New Rectangle(startX, myPos, 20, 7)
            Dim legend As IndicyType = ColorRanges.ColorRangeList(index).IndicyValues(i)

            mypdf.FillRectangle(New SolidBrush(legend.RangeColor), myRect)
            mypdf.DrawRectangle(New Pen(Color.DarkGray), myRect)
            mypdf.DrawString("Index " & legend.Text, New Font("Arial", 6), New SolidBrush(Color.Black), New Point(startX + 30, myPos - 1))
            myPos = myPos + 7
        Next i
    End Sub

    ''' <summary>
    ''' One row per file colour, with its text plus " ppm". Where indexValues has a non-empty entry
    ''' at the same position, an "Index" label is added in a second column 120 units right of
    ''' startX. Unlike the index-only legends, every colour gets a row whether or not it has an
    ''' index.
    ''' </summary>
    Public Shared Sub DrawNutrientLegend(mypdf As C1.C1Pdf.C1PdfDocument, startX As Int32, startY As Integer, NutrientFilename As String, indexValues As List(Of String))
        Dim legend As New SnapshotLegend(FileHelper.BuildLocalFilename(NutrientFilename))

        Dim myPos As Integer = startY
        For i = 0 To legend.colors.Count - 1
            Dim myRect As Rectangle = New Rectangle(startX, myPos, 20, 10)
            mypdf.FillRectangle(New SolidBrush(legend.colors(i)), myRect)
            mypdf.DrawRectangle(New Pen(Color.DarkGray), myRect)
            mypdf.DrawString(legend.text(i) & " ppm", New Font("Arial", 10), New SolidBrush(Color.Black), New Point(startX + 40, myPos))
            ' indexValues may be shorter than the colour list; colours past its end simply get no
            ' index column.
            If i < indexValues.Count AndAlso indexValues(i) <> "" Then
                mypdf.DrawString("Index " & indexValues(i), New Font("Arial", 10), New SolidBrush(Color.Black), New Point(startX + 120, myPos))
            End If
            myPos = myPos + 12
        Next i
    End Sub

    ''' <summary>
    ''' Compact version of DrawNutrientLegend. Rows are 7 units apart with 6-point text, and the
    ''' index column sits at startX + 80 instead of 120.
    ''' </summary>
    Public Shared Sub DrawNutrientLegendSmall(mypdf As C1.C1Pdf.C1PdfDocument, startX As Int32, startY As Integer, NutrientFilename As String, indexValues As List(Of String))
        Dim legend As New SnapshotLegend(FileHelper.BuildLocalFilename(NutrientFilename))

        Dim myPos As Integer = startY
        For i = 0 To legend.colors.Count - 1
            Dim myRect As Rectangle = New Rectangle(startX, myPos, 20, 7)
            mypdf.FillRectangle(New SolidBrush(legend.colors(i)), myRect)
            mypdf.DrawRectangle(New Pen(Color.DarkGray), myRect)
            mypdf.DrawString(legend.text(i) & " ppm", New Font("Arial", 6), New SolidBrush(Color.Black), New Point(startX + 30, myPos - 1))
            If i < indexValues.Count AndAlso indexValues(i) <> "" Then
                mypdf.DrawString("Index " & indexValues(i), New Font("Arial", 6), New SolidBrush(Color.Black), New Point(startX + 80, myPos - 1))
            End If
            myPos = myPos + 7
        Next i
    End Sub

    ''' <summary>
    ''' Overload that lists the snapshot file's colours and texts unchanged. It draws no heading and
    ''' does not look anything up in ColorRanges.
    ''' </summary>
    Public Shared Sub DrawpHLegend(mypdf As C1.C1Pdf.C1PdfDocument, startX As Int32, startY As Integer, pHFilename As String)
        Dim legend As New SnapshotLegend(FileHelper.BuildLocalFilename(pHFilename))
        Dim myPos As Integer = startY
        For i = 0 To legend.colors.Count - 1
            Dim myRect As Rectangle = New Rectangle(startX, myPos, 20, 10)
            mypdf.FillRectangle(New SolidBrush(legend.colors(i)), myRect)
            mypdf.DrawRectangle(New Pen(Color.DarkGray), myRect)
            Dim newText As String = legend.text(i)
            mypdf.DrawString(newText, New Font("Arial", 10), New SolidBrush(Color.Black), New Point(startX + 40, myPos))
            myPos = myPos + 12
        Next i
    End Sub

    ''' <summary>
    ''' Compact version of the file-based pH legend, with 7-unit rows and 6-point text.
    ''' </summary>
    Public Shared Sub DrawpHLegendSmall(mypdf As C1.C1Pdf.C1PdfDocument, startX As Int32, startY As Integer, pHFilename As String)
        Dim legend As New SnapshotLegend(FileHelper.BuildLocalFilename(pHFilename))
        Dim myPos As Integer = startY
        For i = 0 To legend.colors.Count - 1
            Dim myRect As Rectangle = New Rectangle(startX, myPos, 20, 7)
            mypdf.FillRectangle(New SolidBrush(legend.colors(i)), myRect)
            mypdf.DrawRectangle(New Pen(Color.DarkGray), myRect)
            Dim newText As String = legend.text(i)
            mypdf.DrawString(newText, New Font("Arial", 6), New SolidBrush(Color.Black), New Point(startX + 30, myPos - 1))
            myPos = myPos + 7
        Next i
    End Sub

    ''' <summary>
    ''' Rate legend read from a file, with each text followed by " kg/Ha". The swatches are 10 x 10
    ''' squares outlined in black, and no heading is drawn.
    ''' </summary>
    Public Shared Sub DrawApplicationLegend(mypdf As C1.C1Pdf.C1PdfDocument, startX As Int32, startY As Integer, limeFilename As String)
        Dim legend As New SnapshotLegend(FileHelper.BuildLocalFilename(limeFilename))
        Dim myPos As Integer = startY
        For i = 0 To legend.colors.Count - 1
            Dim myRect As Rectangle = New Rectangle(startX, myPos, 10, 10)
            mypdf.FillRectangle(New SolidBrush(legend.colors(i)), myRect)
            mypdf.DrawRectangle(New Pen(Color.Black), myRect)
            Dim newText As String = legend.text(i)
            mypdf.DrawString(newText & " kg/Ha", New Font("Arial", 10), New SolidBrush(Color.Black), New Point(startX + 30, myPos))
            myPos = myPos + 12
        Next i
    End Sub

    ''' <summary>
    ''' Draws the same rows as DrawApplicationLegend, but under a bold "Legend" heading, with the
    ''' first row 15 units below it.
    ''' </summary>
    Public Shared Sub DrawLimeLegend(mypdf As C1.C1Pdf.C1PdfDocument, startX As Int32, startY As Integer, limeFilename As String)
        ' In VB a Nothing string compares equal to "", so both an empty and a missing name skip
        ' the whole legend.
        If limeFilename <> "" Then
            mypdf.DrawString("Legend", New Font("Arial", 10, FontStyle.Bold), New SolidBrush(Color.Black), New Point(startX + 30, startY))

            Dim legend As New SnapshotLegend(FileHelper.BuildLocalFilename(limeFilename))
            Dim myPos As Integer = startY + 15
            For i = 0 To legend.colors.Count - 1
                Dim myRect As Rectangle = New Rectangle(startX, myPos, 10, 10)
                mypdf.FillRectangle(New SolidBrush(legend.colors(i)), myRect)
                mypdf.DrawRectangle(New Pen(Color.Black), myRect)
                Dim newText As String = legend.text(i)
                mypdf.DrawString(newText & " kg/Ha", New Font("Arial", 10), New SolidBrush(Color.Black), New Point(startX + 30, myPos))
                myPos = myPos + 12
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Scales logo.png from the data folder into a 100 x 50 box at (20, 20) in the top-left corner.
    ''' If the file is missing or unreadable, the Bitmap constructor throws and the page is left
    ''' without a logo.
    ''' </summary>
    Public Shared Sub DrawLogo(mypdf As C1.C1Pdf.C1PdfDocument)
        Try
            Dim myMap As New Bitmap(FileHelper.DataFolder & "logo.png")
            If Not IsNothing(myMap) Then
                mypdf.DrawImage(myMap, New RectangleF(20, 20, 100, 50), ContentAlignment.TopLeft, C1.C1Pdf.ImageSizeModeEnum.Scale)
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Draws a frame whose top is at 2 × margin and whose bottom is at pageHeight − margin. A
    ''' divider sits one frame width below the top, so the region above it is square.
    ''' </summary>
    Public Shared Sub DrawMapAndTextLayout(doc As C1.C1Pdf.C1PdfDocument,
                                    pageWidth As Single,
                                    pageHeight As Single,
                                    margin As Single)
        ' Height pageHeight − 3 × margin ends the frame one margin above the page bottom. On a 600
        ' × 800 page with margin 20, the frame spans x 20 to 580 and y 40 to 780.
        doc.DrawRectangle(New Pen(Color.Black), margin, CSng(margin * 2), CSng(pageWidth - (margin * 2)), CSng(pageHeight - (margin * 3)))
        ' The divider's y equals the frame top plus the inner width. With the numbers above, that
        ' is 40 + 560 = 600.
        doc.DrawLine(New Pen(Color.Black), margin, CSng(margin * 2 + (pageWidth - (margin * 2))), CSng(pageWidth - margin), CSng(margin * 2 + (pageWidth - (margin * 2))))
    End Sub
    ''' <summary>
    ''' Same outer frame, plus a header divider across the upper part of the page. The lower divider
    ''' sits at margin + 40 + the inner width instead of 2 × margin + the inner width, so the two
    ''' layouts agree only when margin is 40.
    ''' </summary>
    Public Shared Sub DrawMapAndTextLayoutWithHeaderSection(doc As C1.C1Pdf.C1PdfDocument,
                             pageWidth As Single,
                             pageHeight As Single,
                             margin As Single)
        doc.DrawRectangle(New Pen(Color.Black), margin, CSng(margin * 2), CSng(pageWidth - (margin * 2)), CSng(pageHeight - (margin * 3)))
        ' On a 600 × 800 page with margin 20, this divider lands at 20 + 40 + 560 = 620.
        doc.DrawLine(New Pen(Color.Black), margin, CSng(margin + 40 + (pageWidth - (margin * 2))), CSng(pageWidth - margin), CSng(margin + 40 + (pageWidth - (margin * 2))))
        ' The header line is placed at 30% of the page width, measured down from the top. On a
        ' 600-wide page that is y 180, regardless of margin.
        doc.DrawLine(New Pen(Color.Black), margin, CSng(pageWidth * 0.3), CSng(pageWidth - margin), CSng(pageWidth * 0.3))
    End Sub
End Class
