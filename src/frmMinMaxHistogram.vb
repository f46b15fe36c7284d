''' <summary>
''' Dialog that reads the point file named by XMLFilename, builds a whole-unit histogram of the
''' first (shallow) and second (deep) value of every point, and plots each histogram on its own
''' chart. For each histogram, BuildZFilter works out a normal and an aggressive suggested range and
''' stores them in fields; the auto radio buttons copy those ranges into the matching range slider.
''' Slider moves set the chart's X-axis limits and the text boxes, and dragging a slider switches to
''' manual. OK parses the four text boxes into the public MinZ/MaxZ fields. The two track bars set
''' PolygonSizeFilter and PercentageFilter. XMLFilename must be set before the form loads, because
''' Load reads it.
''' </summary>
Public Class frmMinMaxHistogram

    '==========================================================================
    ' VARIABLES: GENERAL DEVELOPMENT
    Public XMLFilename As String
    Private HistogramList As List(Of HistogramData) = New List(Of HistogramData)
    Private file_min_val As Single
    Private file_max_val As Single
    Private user_min_val As Single
    Private user_max_val As Single
    Private cond_values() As Single
    Private cond_count As Integer
    Private cond_total As Integer
    Private percentage_count(20) As Integer
    ''' <summary>
    ''' The eight ZFilter fields hold the ranges that BuildZFilter computes during ReadValues, and
    ''' the auto radio handlers read them; they stay 0 if the file fails to load.
    ''' </summary>
    Private ZFilterShallowMinZ As Double
    Private ZFilterShallowMaxZ As Double
    Private ZFilterShallowAgressiveMinZ As Double
    Private ZFilterShallowAgressiveMaxZ As Double
    Private ZFilterDeepMinZ As Double
    Private ZFilterDeepMaxZ As Double
    Private ZFilterDeepAgressiveMinZ As Double
    Private ZFilterDeepAgressiveMaxZ As Double
    ''' <summary>
    ''' These four results are written only by btnOK, and only once all four text boxes hold
    ''' numbers.
    ''' </summary>
    Public MinZShallow As Double
    Public MaxZShallow As Double
    Public MinZDeep As Double
    Public MaxZDeep As Double
    ''' <summary>
    ''' Set from SizeFilterTrackBar; it stays 0 until that bar moves to one of its five recognised
    ''' stops.
    ''' </summary>
    Public PolygonSizeFilter As Double = 0
    Public PercentageFilter As Double = 0
    '==========================================================================

    '==========================================================================
    ' DIALOG SETUP HELPER
    Public dialog As New ModalHelper(Me) With {.anchorScope = frmMain}
    '==========================================================================

    ' ========================================================================================================
    ' PROGRAM CONTROL PROCESSES
    ' ========================================================================================================

    Private Sub frmMinMaxHistogram_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call ReadValues()
        ' This runs after ReadValues so that the CheckedChanged handlers copy the aggressive
        ' ranges that have already been computed. WinForms raises CheckedChanged only when Checked
        ' actually changes value.
        radAutoAgressiveShallow.Checked = True
        radAutoAgressiveDeep.Checked = True
        dialog.UpdateSizeAndPosition()
    End Sub

    Private Sub ReadValues()

        Dim PointReader As New Patchwork.Libraries.PWXML.Win32.PWXML

        ' If the file does not load, both charts stay empty and every filter field stays 0, so the
        ' auto presets would set each slider to 0..0.
        If PointReader.LoadXMLFile(XMLFilename) Then

            PointReader.ReadWholeJob()
            Dim HistogramValuesList As List(Of Histogram) = ProcessShallow(PointReader)
            Dim index As Integer
            ' The loop walks the result of a second ProcessShallow call. That call rebuilds the
            ' same groups from the same points and sets the shallow slider and text boxes again.
            ' The first result, HistogramValuesList, is the one used for the axis test and for
            ' BuildZFilter.
            For Each thing As Histogram In ProcessShallow(PointReader)
                index += 1
                chartShallow.Series("Series1").Points.AddXY(thing.value, thing.count)


                ' The axis setting depends only on how many whole-unit groups there are, so it is
                ' the same on every pass. With more than 200 groups, labels fall every 40 units;
                ' otherwise every 10. The axis starts at -10 to match the slider's fixed minimum.
                If HistogramValuesList.Count > 200 Then
                    chartShallow.ChartAreas(0).AxisX().Interval = 40
                    chartShallow.ChartAreas(0).AxisX().Minimum = -10
                Else
                    chartShallow.ChartAreas(0).AxisX().Interval = 10
                    chartShallow.ChartAreas(0).AxisX().Minimum = -10
                End If
            Next
            ' The normal and aggressive passes find the same MinZ; only MaxZ can differ.
            Call BuildZFilter(HistogramValuesList, False, ZFilterShallowMinZ, ZFilterShallowMaxZ)
            Call BuildZFilter(HistogramValuesList, True, ZFilterShallowAgressiveMinZ, ZFilterShallowAgressiveMaxZ)
            HistogramValuesList = ProcessDeep(PointReader)
            For Each thing As Histogram In HistogramValuesList
                index += 1
                chartDeep.Series("Series1").Points.AddXY(thing.value, thing.count)
                If HistogramValuesList.Count > 200 Then
                    chartDeep.ChartAreas(0).AxisX().Interval = 40
                    chartDeep.ChartAreas(0).AxisX().Minimum = -10
                Else
                    chartDeep.ChartAreas(0).AxisX().Interval = 10
                    chartDeep.ChartAreas(0).AxisX().Minimum = -10
                End If
            Next
            Call BuildZFilter(HistogramValuesList, False, ZFilterDeepMinZ, ZFilterDeepMaxZ)
            Call BuildZFilter(HistogramValuesList, True, ZFilterDeepAgressiveMinZ, ZFilterDeepAgressiveMaxZ)
        End If

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' The caller receives the text box values, not the slider positions. Text that is not a
        ' number is refused here, before DialogResult is set.
        If Not (IsNumeric(txtMinValueShallow.Text) And IsNumeric(txtMaxValueShallow.Text) And IsNumeric(txtMinValueDeep.Text) And IsNumeric(txtMaxValueDeep.Text)) Then
            MsgBox("Please enter a number in each value box", MsgBoxStyle.OkOnly, "Problem")
            Exit Sub
        End If
        MinZShallow = Convert.ToDouble(txtMinValueShallow.Text)
        MaxZShallow = Convert.ToDouble(txtMaxValueShallow.Text)
        MinZDeep = Convert.ToDouble(txtMinValueDeep.Text)
        MaxZDeep = Convert.ToDouble(txtMaxValueDeep.Text)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' ============================================================================
        'in the event the a user selects cancel, nothing should change so close form.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Counts the first value of each point in tenth-of-a-unit bins, then merges the bins into
    ''' whole-unit groups in ascending order. Returns Nothing if the merging step throws, and in
    ''' that case the slider and text boxes are left unchanged.
    ''' </summary>
    Private Function ProcessShallow(ByVal mypwxml As Patchwork.Libraries.PWXML.Win32.PWXML) As List(Of Histogram)
        Dim VeryFirst As Boolean = True
        Dim MinZ As Double
        Dim MaxZ As Double
        Dim DEPTH_NUMBER As Short = 0

        For i As Long = 0 To mypwxml.PWXMLPointValues.PointValuesCount - 1
            ' Only strictly positive values set the range. If no value is positive, MinZ and MaxZ
            ' both stay 0.
            If mypwxml.PWXMLPointValues.PointValues(i).Values(DEPTH_NUMBER) > 0 Then
                If VeryFirst = True Then
                    MinZ = mypwxml.PWXMLPointValues.PointValues(i).Values(DEPTH_NUMBER)
                    MaxZ = mypwxml.PWXMLPointValues.PointValues(i).Values(DEPTH_NUMBER)
                    VeryFirst = False
                Else
                    If mypwxml.PWXMLPointValues.PointValues(i).Values(DEPTH_NUMBER) < MinZ Then
                        MinZ = mypwxml.PWXMLPointValues.PointValues(i).Values(DEPTH_NUMBER)
                    End If
                    If mypwxml.PWXMLPointValues.PointValues(i).Values(DEPTH_NUMBER) > MaxZ Then
                        MaxZ = mypwxml.PWXMLPointValues.PointValues(i).Values(DEPTH_NUMBER)
                    End If
                End If
            End If
        Next

        Dim DecPlaces As Short = 1

        ' Bins are one tenth wide. For example, MinZ 2.3 and MaxZ 5.0 give CInt(27) + 1 = 28 bins,
        ' indexed 0 to 27.
        Dim arrsize As Integer = CInt((MaxZ - MinZ) * (10 ^ DecPlaces)) + 1

        ' A VB array is declared by its upper bound, so this holds arrsize + 1 elements. The idx <
        ' arrsize test below means the last one is never filled or read.
        Dim ValueFrequency((arrsize)) As Integer

        Dim idx As Integer

        Dim TopArrayLimit As Integer = 0

        For i As Long = 0 To mypwxml.PWXMLPointValues.PointValuesCount - 1
            ' Assigning the Double to an Integer rounds to the nearest whole number. For example,
            ' value 3.14 with MinZ 2.3 gives 8.4, which becomes bin 8. The bounds test below keeps
            ' any rounded index inside the array.
            idx = (mypwxml.PWXMLPointValues.PointValues(i).Values(DEPTH_NUMBER) - MinZ) * (10 ^ DecPlaces)
            ' When some value is positive, MinZ is above zero, so this test also drops the zero
            ' and negative values that the range search skipped.
            If mypwxml.PWXMLPointValues.PointValues(i).Values(DEPTH_NUMBER) >= MinZ And mypwxml.PWXMLPointValues.PointValues(i).Values(DEPTH_NUMBER) <= MaxZ Then
                If idx >= 0 And idx < arrsize Then
                    ValueFrequency(idx) += 1
                    TopArrayLimit += 1
                End If
            End If
        Next

        Dim HistogramValuesList As New List(Of Histogram)
        Try
            Dim CurrentCount As Integer = 0
            Dim RoundedValue As Double
            Dim prevRoundedValue As Double

            For i As Integer = 0 To arrsize - 1
                ' Each bin is mapped to the whole unit it falls in, and counts are added up while
                ' that unit stays the same. With MinZ 2.3, bins 0 to 6 (2.3 to 2.9) share floor 2,
                ' and bin 7 (3.0) starts floor 3.
                RoundedValue = Math.Floor(MinZ + (i / 10))
                If i = 0 Then
                    prevRoundedValue = RoundedValue
                End If
                If RoundedValue = prevRoundedValue Then
                    CurrentCount = CurrentCount + ValueFrequency(i)
                Else
                    Dim myHistogram As New Histogram
                    ' A change of floor means the group just finished belongs to the previous
                    ' unit. Consecutive tenths cross one integer at a time, so that unit is
                    ' RoundedValue - 1; in the example the finished group is labelled 2.
                    myHistogram.value = RoundedValue - 1
                    myHistogram.count = CurrentCount
                    HistogramValuesList.Add(myHistogram)
                    CurrentCount = ValueFrequency(i)
                End If
                prevRoundedValue = RoundedValue
            Next
            Dim lastHistogram As New Histogram
            ' The final group is never closed inside the loop, so it is added here under its own
            ' floor. In the example that is 5, holding only bin 27.
            lastHistogram.value = prevRoundedValue
            lastHistogram.count = CurrentCount
            HistogramValuesList.Add(lastHistogram)

        Catch ex As Exception
            Return Nothing
        End Try

        ' The slider's lower limit is fixed at -10, the same as the chart axis minimum. The
        ' selection starts at the full positive data range.
        sliderShallow.Maximum = MaxZ
        sliderShallow.Minimum = -10
        sliderShallow.SelectedMaximum = MaxZ
        sliderShallow.SelectedMinimum = MinZ
        txtMinValueShallow.Text = MinZ.ToString
        txtMaxValueShallow.Text = MaxZ.ToString

        Return HistogramValuesList

    End Function

    ''' <summary>
    ''' Does the same as ProcessShallow, but reads the second value of each point and fills the deep
    ''' slider and deep text boxes.
    ''' </summary>
    Private Function ProcessDeep(ByVal mypwxml As Patchwork.Libraries.PWXML.Win32.PWXML) As List(Of Histogram)
        Dim VeryFirst As Boolean = True
        Dim MinZ As Double
        Dim MaxZ As Double
        Dim DEPTH_NUMBER As Short = 1

        For i As Long = 0 To mypwxml.PWXMLPointValues.PointValuesCount - 1
            If mypwxml.PWXMLPointValues.PointValues(i).Values(DEPTH_NUMBER) > 0 Then
                If VeryFirst = True Then
                    MinZ = mypwxml.PWXMLPointValues.PointValues(i).Values(DEPTH_NUMBER)
                    MaxZ = mypwxml.PWXMLPointValues.PointValues(i).Values(DEPTH_NUMBER)
                    VeryFirst = False
                Else
                    If mypwxml.PWXMLPointValues.PointValues(i).Values(DEPTH_NUMBER) < MinZ Then
                        MinZ = mypwxml.PWXMLPointValues.PointValues(i).Values(DEPTH_NUMBER)
                    End If
                    If mypwxml.PWXMLPointValues.PointValues(i).Values(DEPTH_NUMBER) > MaxZ Then
                        MaxZ = mypwxml.PWXMLPointValues.PointValues(i).Values(DEPTH_NUMBER)
                    End If
                End If
            End If
        Next

        Dim DecPlaces As Short = 1

        Dim arrsize As Integer = CInt((MaxZ - MinZ) * (10 ^ DecPlaces)) + 1

        Dim ValueFrequency((arrsize)) As Integer

        Dim idx As Integer
        Dim TopArrayLimit As Integer = 0
        For i As Long = 0 To mypwxml.PWXMLPointValues.PointValuesCount - 1
            idx = (mypwxml.PWXMLPointValues.PointValues(i).Values(DEPTH_NUMBER) - MinZ) * (10 ^ DecPlaces)
            If mypwxml.PWXMLPointValues.PointValues(i).Values(DEPTH_NUMBER) >= MinZ And mypwxml.PWXMLPointValues.PointValues(i).Values(DEPTH_NUMBER) <= MaxZ Then
                If idx >= 0 And idx < arrsize Then
                    ValueFrequency(idx) += 1
                    TopArrayLimit += 1
                End If
            End If
        Next

        Dim HistogramValuesList As New List(Of Histogram)
        Try
            Dim CurrentCount As Integer = 0
            Dim RoundedValue As Double
            Dim prevRoundedValue As Double

            For i As Integer = 0 To arrsize - 1
                RoundedValue = Math.Floor(MinZ + (i / 10))
                If i = 0 Then
                    prevRoundedValue = RoundedValue
                End If
                If RoundedValue = prevRoundedValue Then
                    CurrentCount = CurrentCount + ValueFrequency(i)
                Else
                    Dim myHistogram As New Histogram
                    myHistogram.value = RoundedValue - 1
                    myHistogram.count = CurrentCount
                    HistogramValuesList.Add(myHistogram)
                    CurrentCount = ValueFrequency(i)
                End If
                prevRoundedValue = RoundedValue
            Next
            Dim lastHistogram As New Histogram
            lastHistogram.value = prevRoundedValue
            lastHistogram.count = CurrentCount
            HistogramValuesList.Add(lastHistogram)

        Catch ex As Exception
            Return Nothing
        End Try

        sliderDeep.Maximum = MaxZ
        sliderDeep.Minimum = -10
        sliderDeep.SelectedMaximum = MaxZ
        sliderDeep.SelectedMinimum = MinZ
        txtMinValueDeep.Text = MinZ.ToString
        txtMaxValueDeep.Text = MaxZ.ToString

        Return HistogramValuesList

    End Function

    ''' <summary>
    ''' Writes its results through the ByRef MinZ and MaxZ. If no group has a count of at least 1,
    ''' both are left as they were, so the caller's field keeps its earlier value.
    ''' </summary>
    Private Sub BuildZFilter(ByVal hist As List(Of Histogram), ByVal MostAgressiveFilter As Boolean, ByRef MinZ As Double, ByRef MaxZ As Double)

        '===========================================================
        'this routine looks through the histogram looking for the range for the recommended
        'Z values.
        Dim i As Integer

        'start from low end
        For i = 0 To hist.Count - 1
            'identify min z as a non-zero count
            If hist(i).count >= 1 Then
                MinZ = hist(i).value
                Exit For
            End If
        Next

        'start from high end
        For i = hist.Count - 1 To 0 Step -1
            'identify max z as a non-zero count
            If hist(i).count >= 1 Then
                MaxZ = hist(i).value
                Exit For
            End If
        Next
        If MostAgressiveFilter = True Then
            '==============================================================================
            'the most agressive filter looks from the high end for the last instance of 10 counts
            'and the first 0 count after it will be the MaxZ.

            Dim il As Integer
            ' FirstVal stays 0 when no group reaches 10, and the forward scan then starts at the
            ' first group.
            Dim FirstVal As Integer
            For il = hist.Count - 1 To 0 Step -1
                If hist(il).count >= 10 Then
                    FirstVal = il
                    Exit For
                End If
            Next

            ' If no zero-count group follows FirstVal, MaxZ keeps the last non-empty value found
            ' above. For example, counts 5, 40, 12, 0, 3, 1 for values 2 to 7 give a normal range
            ' of 2..7. The last count of 10 or more is at value 4, and the next zero is at 5, so
            ' the aggressive range is 2..5.
            For im As Integer = FirstVal To hist.Count - 1
                If hist(im).count = 0 Then
                    MaxZ = hist(im).value
                    Exit For
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Choosing manual leaves the slider selection where it is. The slider mouse handlers check
    ''' this button, so dragging a slider moves off the auto presets.
    ''' </summary>
    Private Sub radManualShallow_CheckedChanged(sender As Object, e As EventArgs) Handles radManualShallow.CheckedChanged

    End Sub

    Private Sub radAutoShallow_CheckedChanged(sender As Object, e As EventArgs) Handles radAutoShallow.CheckedChanged
        ' This handler does not test Checked, so it also runs when the button is being cleared, as
        ' well as when it is chosen.
        sliderShallow.SelectedMinimum = ZFilterShallowMinZ
        sliderShallow.SelectedMaximum = ZFilterShallowMaxZ
    End Sub

    Private Sub radAutoAgressiveShallow_CheckedChanged(sender As Object, e As EventArgs) Handles radAutoAgressiveShallow.CheckedChanged
        ' Applies the aggressive shallow range. On load this is the first range shown.
        sliderShallow.SelectedMinimum = ZFilterShallowAgressiveMinZ
        sliderShallow.SelectedMaximum = ZFilterShallowAgressiveMaxZ
    End Sub

    Private Sub radManualDeep_CheckedChanged(sender As Object, e As EventArgs) Handles radManualDeep.CheckedChanged

    End Sub

    Private Sub radAutoDeep_CheckedChanged(sender As Object, e As EventArgs) Handles radAutoDeep.CheckedChanged
        ' Applies the normal deep range computed by BuildZFilter.
        sliderDeep.SelectedMinimum = ZFilterDeepMinZ
        sliderDeep.SelectedMaximum = ZFilterDeepMaxZ
    End Sub

    Private Sub radAutoAgressiveDeep_CheckedChanged(sender As Object, e As EventArgs) Handles radAutoAgressiveDeep.CheckedChanged
        ' Applies the aggressive deep range. Like the other preset handlers, it runs on both check
        ' and uncheck.
        sliderDeep.SelectedMinimum = ZFilterDeepAgressiveMinZ
        sliderDeep.SelectedMaximum = ZFilterDeepAgressiveMaxZ
    End Sub

    Private Sub sliderShallowNew_MinimumValueChanged(sender As Object, e As EventArgs) Handles sliderShallow.MinimumValueChanged
        ' The chart's X axis follows the slider, so the plot zooms to the selected range. The text
        ' box, which OK reads, follows as well.
        chartShallow.ChartAreas(0).AxisX().Minimum = sliderShallow.SelectedMinimum
        txtMinValueShallow.Text = sliderShallow.SelectedMinimum.ToString
    End Sub

    Private Sub sliderShallowNew_MaximumValueChanged(sender As Object, e As EventArgs) Handles sliderShallow.MaximumValueChanged
        chartShallow.ChartAreas(0).AxisX().Maximum = sliderShallow.SelectedMaximum
        txtMaxValueShallow.Text = sliderShallow.SelectedMaximum.ToString
        ' A wider range gets a coarser label spacing. For example, a selected maximum of 120 gives
        ' an interval of 10, and 30 gives 5.
        If sliderShallow.SelectedMaximum > 200 Then
            chartShallow.ChartAreas(0).AxisX().Interval = 40
        ElseIf sliderShallow.SelectedMaximum > 50 Then
            chartShallow.ChartAreas(0).AxisX().Interval = 10
        Else
            chartShallow.ChartAreas(0).AxisX().Interval = 5
        End If
    End Sub

    Private Sub sliderShallow_MouseEventHappened(sender As Object, e As EventArgs) Handles sliderShallow.MouseEventHappened
        ' Any mouse action on the slider marks the shallow range as manually chosen.
        radManualShallow.Checked = True
    End Sub

    Private Sub sliderDeep_MinimumValueChanged(sender As Object, e As EventArgs) Handles sliderDeep.MinimumValueChanged
        ' The deep axis minimum and text box track the deep slider in the same way as on the
        ' shallow side.
        chartDeep.ChartAreas(0).AxisX().Minimum = sliderDeep.SelectedMinimum
        txtMinValueDeep.Text = sliderDeep.SelectedMinimum.ToString
    End Sub

    Private Sub sliderDeep_MaximumValueChanged(sender As Object, e As EventArgs) Handles sliderDeep.MaximumValueChanged
        chartDeep.ChartAreas(0).AxisX().Maximum = sliderDeep.SelectedMaximum
        txtMaxValueDeep.Text = sliderDeep.SelectedMaximum.ToString
        ' Uses the same interval thresholds as the shallow slider: above 200 gives 40, above 50
        ' gives 10, anything else gives 5.
        If sliderDeep.SelectedMaximum > 200 Then
            chartDeep.ChartAreas(0).AxisX().Interval = 40
        ElseIf sliderDeep.SelectedMaximum > 50 Then
            chartDeep.ChartAreas(0).AxisX().Interval = 10
        Else
            chartDeep.ChartAreas(0).AxisX().Interval = 5
        End If
    End Sub

    Private Sub sliderDeep_MouseEventHappened(sender As Object, e As EventArgs) Handles sliderDeep.MouseEventHappened
        ' Any mouse action on the deep slider switches the deep range to manual.
        radManualDeep.Checked = True
    End Sub

    ''' <summary>
    ''' Each recognised stop sets PolygonSizeFilter to the bar value divided by 100000, so 50 gives
    ''' 0.0005. Any other value leaves both the filter and the label unchanged.
    ''' </summary>
    Private Sub SizeFilterTrackBar_ValueChanged(sender As Object, e As EventArgs) Handles SizeFilterTrackBar.ValueChanged
        'if the the track bar value has changed, assign the polygon size filter variable with the correct value.
        If SizeFilterTrackBar.Value = 0 Then
            PolygonSizeFilter = 0
            lblSizeFilter.Text = "0%"
        End If
        If SizeFilterTrackBar.Value = 25 Then
            PolygonSizeFilter = 0.00025
            lblSizeFilter.Text = "25%"
        End If
        If SizeFilterTrackBar.Value = 50 Then
            PolygonSizeFilter = 0.0005
            lblSizeFilter.Text = "50%"
        End If
        If SizeFilterTrackBar.Value = 75 Then
            PolygonSizeFilter = 0.00075
            lblSizeFilter.Text = "75%"
        End If
        If SizeFilterTrackBar.Value = 100 Then
            PolygonSizeFilter = 0.001
            lblSizeFilter.Text = "100%"
        End If
    End Sub

    Private Sub FilterPercentageTrackBar_ValueChanged(sender As Object, e As EventArgs) Handles FilterPercentageTrackBar.ValueChanged
        'if the the track bar value has changed, assign the percentage filter variable with the correct value.
        PercentageFilter = FilterPercentageTrackBar.Value
        ' PercentageFilter keeps the bar's whole-number value as it is, so 30 is stored as 30, not
        ' 0.3.
        PercentageFilterLabel.Text = FilterPercentageTrackBar.Value.ToString & "%"
    End Sub

End Class
