Imports NetTopologySuite.Geometries

''' <summary>
''' Makes a new boundary job for the selected field from a boundary job moved out (or in) by the
''' chosen number of metres.
''' </summary>
Public Class frmAddOffsetBoundary

    Public dialog As New ModalHelper(Me) With {.anchorScope = MapHelper.MainMap, .anchorPoint = AnchorPoint.RIGHT_BOTTOM}

    ''' <summary>
    ''' Index into CustomerData.Jobs of the boundary job to offset; set before the form opens.
    ''' </summary>
    Public SelectedBoundaryJobIndex As Long = -1

    Private Sub frmAddOffsetBoundary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dialog.UpdateSizeAndPosition()
    End Sub

    Private Sub btnCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreate.Click
        Dim state = CustomerStore.GetState()
        Dim boundary As New PWXML

        UtilHelper.ShowPleaseWait("Creating offset boundary")
        If boundary.LoadXMLFile(FileHelper.LocalStorage & CustomerData.Jobs(CInt(SelectedBoundaryJobIndex)).XMLFilename) Then
            boundary.ReadBoundaryJob()

            ' The offset is worked out in metres on GPSHelper's UTM grid.
            Dim ring As New List(Of Coordinate)
            For i As Integer = 0 To boundary.PWXMLPointCount - 1
                Dim gridx, gridy As Double
                GPSHelper.ConvertGPSToMap(boundary.PWXMLPoints(i).Longitude, boundary.PWXMLPoints(i).Latitude, gridx, gridy)
                ring.Add(New Coordinate(gridx, gridy))
            Next
            If Not ring(0).Equals2D(ring(ring.Count - 1)) Then ring.Add(ring(0).Copy())

            ' Moving a boundary in can split it; the largest part is kept.
            Dim offset As Geometry = New GeometryFactory().CreatePolygon(ring.ToArray()).Buffer(numOffset.Value)
            Dim largest As Geometry = offset.GetGeometryN(0)
            For part As Integer = 1 To offset.NumGeometries - 1
                If offset.GetGeometryN(part).Area > largest.Area Then largest = offset.GetGeometryN(part)
            Next

            ' The new boundary is an open ring, as a drawn one is, so the closing point is left out.
            Dim outline As Coordinate() = DirectCast(largest, Polygon).ExteriorRing.Coordinates
            NewBoundary.ClearNewBoundaryPoints()
            For i As Integer = 0 To outline.Length - 2
                Dim longitude, latitude As Double
                GPSHelper.ConvertMapToGPS(outline(i).X, outline(i).Y, longitude, latitude)
                NewBoundary.AddNewBoundaryPoint(longitude, latitude)
            Next
            NewBoundary.BuildXML(state.selectedCustomer.Guid, state.selectedFarm.Guid, state.selectedField.Guid)
            NewBoundary.ClearNewBoundaryPoints()
        End If
        UtilHelper.HidePleaseWait()
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
