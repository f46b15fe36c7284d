' Holds a shared list of named color ranges. Each range is an ordered set of bands that maps a
' numeric value to a six-digit hex RGB string. The list is filled in one of two ways: the Build
' methods each append one hard-coded range, or LoadColorRanges replaces the list from a line-based
' text file that SaveColorRanges writes in the same field order. GetColorForValue takes a list
' index, usually found with FindColorRangeByName, so an index stays valid only while the list is
' not reloaded or reordered. Every builder sets NumColors to its band count, and the save loop
' depends on that value.
Imports System.IO

Public Class ColorRanges

    ''' <summary>
    ''' Shared by every caller and every method here. Builders append to it, LoadColorRanges clears
    ''' and refills it, and nothing removes duplicate names.
    ''' </summary>
    Public Shared ColorRangeList As New List(Of ColorRangeType)

    ''' <summary>
    ''' Left-pads a hex color string with zeros to six characters, so "F00" becomes "000F00".
    ''' Strings of six or more characters come back unchanged, and a Nothing argument throws on
    ''' Length.
    ''' </summary>
    Private Shared Function CorrectColorString(color As String) As String
        If (color.Length < 6) Then
            Return StrDup(6 - color.Length, "0") & color
        Else
            Return color
        End If
    End Function


    ''' <summary>
    ''' Scans the bands of the range at colorindex in order and returns the color of the first band
    ''' containing value. It returns an empty string when no band matches, and an index outside the
    ''' list throws.
    ''' </summary>
    Public Shared Function GetColorForValue(colorindex As Long, value As Double) As String
        Dim ss As String = ""
        For i = 0 To ColorRangeList(colorindex).IndicyValues.Count - 1
            Dim lower As Double = ColorRangeList(colorindex).IndicyValues(i).LowerValue
            Dim upper As Double
            ' Only the last band uses its own UpperValue. Every other band ends where the next
            ' band's LowerValue starts, so the stored upper values of inner bands are ignored and
            ' gaps between them are absorbed. In BuildPRange's range, 9.5 falls in band 1 because
            ' it is at least 1 and below the next lower value, 10.
            If (i = ColorRangeList(colorindex).IndicyValues.Count - 1) Then
                upper = ColorRangeList(colorindex).IndicyValues(i).UpperValue
            Else
                upper = ColorRangeList(colorindex).IndicyValues(i + 1).LowerValue
            End If

            ' The lower bound is inclusive and the upper bound exclusive. In BuildPRange's range,
            ' 9999 itself matches no band and the function returns an empty string, as it does for
            ' values below the first LowerValue or for NaN.
            If value >= lower And value < upper Then
                ' Formats the band color as uppercase RRGGBB with no leading '#' and no alpha, the
                ' same form SaveColorRanges writes.
                ss = String.Format("{0:X2}{1:X2}{2:X2}", ColorRangeList(colorindex).IndicyValues(i).RangeColor.R, ColorRangeList(colorindex).IndicyValues(i).RangeColor.G, ColorRangeList(colorindex).IndicyValues(i).RangeColor.B)
                Return ss
            End If

        Next

        Return ss
    End Function


    Public Shared Sub BuildPRange()

        ' Appends and never replaces: calling a builder twice leaves two ranges with the same
        ' name, and FindColorRangeByName will return the first one.
        Dim range As New ColorRangeType
        range.Name = "P"
        range.UnitsText = ""
        range.NumDecimals = 0
        range.ColorRangeMethod = ColorRangeMethodType.STATIC_RANGE
        range.ShowMinMax = False
        range.ShowPercentageInResults = True
        range.UseTextColumn = False
        range.TextColumnName = ""
        ' Bands must be in ascending LowerValue order because GetColorForValue takes each band's
        ' end from the next entry. Here the first band effectively covers [0, 1) and the last [85,
        ' 9999).
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#000000"), 0, 0, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#FF0000"), 1, 9, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#880015"), 10, 12, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#FF7F27"), 13, 15, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#B97A57"), 16, 20, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#FFF200"), 21, 25, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#808000"), 26, 35, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#00FF00"), 36, 45, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#008000"), 46, 57, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#004000"), 58, 70, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#00FFFF"), 71, 84, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#0000FF"), 85, 9999, ""))
        ' NumColors must equal the band count because SaveColorRanges loops over NumColors rather
        ' than IndicyValues.Count.
        range.NumColors = range.IndicyValues.Count
        ColorRangeList.Add(range)

    End Sub


    Public Shared Sub BuildKRange()

        Dim range As New ColorRangeType
        range.Name = "K"
        range.UnitsText = ""
        range.NumDecimals = 0
        range.ColorRangeMethod = ColorRangeMethodType.STATIC_RANGE
        range.ShowMinMax = False
        range.ShowPercentageInResults = True
        range.UseTextColumn = False
        range.TextColumnName = ""
        ' With these lower values, GetColorForValue maps 60.5 to the second band, whose effective
        ' span is [1, 61).
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#000000"), 0, 0, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#FF0000"), 1, 60, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#880015"), 61, 90, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#FF7F27"), 91, 120, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#B97A57"), 121, 180, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#FFF200"), 181, 240, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#808000"), 241, 320, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#00FF00"), 321, 400, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#008000"), 401, 500, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#004000"), 501, 600, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#00FFFF"), 601, 750, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#0000FF"), 751, 9999, ""))
        range.NumColors = range.IndicyValues.Count
        ColorRangeList.Add(range)

    End Sub

    Public Shared Sub BuildMgRange()

        Dim range As New ColorRangeType
        range.Name = "Mg"
        range.UnitsText = ""
        range.NumDecimals = 0
        range.ColorRangeMethod = ColorRangeMethodType.STATIC_RANGE
        range.ShowMinMax = False
        range.ShowPercentageInResults = True
        range.UseTextColumn = False
        range.TextColumnName = ""
        ' This range has ten bands, so it ends at [251, 9999) instead of continuing to higher
        ' lower values like the P and K ranges.
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#000000"), 0, 0, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#FF0000"), 1, 25, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#880015"), 26, 32, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#FF7F27"), 33, 50, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#B97A57"), 51, 75, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#FFF200"), 76, 100, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#808000"), 101, 137, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#00FF00"), 138, 175, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#008000"), 176, 250, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#004000"), 251, 9999, ""))
        range.NumColors = range.IndicyValues.Count
        ColorRangeList.Add(range)


    End Sub

    Public Shared Sub BuildpHRange()

        Dim range As New ColorRangeType
        range.Name = "pH"
        range.UnitsText = ""
        ' Two decimals here, unlike the whole-number P, K and Mg ranges above.
        range.NumDecimals = 2
        range.ColorRangeMethod = ColorRangeMethodType.STATIC_RANGE
        range.ShowMinMax = False
        range.ShowPercentageInResults = True
        range.UseTextColumn = False
        range.TextColumnName = ""
        ' The first band starts at 1, so GetColorForValue returns an empty string for any value
        ' below 1. A value of 4.995 lands in this band because its effective end is the next lower
        ' value, 5.
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#FF0000"), 1, 4.99, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#880015"), 5, 5.19, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#FF7F27"), 5.2, 5.39, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#B97A57"), 5.4, 5.59, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#FFF200"), 5.6, 5.79, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#808000"), 5.8, 5.99, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#00FF00"), 6, 6.19, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#008000"), 6.2, 6.39, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#004000"), 6.4, 6.59, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#00FFFF"), 6.6, 6.79, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#0000FF"), 6.8, 6.99, ""))
        ' The last band spans [7, 10), so exactly 10 gets no color.
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#800080"), 7, 10, ""))
        range.NumColors = range.IndicyValues.Count
        ColorRangeList.Add(range)

    End Sub


    ''' <summary>
    ''' Linear search that returns the index of the first range whose name equals Name, or -1 when
    ''' none does. Callers must check for -1 before passing the result to GetColorForValue, which
    ''' would otherwise index out of range.
    ''' </summary>
    Public Shared Function FindColorRangeByName(Name As String) As Int16
        For i = 0 To ColorRangeList.Count - 1
            If ColorRangeList(i).Name = Name Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Reads the file as one value per line. First comes a range count. Each range then has nine
    ''' header lines (name, units, decimals, method as a number, three booleans, text column name,
    ''' band count), followed by four lines per band (RRGGBB, lower, upper, text). Returns False if
    ''' the file cannot be opened or any line fails to convert.
    ''' </summary>
    Public Shared Function LoadColorRanges(Optional filename As String = "colors.txt") As Boolean

        Dim sr As StreamReader = Nothing
        Try
            ' The path is plain string concatenation, so no separator is inserted between the data
            ' folder and the filename.
            sr = New StreamReader(FileHelper.DataFolder + filename)
        Catch ex As Exception
            Return False
        End Try

        Try
            ' The list is cleared only after the count line converts, so an unreadable count
            ' leaves the existing ranges intact. A failure later leaves only the ranges completed
            ' before it. An empty file reads as Nothing, which Convert turns into a count of 0, so
            ' the list is cleared and True is returned.
            Dim cnt As Int16 = Convert.ToInt16(sr.ReadLine())
            ColorRangeList.Clear()
            For i = 0 To cnt - 1
                Dim temprange As ColorRangeType = New ColorRangeType
                temprange.Name = sr.ReadLine()
                temprange.UnitsText = sr.ReadLine()
                temprange.NumDecimals = Convert.ToInt16(sr.ReadLine())
                ' The stored number is assigned straight to the enum property, which relies on
                ' implicit conversion being allowed.
                temprange.ColorRangeMethod = Convert.ToInt16(sr.ReadLine())
                temprange.ShowMinMax = Convert.ToBoolean(sr.ReadLine())
                temprange.ShowPercentageInResults = Convert.ToBoolean(sr.ReadLine())
                temprange.UseTextColumn = Convert.ToBoolean(sr.ReadLine())
                temprange.TextColumnName = sr.ReadLine()
                ' NumColors from the file drives the band loop, so a successful read always gives
                ' the range exactly that many bands and keeps NumColors consistent for a later
                ' save.
                temprange.NumColors = Convert.ToInt16(sr.ReadLine())
                For nn = 0 To temprange.NumColors - 1
                    Dim indytype As New IndicyType
                    ' Prefixing "#ff" turns the six stored hex digits into an opaque ARGB color,
                    ' restoring the alpha that SaveColorRanges does not write.
                    indytype.RangeColor = ColorTranslator.FromHtml("#ff" & sr.ReadLine())
                    ' Numbers parse with the current culture. They match what ToString wrote in
                    ' SaveColorRanges only when both run with the same decimal separator.
                    indytype.LowerValue = Convert.ToDouble(sr.ReadLine())
                    indytype.UpperValue = Convert.ToDouble(sr.ReadLine())
                    indytype.Text = sr.ReadLine()
                    temprange.IndicyValues.Add(indytype)
                Next
                ColorRangeList.Add(temprange)

            Next

        Catch ex As Exception
            ' Closes the reader on failure as well, because returning here would otherwise leave
            ' the file open.
            sr.Close()
            Return False
        End Try
        sr.Close()
        Return True

    End Function

    ''' <summary>
    ''' Writes ColorRangeList in exactly the line order LoadColorRanges reads, so the two methods
    ''' must change together.
    ''' </summary>
    Public Shared Function SaveColorRanges(Optional filename As String = "colors.txt") As Boolean

        Dim sw As StreamWriter = Nothing
        Try
            ' The StreamWriter constructor overwrites an existing file. If it throws, nothing is
            ' written and False is returned.
            sw = New StreamWriter(FileHelper.DataFolder + filename)
        Catch ex As Exception
            Return False
        End Try
        Try
            sw.WriteLine(ColorRangeList.Count.ToString())

            For i = 0 To ColorRangeList.Count - 1

                sw.WriteLine(ColorRangeList(i).Name)
                sw.WriteLine(ColorRangeList(i).UnitsText)
                sw.WriteLine(ColorRangeList(i).NumDecimals.ToString())
                ' The enum is stored as its Int16 value so LoadColorRanges can read it back with
                ' Convert.ToInt16.
                sw.WriteLine(Convert.ToInt16(ColorRangeList(i).ColorRangeMethod).ToString())
                ' Boolean.ToString gives "True" or "False", which Convert.ToBoolean accepts on
                ' reload.
                sw.WriteLine(ColorRangeList(i).ShowMinMax.ToString())
                sw.WriteLine(ColorRangeList(i).ShowPercentageInResults.ToString())
                sw.WriteLine(ColorRangeList(i).UseTextColumn.ToString())
                sw.WriteLine(ColorRangeList(i).TextColumnName)
                sw.WriteLine(ColorRangeList(i).NumColors.ToString())
                ' Loops over NumColors, so a range whose NumColors exceeds its band count throws
                ' here. The method then returns False after part of the file has already been
                ' written.
                For nn = 0 To ColorRangeList(i).NumColors - 1
                    ' Only R, G and B are written and alpha is dropped; LoadColorRanges always
                    ' restores full alpha.
                    sw.WriteLine(String.Format("{0:X2}{1:X2}{2:X2}", ColorRangeList(i).IndicyValues(nn).RangeColor.R, ColorRangeList(i).IndicyValues(nn).RangeColor.G, ColorRangeList(i).IndicyValues(nn).RangeColor.B))
                    sw.WriteLine(ColorRangeList(i).IndicyValues(nn).LowerValue.ToString())
                    sw.WriteLine(ColorRangeList(i).IndicyValues(nn).UpperValue.ToString())
                    sw.WriteLine(ColorRangeList(i).IndicyValues(nn).Text)
                Next
            Next

        Catch ex As Exception
            sw.Close()
            Return False
        End Try
        sw.Close()
        Return True

    End Function
    ''' <summary>
    ''' This and the next three private builders each append a range reusing the names P, K, Mg and
    ''' pH, with thirteen bands each. They run only through BuildTaltalixColours.
    ''' </summary>
    Private Shared Sub BuildPRangeTaltalix()

        Dim range As New ColorRangeType
        range.Name = "P"
        range.UnitsText = ""
        range.NumDecimals = 1
        range.ColorRangeMethod = ColorRangeMethodType.STATIC_RANGE
        range.ShowMinMax = False
        range.ShowPercentageInResults = True
        range.UseTextColumn = False
        range.TextColumnName = ""


        ' Because GetColorForValue ends each band at the next LowerValue, the gap after 4.4 is
        ' absorbed. A value of 4.45 still maps to the first band's color, and 68.45 maps to the
        ' band starting at 46.
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#FD3031"), 0, 4.4, "0-0.5"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#FC672C"), 4.5, 8.9, "0.5-1.0"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#FCA027"), 9, 12.9, "1.0-1.3"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#FCDC22"), 13, 13.9, "1.3-1.7"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#DEFC1D"), 14, 15.9, "1.7-2.0"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#9CFC18"), 16, 18.9, "2.0-2.3"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#58FC13"), 19, 21.9, "2.3-2.7"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#10F82F"), 22, 25.9, "2.7-3.0"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#0DF58E"), 26, 35.4, "3.0-3.5"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#0AF1EE"), 35.5, 45.9, "3.5-4.0"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#068DEE"), 46, 68.4, "4.0-4.5"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#0327EA"), 68.5, 70.9, "4.5-5.0"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#4000E7"), 71, 9999, "5+"))

        range.NumColors = range.IndicyValues.Count
        ColorRangeList.Add(range)

    End Sub

    Private Shared Sub BuildKRangeTaltalix()

        Dim range As New ColorRangeType
        range.Name = "K"
        range.UnitsText = ""
        range.NumDecimals = 1
        range.ColorRangeMethod = ColorRangeMethodType.STATIC_RANGE
        range.ShowMinMax = False
        range.ShowPercentageInResults = True
        range.UseTextColumn = False
        range.TextColumnName = ""

        ' The label text is stored in IndicyType.Text and saved by SaveColorRanges, but
        ' GetColorForValue uses only the bounds and the color.
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#FD3031"), 0, 29.9, "0-0.5"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#FC672C"), 30, 59.9, "0.5-1"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#FCA027"), 60, 79.9, "1-1.3"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#FCDC22"), 80, 99.9, "1.3-1.7"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#DEFC1D"), 100, 120.9, "1.7-2"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#9CFC18"), 121, 159.9, "2-2.3"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#58FC13"), 160, 199.9, "2.3-2.7"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#10F82F"), 200, 239.9, "2.7-3.0"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#0DF58E"), 240, 319.9, "3.0-3.5"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#0AF1EE"), 320, 399.9, "3.5-4.0"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#068DEE"), 400, 499.9, "4-4.5"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#0327EA"), 500, 599.9, "4.5-5.0"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#4000E7"), 600, 9999, "5+"))

        range.NumColors = range.IndicyValues.Count
        ColorRangeList.Add(range)

    End Sub

    Private Shared Sub BuildMgRangeTaltalix()

        Dim range As New ColorRangeType
        range.Name = "Mg"
        range.UnitsText = ""
        range.NumDecimals = 1
        range.ColorRangeMethod = ColorRangeMethodType.STATIC_RANGE
        range.ShowMinMax = False
        range.ShowPercentageInResults = True
        range.UseTextColumn = False
        range.TextColumnName = ""

        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#FD3031"), 0, 12.4, "0-0.5"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#FC672C"), 12.5, 25.9, "0.5-1.0"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#FCA027"), 26, 33.9, "1-1.3"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#FCDC22"), 34, 41.9, "1.3-1.7"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#DEFC1D"), 42, 50.9, "1.7-2.0"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#9CFC18"), 51, 68.9, "2.0-2.3"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#58FC13"), 69, 81.9, "2.3-2.7"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#10F82F"), 82, 100.9, "2.7-3.0"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#0DF58E"), 101, 138.9, "3.0-3.5"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#0AF1EE"), 139, 175.9, "3.5-4.0"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#068DEE"), 176, 212.9, "4-4.5"))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#0327EA"), 213, 249.9, "4.5-5.0"))
        ' The last upper bound is 999 here, so values of 999 or more get an empty string from
        ' GetColorForValue.
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#4000E7"), 250, 999, "5+"))

        range.NumColors = range.IndicyValues.Count
        ColorRangeList.Add(range)

    End Sub


    Private Shared Sub BuildpHRangeTaltalix()

        Dim range As New ColorRangeType
        range.Name = "pH"
        range.UnitsText = ""
        range.NumDecimals = 2
        range.ColorRangeMethod = ColorRangeMethodType.STATIC_RANGE
        range.ShowMinMax = False
        range.ShowPercentageInResults = True
        range.UseTextColumn = False
        range.TextColumnName = ""


        ' The first band starts at 0, so every value from 0 up to 5.5 shares the first color, and
        ' label text is left empty for all pH bands.
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#FD3031"), 0, 5.49, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#FC672C"), 5.5, 5.79, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#FCA027"), 5.8, 5.89, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#FCDC22"), 5.9, 5.99, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#DEFC1D"), 6, 6.19, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#9CFC18"), 6.2, 6.39, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#58FC13"), 6.4, 6.59, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#10F82F"), 6.6, 6.79, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#0DF58E"), 6.8, 6.99, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#0AF1EE"), 7, 7.19, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#068DEE"), 7.2, 7.39, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#0327EA"), 7.4, 7.89, ""))
        range.IndicyValues.Add(New IndicyType(ColorTranslator.FromHtml("#4000E7"), 7.9, 10, ""))

        range.NumColors = range.IndicyValues.Count
        ColorRangeList.Add(range)

    End Sub

    ''' <summary>
    ''' Appends the four ranges to whatever ColorRangeList already holds, then saves the whole list
    ''' to colorsAV.txt in the data folder. If ranges with these names were already present, the
    ''' file holds both sets, and FindColorRangeByName still finds the earlier ones first.
    ''' </summary>
    Public Shared Sub BuildTaltalixColours()
        BuildPRangeTaltalix()
        BuildKRangeTaltalix()
        BuildMgRangeTaltalix()
        BuildpHRangeTaltalix()
        SaveColorRanges("colorsAV.txt")
    End Sub

End Class
