' Stand-in for the Apitron.PDF.Controls viewer control, which no registry serves here: a plain
' scrolling panel that shows the document's pages as images, one under another.
Imports System.Drawing
Imports System.Windows.Forms
Imports Apitron.PDF.Rasterizer

Namespace Apitron.PDF.Controls

    Public Class PDFViewer
        Inherits UserControl

        Private _document As Document

        Public Property ShowToolbar As Boolean
        Public Property SearchHighlightColor As Color

        Public Sub New()
            AutoScroll = True
        End Sub

        ''' <summary>
        ''' The pages are drawn once the control has a window, so a viewer that is never shown
        ''' draws none.
        ''' </summary>
        Public Property Document As Document
            Get
                Return _document
            End Get
            Set(value As Document)
                _document = value
                If IsHandleCreated Then ShowPages()
            End Set
        End Property

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            ShowPages()
        End Sub

        Private Sub ShowPages()
            For Each shown In Controls.OfType(Of PictureBox)().ToList()
                shown.Image.Dispose()
                shown.Dispose()
            Next
            If _document Is Nothing Then Return
            Dim top = 0
            For Each page In _document.Pages
                Dim picture As New PictureBox With {
                    .Image = page.Render(CInt(page.Width), CInt(page.Height), New Configuration.RenderingSettings()),
                    .SizeMode = PictureBoxSizeMode.AutoSize, .Location = New Point(0, top + AutoScrollPosition.Y)}
                Controls.Add(picture)
                top += picture.Height + 8
            Next
        End Sub
    End Class

End Namespace
