''' <summary>
''' A list of colours for map legends, read back by index, and conversions between colours and
''' hex text.
''' </summary>
Public Class ColourHelper

    Private Colours As List(Of Color)

    Public Sub New()
        NewListOfColor()
    End Sub

    ''' <summary>
    ''' Distinct colours for rates in order of first appearance, black first for a zero rate.
    ''' </summary>
    Public Sub NewListOfColor()
        Colours = New List(Of Color) From {Color.Black, Color.Red, Color.Orange, Color.Yellow, Color.YellowGreen, Color.Green, Color.Cyan, Color.DodgerBlue,
                                           Color.Blue, Color.Navy, Color.Purple, Color.Magenta, Color.Pink, Color.SaddleBrown, Color.Olive, Color.Maroon}
    End Sub

    ''' <summary>
    ''' Black, then numColours shades of blue from light to dark: index 0 is no product and
    ''' index numColours the highest rate.
    ''' </summary>
    Public Sub NewListOfColorGradiantBlue(ByVal numColours As Integer)
        NewListOfColorGradiantBlueWithoutBlack(numColours)
        Colours.Insert(0, Color.Black)
    End Sub

    ''' <summary>
    ''' numColours shades of blue from light (index 0) to dark.
    ''' </summary>
    Public Sub NewListOfColorGradiantBlueWithoutBlack(ByVal numColours As Integer)
        Colours = New List(Of Color)
        For i As Integer = 0 To numColours - 1
            Dim f As Double = If(numColours = 1, 0, i / (numColours - 1))
            Colours.Add(Color.FromArgb(CInt(190 * (1 - f)), CInt(215 * (1 - f)), CInt(255 - 127 * f)))
        Next
    End Sub

    ''' <summary>
    ''' Indexes past the end of the list start again from its first colour.
    ''' </summary>
    Public Function GetColor(ByVal index As Integer) As Color
        Return Colours(index Mod Colours.Count)
    End Function

    ''' <summary>
    ''' "#RRGGBB", as ColorTranslator.FromHtml reads it.
    ''' </summary>
    Public Shared Function ColorToHexString(ByVal colour As Color) As String
        Return String.Format("#{0:X2}{1:X2}{2:X2}", colour.R, colour.G, colour.B)
    End Function

    ''' <summary>
    ''' Reads "AARRGGBB" or "RRGGBB" (opaque), with or without a leading "#".
    ''' </summary>
    Public Shared Function HexStringToARGB(ByVal hex As String) As Color
        hex = hex.TrimStart("#"c)
        If hex.Length = 6 Then hex = "FF" & hex
        Return Color.FromArgb(Convert.ToInt32(hex, 16))
    End Function

End Class
