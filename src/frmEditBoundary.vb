''' <summary>
''' Finishes an in-progress boundary edit on the main map. In Editing mode, the button writes the
''' edited markers to a new local boundary file for the job at SelectedBoundaryJobIndex and uploads
''' it when a second value comes back. It then deletes the field's temporary .bnd file, redraws the
''' overlay from the new file, refreshes the job list and resets the mode. The dialog closes in
''' every mode.
''' </summary>
Public Class frmEditBoundary
  ' This form is designed to work anchored to the MainMap GMapControl because the mouse
  ' coordinates for placing a new marker are derived from the MainMap control.
  Public dialog As New DialogHelper(Me) With {.anchorScope = MapHelper.MainMap,
                                              .anchorPoint = AnchorPoint.RIGHT_BOTTOM,
                                              .padding = New Padding(0, 6, 0, 0)}
  ''' <summary>
  ''' The default of -1 is not a valid job index, so it must be set before the button is used in
  ''' Editing mode.
  ''' </summary>
  Public SelectedBoundaryJobIndex As Long = -1

  Private Sub frmEditBoundary_Load(sender As Object, e As EventArgs) Handles Me.Load
    dialog.UpdateSizeAndPosition()
  End Sub

  Private Sub btnStartEditBoundaryLayer_Click(sender As Object, e As EventArgs) Handles btnStartEditBoundaryLayer.Click
    Dim selectedField As Field = CustomerStore.GetState.selectedField
    If NewBoundary.CurrentBoundaryMode = NewBoundaryMode.Editing Then
      Dim selectedJobXMLFilename As String = CustomerData.Jobs(CInt(SelectedBoundaryJobIndex)).XMLFilename
      Dim newBndFile = MapHelper.UpdateLocalFieldBoundaryFileFromMarkers(selectedJobXMLFilename)
      ' An empty second item skips the rename and upload, but the overlay is still redrawn from
      ' Item1.
      If Not newBndFile.Item2 = "" Then
        CustomerData.Jobs(CInt(SelectedBoundaryJobIndex)).XMLFilename = newBndFile.Item1
        BBCoreWSHelper.UpdateBoundaryFile(selectedJobXMLFilename, newBndFile.Item1, newBndFile.Item2)
      End If
      FileHelper.DeleteLocalGuidBoundary(FileHelper.LocalStorage & selectedField.Guid & ".bnd")
      MapHelper.ClearEditBoundaryOverlay()
      MapHelper.AddFieldBoundaryOverlayFromLocalJobFile(newBndFile.Item1, MapHelper.MainMap, False)
      frmMain.UpdateJobList()
      NewBoundary.CurrentBoundaryMode = NewBoundaryMode.None
    End If
    dialog.Close(True)
  End Sub
End Class
