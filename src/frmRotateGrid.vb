''' <summary>
''' Confirms or discards a rotated point grid on the main map. Save writes the job XML for the
''' selected customer, farm and field. In zone-map mode it also saves the zone map as a grid, and it
''' then refreshes the job list. Both buttons then reset the point modes and clear the rotated-grid
''' overlay before closing.
''' </summary>
Public Class frmRotateGrid

#Region "Dialog Code"

    Public dialog As DialogHelper = New DialogHelper(Me) With {.anchorScope = MapHelper.MainMap, .anchorPoint = AnchorPoint.RIGHT_BOTTOM, .padding = New Padding(0, 6, 0, 0)}
    Private Sub RotateGrid_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        dialog.UpdateSizeAndPosition()
    End Sub

#End Region

    Private Sub SaveButton_Click(sender As Object, e As EventArgs) Handles SaveButton.Click

        ' A customer, farm and field must all be selected, since each Guid is read from the
        ' current state.
        NewPointJob.BuildXML(CustomerStore.GetState.selectedCustomer.Guid, CustomerStore.GetState.selectedFarm.Guid, CustomerStore.GetState.selectedField.Guid, "Rotated")
        'Apply the ZoneMapping to the gridded points
        If NewPointJob.CurrentPointMode = NewPointMode.RotatedGridWithZoneMap Then
            ZoneMapAsGrid.Save(CustomerStore.GetState.selectedCustomer.Guid, CustomerStore.GetState.selectedFarm.Guid, CustomerStore.GetState.selectedField.Guid)
        End If
        NewPointJob.CurrentPointMode = NewPointMode.None
        NewPointJob.CurrentPointEditMode = PointEditMode.None
        MapHelper.ClearRotatedGridOverlay()
        frmMain.UpdateJobList()
        Me.Close()
    End Sub

    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
        NewPointJob.CurrentPointMode = NewPointMode.None
        NewPointJob.CurrentPointEditMode = PointEditMode.None
        MapHelper.ClearRotatedGridOverlay()
        Me.Close()
    End Sub
End Class
