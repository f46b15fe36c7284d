' Stand-in for ComponentOne's C1.C1Pdf library, which no registry serves here. Only what the
' program calls, handed on to PDFsharp, which writes the PDF. Units are points, origin top-left.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf

Namespace C1.C1Pdf

    Public Enum ImageQualityEnum
        High
        Highest
    End Enum

    Public Enum ImageSizeModeEnum
        ''' <summary>Keeps the image's aspect ratio inside the rectangle.</summary>
        Scale
    End Enum

    Public Enum PageModeEnum
        Automatic
        None
        UseNone
    End Enum

    Public Enum PageLayoutEnum
        SinglePage = PdfPageLayout.SinglePage
    End Enum

    ''' <summary>
    ''' How a viewer first shows the document; set straight onto the PDFsharp document.
    ''' </summary>
    Public Class ViewerPreferences
        Private ReadOnly pdf As PdfDocument
        Private _pageMode As PageModeEnum = PageModeEnum.Automatic
        Private _pageLayout As PageLayoutEnum

        Friend Sub New(pdf As PdfDocument)
            Me.pdf = pdf
        End Sub

        Public Property FitWindow As Boolean
            Get
                Return pdf.ViewerPreferences.FitWindow
            End Get
            Set(value As Boolean)
                pdf.ViewerPreferences.FitWindow = value
            End Set
        End Property

        ''' <summary>
        ''' Automatic leaves it to the viewer; None and UseNone show no side panel.
        ''' </summary>
        Public Property PageMode As PageModeEnum
            Get
                Return _pageMode
            End Get
            Set(value As PageModeEnum)
                _pageMode = value
                If value <> PageModeEnum.Automatic Then pdf.PageMode = PdfPageMode.UseNone
            End Set
        End Property

        Public Property PageLayout As PageLayoutEnum
            Get
                Return _pageLayout
            End Get
            Set(value As PageLayoutEnum)
                _pageLayout = value
                pdf.PageLayout = CType(value, PdfPageLayout)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A PDF drawn page by page. A new document already has one page (Letter, portrait); the
    ''' paper settings apply to the page in hand until something is drawn on it, and to new pages.
    ''' </summary>
    Public Class C1PdfDocument
        Implements IDisposable

        Private ReadOnly pdf As New PdfDocument
        Private page As PdfPage
        Private gfx As XGraphics
        Private _paperKind As PaperKind = PaperKind.Letter
        Private _landscape As Boolean

        Public Property ImageQuality As ImageQualityEnum = ImageQualityEnum.High
        Public ReadOnly Property ViewerPreferences As ViewerPreferences

        Shared Sub New()
            If GlobalFontSettings.FontResolver Is Nothing Then GlobalFontSettings.FontResolver = New PdfFontResolver()
        End Sub

        Public Sub New()
            ViewerPreferences = New ViewerPreferences(pdf)
            NewPage()
        End Sub

        Public Property PaperKind As PaperKind
            Get
                Return _paperKind
            End Get
            Set(value As PaperKind)
                _paperKind = value
                SizePage()
            End Set
        End Property

        Public Property Landscape As Boolean
            Get
                Return _landscape
            End Get
            Set(value As Boolean)
                _landscape = value
                SizePage()
            End Set
        End Property

        ''' <summary>
        ''' The page's size in points for the current paper settings (A4 is 595 by 842).
        ''' </summary>
        Public ReadOnly Property PageRectangle As RectangleF
            Get
                Dim size = PageSizeConverter.ToSize(CType([Enum].Parse(GetType(PageSize), _paperKind.ToString()), PageSize))
                If _landscape Then Return New RectangleF(0, 0, CSng(size.Height), CSng(size.Width))
                Return New RectangleF(0, 0, CSng(size.Width), CSng(size.Height))
            End Get
        End Property

        ''' <summary>
        ''' Adds a page; drawing goes to it from now on.
        ''' </summary>
        Public Sub NewPage()
            EndPage()
            page = pdf.AddPage()
            SizePage()
        End Sub

        Private Sub SizePage()
            If gfx IsNot Nothing Then Return
            page.Width = XUnit.FromPoint(PageRectangle.Width)
            page.Height = XUnit.FromPoint(PageRectangle.Height)
        End Sub

        Private Sub EndPage()
            If gfx IsNot Nothing Then gfx.Dispose()
            gfx = Nothing
        End Sub

        Private Function Graphics() As XGraphics
            If gfx Is Nothing Then gfx = XGraphics.FromPdfPage(page)
            Return gfx
        End Function

        ''' <summary>
        ''' Draws text from a point: its top-left, or per the format's alignments (Center and
        ''' Center put the text's middle on the point).
        ''' </summary>
        Public Sub DrawString(text As String, font As Font, brush As Brush, point As PointF, Optional format As StringFormat = Nothing)
            Graphics().DrawString(text, ToXFont(font), ToXBrush(brush), New XRect(point.X, point.Y, 0, 0), ToXFormat(format))
        End Sub

        ''' <summary>
        ''' Draws the text from firstChar on, wrapped at spaces to the rectangle's width, as many
        ''' lines as fit its height, placed by the format's alignments. Returns the index of the
        ''' first character not drawn (the text's length when all of it was drawn).
        ''' </summary>
        Public Function DrawString(text As String, font As Font, brush As Brush, rect As RectangleF, firstChar As Integer, format As StringFormat) As Integer
            Dim xFont = ToXFont(font)
            Dim lineHeight = xFont.GetHeight()
            Dim lines = WrapLines(text.Substring(firstChar), xFont, rect.Width)
            Dim count = Math.Max(1, Math.Min(lines.Count, CInt(Math.Floor(rect.Height / lineHeight))))
            Dim xFormat = ToXFormat(format)
            Dim top = rect.Y + (rect.Height - count * lineHeight) * AlignmentFactor(xFormat.LineAlignment)
            Dim drawn = 0
            For i = 0 To count - 1
                Graphics().DrawString(lines(i), xFont, ToXBrush(brush), New XRect(rect.X, top + i * lineHeight, rect.Width, lineHeight), New XStringFormat With {.Alignment = xFormat.Alignment, .LineAlignment = XLineAlignment.Near})
                drawn += lines(i).Length + 1
            Next
            Return Math.Min(text.Length, firstChar + drawn)
        End Function

        Public Function MeasureString(text As String, font As Font) As SizeF
            Dim size = Graphics().MeasureString(text, ToXFont(font))
            Return New SizeF(CSng(size.Width), CSng(size.Height))
        End Function

        ''' <summary>
        ''' The size of the text wrapped at spaces to the given width.
        ''' </summary>
        Public Function MeasureString(text As String, font As Font, width As Single) As SizeF
            Dim xFont = ToXFont(font)
            Dim lines = WrapLines(text, xFont, width)
            Return New SizeF(CSng(lines.Max(Function(line) Graphics().MeasureString(line, xFont).Width)), CSng(lines.Count * xFont.GetHeight()))
        End Function

        ''' <summary>
        ''' Splits at single spaces, so joining the lines with spaces gives the text back.
        ''' </summary>
        Private Function WrapLines(text As String, font As XFont, width As Double) As List(Of String)
            Dim lines As New List(Of String)
            Dim current As String = Nothing
            For Each word In text.Split(" "c)
                Dim candidate = If(current Is Nothing, word, current & " " & word)
                If current IsNot Nothing AndAlso Graphics().MeasureString(candidate, font).Width > width Then
                    lines.Add(current)
                    current = word
                Else
                    current = candidate
                End If
            Next
            lines.Add(current)
            Return lines
        End Function

        Public Sub DrawLine(pen As Pen, point1 As PointF, point2 As PointF)
            Graphics().DrawLine(ToXPen(pen), point1.X, point1.Y, point2.X, point2.Y)
        End Sub

        Public Sub DrawLine(pen As Pen, x1 As Single, y1 As Single, x2 As Single, y2 As Single)
            Graphics().DrawLine(ToXPen(pen), x1, y1, x2, y2)
        End Sub

        Public Sub DrawRectangle(pen As Pen, rect As RectangleF)
            Graphics().DrawRectangle(ToXPen(pen), rect.X, rect.Y, rect.Width, rect.Height)
        End Sub

        Public Sub DrawRectangle(pen As Pen, x As Single, y As Single, width As Single, height As Single)
            Graphics().DrawRectangle(ToXPen(pen), x, y, width, height)
        End Sub

        Public Sub FillRectangle(brush As Brush, rect As RectangleF)
            Graphics().DrawRectangle(ToXBrush(brush), rect.X, rect.Y, rect.Width, rect.Height)
        End Sub

        ''' <summary>
        ''' Stretches the image over the rectangle.
        ''' </summary>
        Public Sub DrawImage(image As Image, rect As RectangleF)
            Graphics().DrawImage(ToXImage(image), rect.X, rect.Y, rect.Width, rect.Height)
        End Sub

        ''' <summary>
        ''' Scales the image to the largest size that keeps its aspect ratio inside the
        ''' rectangle, placed by the alignment.
        ''' </summary>
        Public Sub DrawImage(image As Image, rect As RectangleF, align As ContentAlignment, mode As ImageSizeModeEnum)
            Dim ratio = Math.Min(rect.Width / image.Width, rect.Height / image.Height)
            Dim width = image.Width * ratio, height = image.Height * ratio
            Dim across = If((align And (ContentAlignment.TopCenter Or ContentAlignment.MiddleCenter Or ContentAlignment.BottomCenter)) <> 0, 0.5, If((align And (ContentAlignment.TopRight Or ContentAlignment.MiddleRight Or ContentAlignment.BottomRight)) <> 0, 1, 0))
            Dim down = If((align And (ContentAlignment.MiddleLeft Or ContentAlignment.MiddleCenter Or ContentAlignment.MiddleRight)) <> 0, 0.5, If((align And (ContentAlignment.BottomLeft Or ContentAlignment.BottomCenter Or ContentAlignment.BottomRight)) <> 0, 1, 0))
            Graphics().DrawImage(ToXImage(image), rect.X + (rect.Width - width) * across, rect.Y + (rect.Height - height) * down, width, height)
        End Sub

        ''' <summary>
        ''' Writes the PDF; a file in use throws.
        ''' </summary>
        Public Sub Save(filename As String)
            EndPage()
            pdf.Save(filename)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            EndPage()
            pdf.Dispose()
        End Sub

        Private Shared Function ToXFont(font As Font) As XFont
            Return New XFont(font.Name, font.SizeInPoints, CType(font.Style, XFontStyleEx))
        End Function

        Private Shared Function ToXBrush(brush As Brush) As XBrush
            Dim solid = TryCast(brush, SolidBrush)
            Return If(solid Is Nothing, XBrushes.Black, New XSolidBrush(XColor.FromArgb(solid.Color.ToArgb())))
        End Function

        Private Shared Function ToXPen(pen As Pen) As XPen
            Return New XPen(XColor.FromArgb(pen.Color.ToArgb()), pen.Width)
        End Function

        Private Shared Function ToXFormat(format As StringFormat) As XStringFormat
            If format Is Nothing Then Return XStringFormats.TopLeft
            Return New XStringFormat With {.Alignment = CType(format.Alignment, XStringAlignment), .LineAlignment = CType(format.LineAlignment, XLineAlignment)}
        End Function

        ''' <summary>
        ''' Near 0, Center 0.5, Far 1: the share of the spare room that goes before the text.
        ''' </summary>
        Private Shared Function AlignmentFactor(alignment As XLineAlignment) As Double
            Return If(alignment = XLineAlignment.Center, 0.5, If(alignment = XLineAlignment.Far, 1, 0))
        End Function

        ''' <summary>
        ''' The image as PNG data; PDFsharp reads it from the stream.
        ''' </summary>
        Private Shared Function ToXImage(image As Image) As XImage
            Dim stream As New MemoryStream()
            image.Save(stream, Imaging.ImageFormat.Png)
            stream.Position = 0
            Return XImage.FromStream(stream)
        End Function
    End Class

End Namespace
