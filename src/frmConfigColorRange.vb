''' <summary>
''' Edits the bands of the colour ranges in ColorRanges.ColorRangeList (colour, from, to and text
''' of each band) and saves them to colors.txt. Double-clicking a band's colour picks a new one.
''' </summary>
Public Class frmConfigColorRange

    Public dialog As New ModalHelper(Me) With {.anchorScope = MapHelper.MainMap}

    ''' <summary>
    ''' Index into ColorRanges.ColorRangeList of the range shown in the grid, -1 for none.
    ''' </summary>
    Private SelectedRange As Integer = -1

    Private Sub frmConfigColorRange_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The grid of an earlier opening is not kept.
        SelectedRange = -1
        drpColorRanges.Items.Clear()
        For Each range As ColorRangeType In ColorRanges.ColorRangeList
            drpColorRanges.Items.Add(range.Name)
        Next
        If drpColorRanges.Items.Count > 0 Then drpColorRanges.SelectedIndex = 0
        dialog.UpdateSizeAndPosition()
    End Sub

    Private Sub drpColorRanges_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles drpColorRanges.SelectedIndexChanged
        ' The edits of the range shown so far are kept before the grid shows the next one.
        StoreBands()
        SelectedRange = drpColorRanges.SelectedIndex

        grdColours.Rows.Clear()
        ' Clearing the list on a second opening leaves nothing selected.
        If SelectedRange = -1 Then Return
        For Each band As IndicyType In ColorRanges.ColorRangeList(SelectedRange).IndicyValues
            Dim row As Integer = grdColours.Rows.Add("", band.LowerValue, band.UpperValue, band.Text)
            grdColours.Rows(row).Cells(0).Style.BackColor = band.RangeColor
        Next
    End Sub

    ''' <summary>
    ''' Copies the grid back into the bands of the range shown, row i into band i.
    ''' </summary>
    Private Sub StoreBands()
        If SelectedRange = -1 Then Return

        For row As Integer = 0 To grdColours.Rows.Count - 1
            Dim band As IndicyType = ColorRanges.ColorRangeList(SelectedRange).IndicyValues(row)
            band.RangeColor = grdColours.Rows(row).Cells(0).Style.BackColor
            band.LowerValue = CDbl(grdColours.Rows(row).Cells(1).Value)
            band.UpperValue = CDbl(grdColours.Rows(row).Cells(2).Value)
            band.Text = CStr(grdColours.Rows(row).Cells(3).Value)
        Next
    End Sub

    Private Sub grdColours_CellDoubleClick(ByVal sender As System.Object, ByVal e As DataGridViewCellEventArgs) Handles grdColours.CellDoubleClick
        If e.ColumnIndex <> 0 Or e.RowIndex < 0 Then Return

        Dim cell As DataGridViewCell = grdColours.Rows(e.RowIndex).Cells(0)
        dlgColour.Color = cell.Style.BackColor
        If dlgColour.ShowDialog() = DialogResult.OK Then
            cell.Style.BackColor = dlgColour.Color
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        StoreBands()
        ColorRanges.SaveColorRanges("colors.txt")
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Edits already kept from a range shown earlier are dropped by reading the file again.
        ColorRanges.LoadColorRanges("colors.txt")
        Me.Close()
    End Sub

End Class
