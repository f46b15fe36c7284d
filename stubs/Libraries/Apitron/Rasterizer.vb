' Stand-in for the Apitron.PDF.Rasterizer library, which no registry serves here. Only what the
' program calls: page sizes are read with PDFsharp, and pages are drawn by Debian's pdftoppm
' (poppler-utils), which must be on the PATH.
Imports System.Diagnostics
Imports System.Drawing
Imports System.IO
Imports System.Threading.Tasks
Imports PdfSharp.Pdf.IO

Namespace Apitron.PDF.Rasterizer

    ''' <summary>
    ''' A PDF read from a stream; the stream is read to its end at once.
    ''' </summary>
    Public Class Document
        Public ReadOnly Property Pages As New List(Of Page)

        Public Sub New(stream As Stream, Optional options As Object = Nothing)
            Dim data As New MemoryStream()
            stream.CopyTo(data)
            Dim bytes = data.ToArray()
            Using pdf = PdfReader.Open(New MemoryStream(bytes), PdfDocumentOpenMode.Import)
                For i = 0 To pdf.PageCount - 1
                    Pages.Add(New Page(bytes, i + 1, pdf.Pages(i).Width.Point, pdf.Pages(i).Height.Point))
                Next
            End Using
        End Sub
    End Class

    Public Class Page
        Private ReadOnly pdfData As Byte()
        Private ReadOnly number As Integer

        ''' <summary>The page's size in points.</summary>
        Public ReadOnly Property Width As Double
        Public ReadOnly Property Height As Double

        Friend Sub New(pdfData As Byte(), number As Integer, width As Double, height As Double)
            Me.pdfData = pdfData
            Me.number = number
            Me.Width = width
            Me.Height = height
        End Sub

        ''' <summary>
        ''' Draws the page into a new bitmap of the given size in pixels. A failed run throws.
        ''' </summary>
        Public Function Render(width As Integer, height As Integer, settings As Configuration.RenderingSettings, Optional state As Object = Nothing) As Bitmap
            Dim start As New ProcessStartInfo("pdftoppm", String.Format("-f {0} -l {0} -png -singlefile -scale-to-x {1} -scale-to-y {2} -", number, width, height)) With {
                .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True, .RedirectStandardError = True}
            Using process = System.Diagnostics.Process.Start(start)
                Dim png As New MemoryStream()
                Dim reading = Task.Run(Sub() process.StandardOutput.BaseStream.CopyTo(png))
                Dim errors = process.StandardError.ReadToEndAsync()
                process.StandardInput.BaseStream.Write(pdfData, 0, pdfData.Length)
                process.StandardInput.Close()
                reading.Wait()
                process.WaitForExit()
                If process.ExitCode <> 0 Then Throw New InvalidOperationException("pdftoppm failed: " & errors.Result)
                png.Position = 0
                Using image = System.Drawing.Image.FromStream(png)
                    Return New Bitmap(image)
                End Using
            End Using
        End Function
    End Class

End Namespace

Namespace Apitron.PDF.Rasterizer.Configuration

    ''' <summary>
    ''' Rendering options; the program uses the defaults, so there are none to set.
    ''' </summary>
    Public Class RenderingSettings
    End Class

End Namespace
