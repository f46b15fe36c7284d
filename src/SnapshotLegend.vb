Imports System.Globalization
Imports System.IO

''' <summary>
''' The legend of a map: entry i shows colors(i) labelled text(i). values hold the rate or value of
''' each entry; a legend whose first colour stands for zero (no product) may hold one value fewer
''' than colours, and then values(i) belongs to colors(i + 1). Kept in a .leg file beside the map.
''' </summary>
Public Class SnapshotLegend

    Public colors As New List(Of Color)
    Public text As New List(Of String)
    Public values As New List(Of Double)

    ''' <summary>
    ''' Keep the entries in value order as they are added.
    ''' </summary>
    Private ReadOnly KeepSorted As Boolean

    Public Sub New(ByVal keepSortedByValue As Boolean)
        KeepSorted = keepSortedByValue
    End Sub

    ''' <summary>
    ''' The legend saved beside this map file.
    ''' </summary>
    Public Sub New(ByVal filename As String)
        ReadLegend(filename)
    End Sub

    Public Function LegendFileNameFromFilename(ByVal filename As String) As String
        Return Path.ChangeExtension(filename, "leg")
    End Function

    Public Sub ClearAll()
        colors.Clear()
        text.Clear()
        values.Clear()
    End Sub

    Public Sub AddNewTextAndColor(ByVal newText As String, ByVal newColour As Color)
        text.Add(newText)
        colors.Add(newColour)
    End Sub

    Public Sub AddNewTextValueAndColour(ByVal newText As String, ByVal newValue As Double, ByVal newColour As Color)
        text.Add(newText)
        values.Add(newValue)
        colors.Add(newColour)
        If KeepSorted Then SortTextValues()
    End Sub

    Public Function FindValue(ByVal value As Double) As Boolean
        Return values.Contains(value)
    End Function

    Public Function GetNumColours() As Integer
        Return colors.Count
    End Function

    ''' <summary>
    ''' "RRGGBB" of the entry holding this value, else of the entry with the highest value below
    ''' it; a value below every entry gets the first colour.
    ''' </summary>
    Public Function GetColourForValue(ByVal value As Double) As String
        Dim found As Integer = values.IndexOf(value)
        If found = -1 Then
            For i As Integer = 0 To values.Count - 1
                If values(i) <= value AndAlso (found = -1 OrElse values(i) > values(found)) Then found = i
            Next
        End If
        Dim colour As Color = colors(Math.Max(0, found + colors.Count - values.Count))
        Return String.Format("{0:X2}{1:X2}{2:X2}", colour.R, colour.G, colour.B)
    End Function

    ''' <summary>
    ''' Puts the valued entries in ascending value order; a leading zero entry without a value
    ''' stays first.
    ''' </summary>
    Public Sub SortTextValues()
        Dim first As Integer = colors.Count - values.Count
        Dim order As List(Of Integer) = Enumerable.Range(0, values.Count).OrderBy(Function(i) values(i)).ToList()
        Dim sortedColours As List(Of Color) = order.Select(Function(i) colors(first + i)).ToList()
        Dim sortedText As List(Of String) = order.Select(Function(i) text(first + i)).ToList()
        Dim sortedValues As List(Of Double) = order.Select(Function(i) values(i)).ToList()
        colors.RemoveRange(first, values.Count) : colors.AddRange(sortedColours)
        text.RemoveRange(first, values.Count) : text.AddRange(sortedText)
        values = sortedValues
    End Sub

    ''' <summary>
    ''' One line per entry: colour as AARRGGBB, value (blank for a leading zero entry) and text,
    ''' separated by tabs.
    ''' </summary>
    Public Sub WriteLegendFile(ByVal filename As String)
        Dim first As Integer = colors.Count - values.Count
        Dim lines As New List(Of String)
        For i As Integer = 0 To colors.Count - 1
            Dim value As String = If(i < first, "", values(i - first).ToString("R", CultureInfo.InvariantCulture))
            lines.Add(colors(i).ToArgb().ToString("X8") & vbTab & value & vbTab & text(i))
        Next
        File.WriteAllLines(LegendFileNameFromFilename(filename), lines)
    End Sub

    ''' <summary>
    ''' Replaces the entries with those of the legend beside filename; a map without a legend
    ''' leaves the legend empty.
    ''' </summary>
    Public Sub ReadLegend(ByVal filename As String)
        ClearAll()
        Dim legendFilename As String = LegendFileNameFromFilename(filename)
        If Not File.Exists(legendFilename) Then Return
        For Each line As String In File.ReadAllLines(legendFilename)
            Dim parts() As String = line.Split(CChar(vbTab))
            colors.Add(ColourHelper.HexStringToARGB(parts(0)))
            If parts(1) <> "" Then values.Add(Double.Parse(parts(1), CultureInfo.InvariantCulture))
            text.Add(parts(2))
        Next
    End Sub

End Class
