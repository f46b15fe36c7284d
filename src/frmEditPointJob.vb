''' <summary>
''' Lets the user edit the points of an existing point job on the main map. The Add, Move and Delete
''' buttons set the shared NewPointJob.CurrentPointEditMode, and UpdatePointJobPanel highlights the
''' active mode's button in green. Finished acts only in Editing mode: it saves the map markers to
''' the selected job's local XML file, sends that file to the server, redraws the job overlays from
''' the file, resets the point mode and closes the dialog. SelectedPointJobIndex must point at a
''' valid job in CustomerData.Jobs before Finished is clicked.
''' </summary>
Public Class frmEditPointJob

    ''' <summary>
    ''' Positions the dialog at the bottom-right of the main map, 6 pixels below the top edge; Load
    ''' calls UpdateSizeAndPosition after the buttons are set up.
    ''' </summary>
    Public dialog As New BlackBoxCore.DialogHelper(Me) With {
        .anchorScope = MapHelper.MainMap,
       .anchorPoint = AnchorPoint.RIGHT_BOTTOM,
       .padding = New System.Windows.Forms.Padding(0, 6, 0, 0)
    }

    ''' <summary>
    ''' Converted with CInt to index CustomerData.Jobs when Finished is clicked, so it must hold a
    ''' real job index by then.
    ''' </summary>
    Public SelectedPointJobIndex As Long = -1

    Private Sub frmEditPointJob_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Call UpdatePointJobPanel()
        dialog.UpdateSizeAndPosition()
    End Sub

    Private Sub btnAddPoint_Click(sender As Object, e As System.EventArgs) Handles btnAddPoint.Click
        NewPointJob.CurrentPointEditMode = PointEditMode.Add
        Call UpdatePointJobPanel()
    End Sub

    Private Sub btnMovePoint_Click(sender As Object, e As System.EventArgs) Handles btnMovePoint.Click
        NewPointJob.CurrentPointEditMode = PointEditMode.Move
        Call UpdatePointJobPanel()
    End Sub

    Private Sub btnDeletePoint_Click(sender As Object, e As System.EventArgs) Handles btnDeletePoint.Click
        NewPointJob.CurrentPointEditMode = PointEditMode.Delete
        Call UpdatePointJobPanel()
    End Sub

    ''' <summary>
    ''' If the mode is none of the three, the button colours are left unchanged.
    ''' </summary>
    Public Sub UpdatePointJobPanel()
        If NewPointJob.CurrentPointEditMode = PointEditMode.Add Then
            btnAddPoint.BackColor = Drawing.Color.Green
            btnMovePoint.BackColor = Drawing.Color.Transparent
            btnDeletePoint.BackColor = Drawing.Color.Transparent
        End If
        If NewPointJob.CurrentPointEditMode = PointEditMode.Move Then
            btnAddPoint.BackColor = Drawing.Color.Transparent
            btnMovePoint.BackColor = Drawing.Color.Green
            btnDeletePoint.BackColor = Drawing.Color.Transparent
        End If
        If NewPointJob.CurrentPointEditMode = PointEditMode.Delete Then
            btnAddPoint.BackColor = Drawing.Color.Transparent
            btnMovePoint.BackColor = Drawing.Color.Transparent
            btnDeletePoint.BackColor = Drawing.Color.Green
        End If
    End Sub

    Private Sub btnFinished_Click(sender As Object, e As System.EventArgs) Handles btnFinished.Click
        ' Outside Editing mode the click does nothing and the dialog stays open.
        If NewPointJob.CurrentPointMode = NewPointMode.Editing Then
            Dim filename As String = CustomerData.Jobs(CInt(SelectedPointJobIndex)).XMLFilename
            ' Markers are written to the local file first, so the upload and the redrawn overlay
            ' below both use the same saved data.
            MapHelper.UpdateLocalPointJobFileFromMarkers(filename)

            NewPointJob.UpdateXMLPointsOnServer(FileHelper.LocalStorage & filename)
            MapHelper.ClearEditPointJobOverlay()
            MapHelper.ClearPointJobOverlays()
            MapHelper.AddPointJobOverlayFromLocalJobFile(filename, MapHelper.MainMap, False)
            NewPointJob.CurrentPointMode = NewPointMode.None
            dialog.Close(True)
        End If
    End Sub
End Class
