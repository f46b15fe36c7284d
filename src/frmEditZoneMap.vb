' Drives interactive editing of one job's zone map: it shows details of the current polygon and
' moves a shared mode value between searching, splitting, adding and point editing. Each button
' handler changes that mode or the shared polygon and split-point lists, then calls UpdateDetails
' to match button captions, colours and enabled states to the mode and redraw the main map.
' Splitting and adding first collect points in the split list and only change polygons when the
' finishing button is pressed. Finishing saves the polygons to the local job file, sends it to the
' server and reloads it onto the map; cancelling reloads without saving.
Imports BlackBoxCore.helper
Imports BlackBoxCore.FileHelper
Imports BlackBoxCore.ZoneMapHelper

Public Class frmEditZoneMap
    ''' <summary>
    ''' Index into CustomerData.Jobs that both the cancel and finish handlers use to find the job's
    ''' XML file, so it must hold a valid job index before either button is clicked.
    ''' </summary>
    Public SelectedZoneMapJobIndex As Long = -1
    ''' <summary>
    ''' Keeps the form anchored to the bottom right of the main map, with six pixels of padding
    ''' above it.
    ''' </summary>
    Public dialog As New DialogHelper(Me) With {.anchorScope = MapHelper.MainMap, .anchorPoint = AnchorPoint.RIGHT_BOTTOM, .padding = New Padding(0, 6, 0, 0)}

    Private Sub frmEditZoneMap_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Fills in the text and button states before the dialog is sized and placed against the
        ' map.
        UpdateDetails()
        dialog.UpdateSizeAndPosition()
    End Sub

    ''' <summary>
    ''' Each If block sets the full button layout for one mode; a mode matched by none of them, such
    ''' as None, leaves the buttons as they were.
    ''' </summary>
    Public Sub UpdateDetails()

        txtSelectedZone.Text = GetCurrentZoneAndText()
        txtNumberOfZones.Text = GetNumberOfZonesAsText()
        ZoneSizeText.Text = GetCurrentZoneSizeAsText()
        lblIsland.Text = "Island: " & GetCurrentZoneIslandStatusAsText()

        If CurrentEditZoneMapMode = EditZoneMapMode.Searching Then
            btnSplit.Text = "Split"
            btnSplit.BackColor = Color.LightGray
            btnSplit.Enabled = True
            btnNewPoly.Text = "New Polygon"
            btnNewPoly.BackColor = Color.LightGray
            btnNewPoly.Enabled = True
            btnEditPolygon.Text = "Edit Polygon"
            btnEditPolygon.BackColor = Color.LightGray
            btnEditPolygon.Enabled = True
            btnCancelFunction.Enabled = False
            btnPrevious.Enabled = True
            btnNext.Enabled = True
            ' Converts the island status text back to a Boolean, so Delete is offered only for
            ' islands, matching the check in btnDelete_Click.
            btnDelete.Enabled = CBool(GetCurrentZoneIslandStatusAsText())
            btnUndoPoint.Enabled = False

            'Loading into Searching Mode from section selection, needs reset 
            'tell user to select points with single click. double click to start analysing
        End If

        ' Both split stages share one layout, in which the Split button becomes "End Split" and
        ' the other functions are locked until the split ends or is cancelled.
        If CurrentEditZoneMapMode = EditZoneMapMode.SplitFirstPoint Or CurrentEditZoneMapMode = EditZoneMapMode.SplitInsidePoints Then
            btnSplit.Text = "End Split"
            btnSplit.BackColor = Color.FromArgb(0, 255, 0)
            btnSplit.Enabled = True
            btnNewPoly.BackColor = Color.LightGray
            btnNewPoly.Enabled = False
            btnEditPolygon.BackColor = Color.LightGray
            btnEditPolygon.Enabled = False
            btnCancelFunction.Enabled = True
            btnPrevious.Enabled = False
            btnNext.Enabled = False
            btnDelete.Enabled = False
            btnUndoPoint.Enabled = True
        End If

        If CurrentEditZoneMapMode = EditZoneMapMode.Add Then 'Add New Polygon List
            'tell user to select points with single click. click first point to end polygon
            btnSplit.BackColor = Color.LightGray
            btnSplit.Enabled = False
            btnNewPoly.Text = "Finish Polygon"
            btnNewPoly.BackColor = Color.FromArgb(0, 255, 0)
            btnNewPoly.Enabled = True
            btnEditPolygon.BackColor = Color.LightGray
            btnEditPolygon.Enabled = False
            btnCancelFunction.Enabled = True
            btnPrevious.Enabled = False
            btnNext.Enabled = False
            btnDelete.Enabled = False
            btnUndoPoint.Enabled = True

        End If
        If CurrentEditZoneMapMode = EditZoneMapMode.EditPolygon Then
            btnSplit.BackColor = Color.LightGray
            btnSplit.Enabled = False
            btnNewPoly.BackColor = Color.LightGray
            btnNewPoly.Enabled = False
            btnEditPolygon.Text = "Finish Editing"
            btnEditPolygon.BackColor = Color.FromArgb(0, 255, 0)
            btnEditPolygon.Enabled = True
            btnCancelFunction.Enabled = True
            btnPrevious.Enabled = False
            btnNext.Enabled = False
            btnDelete.Enabled = False
            btnUndoPoint.Enabled = False
        End If


        ' Redraws the map so the overlay reflects the current polygon and mode.
        MapHelper.Refresh(MapHelper.MainMap)
    End Sub

    ''' <summary>
    ''' A press while searching starts a split; any later press ends it, splitting the polygon only
    ''' if points were collected.
    ''' </summary>
    Private Sub btnSplit_Click(sender As Object, e As EventArgs) Handles btnSplit.Click
        'split mode
        If CurrentEditZoneMapMode = EditZoneMapMode.Searching Then
            ResetSplitArray()
            CurrentEditZoneMapMode = EditZoneMapMode.SplitFirstPoint
            UpdateDetails()
            Exit Sub
        End If

        If SplitPointCount > 0 Then
            ' With no split points the handler skips straight to ending split mode and no polygon
            ' changes.
            Dim gridx As Double, gridY As Double, NearestGPSx As Double, NearestGPSy As Double

            '/////check that the last point in the split list is on polygon edge.
            gridx = SplitPoints(SplitPointCount).gridx
            ' The last point's coordinates are read before it may be deleted, so a point inside
            ' the polygon is dropped yet still used as the origin for the nearest-edge search.
            gridY = SplitPoints(SplitPointCount).gridy
            If InPoly(gridx, gridY) = True Then
                DeleteLastSplitPoint()
            End If

            ' Sets the shared NearestPointX, NearestPointY and NearestPointDownStream values read
            ' below.
            FindNearestDownstreamPointNew(gridx, gridY)


            ' A zero in either coordinate counts as no edge point found; split mode stays active
            ' with its points kept, so the user can try again.
            If NearestPointX = 0 Or NearestPointY = 0 Then
                MsgBox("Unable to complete this split polygon. Try clicking nearer the edge fo the polygon.")
                Exit Sub
            End If

            ConvertMapToGPS(NearestPointX, NearestPointY, NearestGPSx, NearestGPSy)
            ' The new edge point goes in after point NearestPointDownStream, which is why the end
            ' index below is one more than that.
            InsertPointIntoPolygon(NearestPointX, NearestPointY, NearestGPSx, NearestGPSy, CurrentPolygon, NearestPointDownStream)
            ' Insertion shifts later points up by one, so a start index after the insertion must
            ' move too: with start 5 and downstream 3, the new point becomes 4, start becomes 6
            ' and end 4.
            If NearestPointDownStream < SplitStartPointNumber Then
                SplitStartPointNumber = SplitStartPointNumber + 1
            End If
            SplitEndPointNumber = NearestPointDownStream + 1
            'We have a splitstartpointnumber and an inserted splitendpointnumber. 
            '//////////////////////////////////////////
            SplitPolygons()
            '///////////////////////////////////////////
            '/split the polygons here
            '///////////////////////////////////////////////////////////////////////
            ' split from polygon list
            ClearEditZoneMapOverlay()
            ' Rebuilds the edit overlay from the changed polygon lists.
            AddZoneMapOverlayFromLocalJobFileForEditFromPolygons()
        End If

        ' finish split mode
        CurrentEditZoneMapMode = EditZoneMapMode.Searching
        ' Runs after both a completed split and an empty one, clearing markers and collected
        ' points.
        ClearZoneMapMarkers()
        ResetSplitArray()
        UpdateDetails()
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        'only allowed to delete islands
        If Polygons(CurrentPolygon).Island = True Then
            Dim reply = MsgBox("Are you sure you want to delete this polygon?", vbYesNo, "Are you sure?")

            If reply = vbYes Then
                ' Only islands reach this call, since the outer check turns other polygons away.
                DeletePolygon(CurrentPolygon)
                ' Keeps the current index in range when the last polygon is removed, for example 4
                ' becomes 3 when the count drops to 3.
                If CurrentPolygon > PolygonsCount Then CurrentPolygon = PolygonsCount
                ClearEditZoneMapOverlay()
                AddZoneMapOverlayFromLocalJobFileForEditFromPolygons()
                UpdateDetails()
            End If
        Else
            MsgBox("Only Islands can be deleted", MsgBoxStyle.OkOnly, "Unable to delete")
        End If
    End Sub

    'new polygon
    Private Sub btnNewPoly_Click(sender As Object, e As EventArgs) Handles btnNewPoly.Click

        ' A press while searching starts adding; the next press finishes or abandons the polygon.
        If CurrentEditZoneMapMode = EditZoneMapMode.Searching Then
            ResetSplitArray()
            CurrentEditZoneMapMode = EditZoneMapMode.Add
            UpdateDetails()
            Exit Sub
        End If


        '//////////////////////////////////////////
        ' With no points placed the click just ends add mode and creates no polygon.
        If SplitPointCount = 0 Then
            CurrentEditZoneMapMode = EditZoneMapMode.Searching
            UpdateDetails()
            Exit Sub
        End If
        ' Returns the index of the new polygon, which the point copies below fill.
        Dim NewPolygon As Integer = AddNewPolygon(True)
        '//////////////////////// Adds all the points from the split list into the new polygon list
        Dim Counter As Long
        ' The split list is one-based; after the loop the first point is added again to close the
        ' ring, so three clicked points give four stored points.
        For Counter = 1 To SplitPointCount
            AddPointToPolygon(NewPolygon, SplitPoints(Counter).gridx, SplitPoints(Counter).gridy, SplitPoints(Counter).gpsx, SplitPoints(Counter).gpsy)
        Next
        '//////////////////////// Adds the first point to end the polygon
        AddPointToPolygon(NewPolygon, SplitPoints(1).gridx, SplitPoints(1).gridy, SplitPoints(1).gpsx, SplitPoints(1).gpsy)
        ' The split list is left as it is here and is reset when the next split or add begins.
        CurrentEditZoneMapMode = EditZoneMapMode.Searching
        ClearEditZoneMapOverlay()
        AddZoneMapOverlayFromLocalJobFileForEditFromPolygons()
        UpdateDetails()

    End Sub

    ''' <summary>
    ''' Discards collected points and their markers without touching the polygon lists.
    ''' </summary>
    Private Sub btnCancelFunction_Click(sender As Object, e As EventArgs) Handles btnCancelFunction.Click
        ResetSplitArray()
        ClearZoneMapMarkers()
        CurrentEditZoneMapMode = EditZoneMapMode.Searching
        UpdateDetails()
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        ' Stops at the last polygon rather than wrapping round.
        If CurrentPolygon < PolygonsCount Then
            UpdatePolygon(CurrentPolygon + 1)
        Else
            Exit Sub
        End If
    End Sub

    Private Sub btnPrevious_Click(sender As Object, e As EventArgs) Handles btnPrevious.Click
        ' Polygon numbers start at 1, so Previous stops at the first polygon.
        If CurrentPolygon > 1 Then
            UpdatePolygon(CurrentPolygon - 1)
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Recolours the overlay for the newly current polygon before the details and buttons are
    ''' refreshed.
    ''' </summary>
    Public Sub UpdatePolygon(ByVal polygonNumber As Long)
        CurrentPolygon = polygonNumber
        UpdateEditZoneMapColours()
        UpdateDetails()
    End Sub

    ''' <summary>
    ''' Leaves edits unsaved and reloads the job's file so the map shows its stored zone map again.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        CurrentEditZoneMapMode = EditZoneMapMode.None
        CurrentZoneMapJobIndex = -1
        ClearEditZoneMapOverlay()
        Dim currentMapExtents As MapExtents = AddFileToMap(LocalStorage & CustomerData.Jobs(SelectedZoneMapJobIndex).XMLFilename)
        If (Not IsNothing(currentMapExtents)) Then ZoomToMinMaxForMainMap(currentMapExtents)
        dialog.Close(True)
    End Sub

    Private Sub Finished_Click(sender As Object, e As EventArgs) Handles Finished.Click
        Dim job As String = CustomerData.Jobs(SelectedZoneMapJobIndex).XMLFilename
        ' The local file is written first so the server update sends the edited polygons.
        UpdateLocalZoneMapWithPolygons(job)
        UpdateServerZoneMap(LocalStorage & job)
        CurrentEditZoneMapMode = EditZoneMapMode.None
        CurrentZoneMapJobIndex = -1
        ClearEditZoneMapOverlay()
        Dim currentMapExtents As MapExtents = AddFileToMap(LocalStorage & CustomerData.Jobs(SelectedZoneMapJobIndex).XMLFilename)
        If (Not IsNothing(currentMapExtents)) Then ZoomToMinMaxForMainMap(currentMapExtents)
        dialog.Close(True)
    End Sub

    ''' <summary>
    ''' Undo applies only while adding or placing inner split points; each press drops the last
    ''' point and its marker together so the two stay aligned.
    ''' </summary>
    Private Sub btnUndoPoint_Click(sender As Object, e As EventArgs) Handles btnUndoPoint.Click

        If CurrentEditZoneMapMode = EditZoneMapMode.Add Then
            'if user is adding a polygon
            If SplitPointCount > 0 Then
                DeleteLastSplitPoint()
                MapHelper.UndoLastZoneMapMarker()

            End If
        End If

        If CurrentEditZoneMapMode = EditZoneMapMode.SplitInsidePoints Then
            'if user is splitting a polygon
            If SplitPointCount > 0 Then
                DeleteLastSplitPoint()
                MapHelper.UndoLastZoneMapMarker()
            End If

        End If

    End Sub


    ''' <summary>
    ''' From searching this enters point editing and places one marker per polygon point, labelled
    ''' with its one-based index; any other press ends editing.
    ''' </summary>
    Private Sub btnEditPolygon_Click(sender As Object, e As EventArgs) Handles btnEditPolygon.Click
        If CurrentEditZoneMapMode = EditZoneMapMode.Searching Then
            'edit current map polygon
            CurrentEditZoneMapMode = EditZoneMapMode.EditPolygon
            Dim pointNumber As Long
            For pointNumber = 1 To Polygons(CurrentPolygon).PolyPointCount
                Dim ZoneMapPoint As ZoneMapPoint = Polygons(CurrentPolygon).PolyPoints(pointNumber)

                MapHelper.AddMarkerToZoneMapForEdit(CSng(ZoneMapPoint.gpsx), CSng(ZoneMapPoint.gpsy), pointNumber.ToString())
            Next

        Else
            'not editing polygon
            CurrentEditZoneMapMode = EditZoneMapMode.Searching
            ' Rebuilds the overlay from the polygon lists once editing ends.
            ClearEditZoneMapOverlay()
            AddZoneMapOverlayFromLocalJobFileForEditFromPolygons()

        End If
        UpdateDetails()
    End Sub
End Class
