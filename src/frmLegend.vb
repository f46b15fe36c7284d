''' <summary>
''' Shows a map legend as a two-column grid of colour swatches and text, sized to fit and anchored
''' at the bottom-right of the main map. The caller must set both lists before the form loads.
''' </summary>
Public Class frmLegend
    Public legendColours As List(Of Color)
    ''' <summary>
    ''' Read in step with legendColours by index, so it needs at least as many entries.
    ''' </summary>
    Public legendTextValues As List(Of String)
    Public dialog As New DialogHelper(Me) With {
        .anchorScope = MapHelper.MainMap,
        .anchorPoint = AnchorPoint.RIGHT_BOTTOM,
        .padding = New Padding(0, 6, 0, 0)
    }
    Private Sub frmLegend_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateGrid()

        ' An empty list leaves the size unchanged and avoids reading Rows(0), which would not
        ' exist.
        If legendColours.Count > 0 Then
            dialog.contentSize = New Size() With {
                .Width = grdLegend.Columns(0).Width + grdLegend.Columns(1).Width,
                .Height = grdLegend.Rows(0).Height * legendColours.Count
            }
        End If

        dialog.UpdateSizeAndPosition()
        grdLegend.CurrentCell = Nothing
    End Sub
    Private Sub SetupGrid()
        grdLegend.Columns.Clear()
        grdLegend.Columns.Add("Colour", "")
        grdLegend.Columns.Add("Value", "")
        grdLegend.Columns(0).Width = 50
        grdLegend.Columns(1).Width = 100
        grdLegend.Font = New Font("Arial", 9, FontStyle.Regular)
        grdLegend.ColumnHeadersVisible = False
        grdLegend.RowHeadersVisible = False
        grdLegend.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        ' No scrollbars are needed because Load sizes the dialog to fit every row.
        grdLegend.ScrollBars = ScrollBars.None
    End Sub

    Private Sub PopulateGrid()
        SetupGrid()
        grdLegend.Rows.Clear()
        For myCount = 0 To legendColours.Count - 1
            grdLegend.Rows.Add(New String() {"", legendTextValues(myCount)})
            grdLegend.Item(0, myCount).Style.BackColor = legendColours(myCount)
        Next
    End Sub
End Class
