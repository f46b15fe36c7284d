''' <summary>
''' Shows the selected field's boundary on MapHelper.SurfaceMap and, on Show Grid, the surface
''' mapping grid over it at the chosen spacing: green spots inside the boundary, red outside.
''' </summary>
Public Class frmSurfaceMap

    Public dialog As New ModalHelper(Me) With {.anchorScope = MapHelper.MainMap}

    Private Sub frmSurfaceMap_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' SurfaceMap is shared, so it is only lent to the panel while the form is open.
        pnlMap.Controls.Add(MapHelper.SurfaceMap)
        MapHelper.SurfaceMap.Dock = DockStyle.Fill
        MapHelper.SurfaceMap.Overlays.Clear()
        ' Also reads the boundary into CustomerData.CurrentBoundary and centres the map on it.
        MapHelper.AddFieldBoundaryOverlay(CustomerStore.GetState().selectedField.Guid, True, MapHelper.SurfaceMap, False, Color.FromArgb(50, 255, 0, 0), Color.Blue, 1)
        dialog.UpdateSizeAndPosition()
    End Sub

    Private Sub btnShowGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowGrid.Click
        SurfaceMapHelper.BuildGrid(numGridSize.Value)
        MapHelper.AddSurfaceMapGridPoints(CustomerData.CurrentCenterX, CustomerData.CurrentCenterY)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmSurfaceMap_FormClosing(ByVal sender As System.Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        pnlMap.Controls.Remove(MapHelper.SurfaceMap)
    End Sub

End Class
