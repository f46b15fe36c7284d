' Renders each page of a PDF file to its own PNG in the temp folder, at twice the page's width and
' height. Files are numbered from 1 after the given prefix.
Imports System
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Imaging
Imports Apitron.PDF.Controls
Imports Apitron.PDF.Rasterizer

Public Class PDFConvert


    Public Sub New()
    End Sub

    Public Sub ConvertPDFToPNGs(ByVal pdfFilename As String, prefix As String)
        Dim stream As BinaryReader = Nothing
        Dim viewer As New Apitron.PDF.Controls.PDFViewer()
        Try
            'open and load the document using file stream
            stream = New BinaryReader(File.Open(pdfFilename, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            'set document to viewer
            viewer.Document = New Document(stream.BaseStream, Nothing)

            'let's use standard settings
            Dim renderSettings As New Apitron.PDF.Rasterizer.Configuration.RenderingSettings()
            Dim i As Integer
            i = 1
            For Each p As Apitron.PDF.Rasterizer.Page In viewer.Document.Pages
                ' Doubling both sides gives four times the pixels; a page 612 wide and 792 high
                ' renders as a 1224 x 1584 bitmap.
                Dim img As Bitmap = p.Render(p.Width * 2, p.Height * 2, renderSettings, Nothing)
                ' The parts are joined with no separator, so prefix "map" gives map1.png, map2.png
                ' and so on.
                img.Save(FileHelper.TempFolder & prefix & i.ToString & ".png")
                img.Dispose()

                i = i + 1
            Next p

        Catch ex As Exception
        Finally
            ' This runs whether or not rendering failed, so the file handle and viewer are
            ' released either way. Pages rendered before an error keep their PNGs.
            If stream IsNot Nothing Then
                stream.Close()
                stream.Dispose()
            End If
            viewer.Dispose()
        End Try
    End Sub


End Class
