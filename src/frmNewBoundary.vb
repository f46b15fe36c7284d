''' <summary>
''' Gives the controls for drawing a new field boundary on the main map. Undo removes the last point
''' while mapping. Finish builds and saves the boundary XML, redraws the field overlay and zooms to
''' it. Finish and Cancel both leave mapping mode, clear the points, refresh the map and close.
''' </summary>
Public Class frmNewBoundary
    Public dialog As New DialogHelper(Me) With {
        .anchorScope = MapHelper.MainMap,
        .anchorPoint = AnchorPoint.RIGHT_BOTTOM,
        .padding = New Padding(0, 6, 0, 0)
    }

    Private Sub frmNewBoundary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dialog.UpdateSizeAndPosition()
    End Sub

    Private Sub btnNewBoundaryUndoPoint_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnNewBoundaryUndoPoint.Click
        ' Undo has no effect outside Mapping mode.
        If NewBoundary.CurrentBoundaryMode = NewBoundaryMode.Mapping Then
            NewBoundary.DeleteLastNewBoundaryPoint()
            MapHelper.UpdateNewBoundary()
        End If
    End Sub

    Private Sub btnNewBoundaryFinish_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnNewBoundaryFinish.Click
        Dim state = CustomerStore.GetState()

        UtilHelper.ShowPleaseWait("Updating boundary")
        ' If BuildXML fails, nothing is saved or redrawn, but the reset and close below still run.
        If NewBoundary.BuildXML(state.selectedCustomer.Guid, state.selectedFarm.Guid, state.selectedField.Guid) Then

            BoundaryHelper.SaveBoundaryFromNewBoundary(state.selectedField.Guid)
            MapHelper.ClearBoundaryOverlays()
            MapHelper.AddFieldBoundaryOverlay(state.selectedField.Guid, True, MapHelper.MainMap, False, Color.FromArgb(50, 255, 0, 0), Color.Blue, 1)

            Dim XDifference As Double
            Dim YDifference As Double

            XDifference = CustomerData.CurrentMaxX - CustomerData.CurrentMinX
            YDifference = CustomerData.CurrentMaxY - CustomerData.CurrentMinY

            ' A zero width or height, as from points in a line, would give an empty rectangle, so
            ' the zoom is skipped.
            If (XDifference <> 0) And (YDifference <> 0) Then
                ' RectLatLng takes the top latitude and left longitude, then the width in
                ' longitude and the height in latitude. That is why MaxY and MinX come first.
                MapHelper.MainMap.SetZoomToFitRect(New GMap.NET.RectLatLng(CustomerData.CurrentMaxY, CustomerData.CurrentMinX, XDifference, YDifference))
            End If
        End If

        NewBoundary.CurrentBoundaryMode = NewBoundaryMode.None
        NewBoundary.ClearNewBoundaryPoints()
        MapHelper.UpdateNewBoundary()
        frmMain.UpdateJobList()
        UtilHelper.HidePleaseWait()
        dialog.Close(True)
    End Sub

    Private Sub btnNewBoundaryCancel_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnNewBoundaryCancel.Click
        NewBoundary.CurrentBoundaryMode = NewBoundaryMode.None
        NewBoundary.ClearNewBoundaryPoints()
        MapHelper.UpdateNewBoundary()
        dialog.Close(True)
    End Sub
End Class
