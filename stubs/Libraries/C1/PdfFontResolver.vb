' Stand-in for ComponentOne's C1.C1Pdf library: the fonts PDFsharp embeds. PDFsharp finds no
' system fonts on Linux by itself, so every family (the program asks for Arial) is served from
' Liberation Sans (Arial's metrics; Debian's fonts-liberation), else DejaVu Sans, else Windows'
' own Arial.
Imports System.IO
Imports PdfSharp.Fonts

Namespace C1.C1Pdf

    Friend Class PdfFontResolver
        Implements IFontResolver

        ''' <summary>
        ''' Font files to try for regular, bold, italic and bold italic.
        ''' </summary>
        Private Shared ReadOnly Candidates As String(,) = {
            {"liberation/LiberationSans-Regular.ttf", "dejavu/DejaVuSans.ttf", "arial.ttf"},
            {"liberation/LiberationSans-Bold.ttf", "dejavu/DejaVuSans-Bold.ttf", "arialbd.ttf"},
            {"liberation/LiberationSans-Italic.ttf", "dejavu/DejaVuSans-Oblique.ttf", "ariali.ttf"},
            {"liberation/LiberationSans-BoldItalic.ttf", "dejavu/DejaVuSans-BoldOblique.ttf", "arialbi.ttf"}}

        ''' <summary>
        ''' The face name is the path of the font file that serves it.
        ''' </summary>
        Public Function ResolveTypeface(familyName As String, bold As Boolean, italic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
            For k = 0 To Candidates.GetUpperBound(1)
                Dim name = Candidates(If(bold, 1, 0) + If(italic, 2, 0), k)
                Dim folder = If(name.Contains("/"), "/usr/share/fonts/truetype", Environment.GetFolderPath(Environment.SpecialFolder.Fonts))
                Dim fontPath = Path.Combine(folder, name)
                If File.Exists(fontPath) Then Return New FontResolverInfo(fontPath)
            Next
            Return Nothing
        End Function

        Public Function GetFont(faceName As String) As Byte() Implements IFontResolver.GetFont
            Return File.ReadAllBytes(faceName)
        End Function
    End Class

End Namespace
