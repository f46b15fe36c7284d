' Draws RPA boundary polygons, fits the view to all of them, and highlights polygons chosen by a
' point or by map reference. AddBoundary names each polygon with its record's mapReference, and
' that name is the key SearchByMapReference matches. Both searches walk every overlay on the map,
' so polygons outside "RPA" are also reset and can also be highlighted.
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports System.Drawing
Imports System.Windows.Forms

Public Class MapRPA
    Inherits MapBase

    Public Overrides Sub Init(
         ByVal width As Integer,
         ByVal height As Integer,
         Optional ByVal mapType As MapType = MapType.Satellite
    )
        MyBase.Init(width, height, mapType)
    End Sub

    Private Const MarkerID As String = "MapRPA"

    ' Shared strokes for search highlighting, reused by every polygon and every search.
    Private Shared ReadOnly NormalStroke As New Pen(Color.Blue, 2)
    Private Shared ReadOnly SelectedStroke As New Pen(Color.Red, 4)

    Public Sub AddMarker(point As PointLatLng)
        ' Add a single marker
        AddSingleMarker(point, MarkerID)
    End Sub

    Public Sub ClearFieldMarkers()
        ' Clear the map markers
        ClearOverlays(MapRPA.MarkerID)
    End Sub

    Private Sub AddMarkers(ByVal points As List(Of PointLatLng))
        ' Clears the previous "RPAMarkers" overlay so repeated calls do not stack markers. One
        ' bitmap is shared by all markers in a call.
        ClearOverlays("RPAMarkers")

        Dim bMp As Bitmap = New Bitmap(FileHelper.ProgramFolder & "spot2.png")

        Dim markers = New GMapOverlay("RPAMarkers")

        For Each pnt As PointLatLng In points
            Dim markerOuter = New GMarkerGoogle(pnt, bMp)
            ' Draws the image 4 pixels left of and 4 pixels above its point.
            markerOuter.Offset = New Point(-4, -4)
            markerOuter.IsHitTestVisible = True
            markers.Markers.Add(markerOuter)
        Next
        Map.Overlays.Add(markers)
    End Sub

    Public Sub AddBoundary(ByVal rpaBoundaryRecords As List(Of RPABoundary))
        ClearOverlays("RPA")
        Dim minX As Double
        Dim minY As Double
        Dim maxX As Double
        Dim maxY As Double
        Dim polys As New GMapOverlay("RPA")
        ' The first record seeds the extents, and later records can only widen them.
        Dim firstTime As Boolean = True

        Dim rpaMarkers As New List(Of PointLatLng)

        For Each rpaRec As RPABoundary In rpaBoundaryRecords

            ' Get the polygon for the field and add it
            Dim polygon As New GMapPolygon(rpaRec.boundary, rpaRec.mapReference)
            polygon.Fill = New SolidBrush(Color.FromArgb((CInt((80))), 80, 80, 80))
            polygon.Stroke = NormalStroke
            polygon.IsHitTestVisible = True
            polys.Polygons.Add(polygon)
            If firstTime Then
                minX = rpaRec.minX
                minY = rpaRec.minY
                maxX = rpaRec.maxX
                maxY = rpaRec.maxY
                firstTime = False
            Else

                ' Builds the union of the boxes: minX -1.2 then -1.5 gives -1.5, while maxX -1.0
                ' then -1.1 keeps -1.0.
                minX = Math.Min(rpaRec.minX, minX)
                minY = Math.Min(rpaRec.minY, minY)
                maxX = Math.Max(rpaRec.maxX, maxX)
                maxY = Math.Max(rpaRec.maxY, maxY)
            End If
        Next
        ' Index 0 puts the polygons first in the overlay list, so overlays added later draw on top
        ' of them.
        Map.Overlays.Insert(0, polys)
        ' Y is latitude and X is longitude. With an empty list all four values stay 0, giving a
        ' zero-sized rectangle at 0,0.
        Map.SetZoomToFitRect(
            New RectLatLng(
                New PointLatLng(minY, minX),
                New SizeLatLng(maxY - minY,
                               maxX - minX
                )
            )
        )
        ' Centres on the midpoint of the box, for example minY 52 and maxY 53 give latitude 52.5.
        Map.Position = New PointLatLng(minY + ((maxY - minY) / 2), minX + ((maxX - minX) / 2))
    End Sub

    Public Function SearchByLatLng(ByVal point As PointLatLng) As String
        Dim result As String = ""
        ' Search for RPA area
        For Each polyOverlay As GMapOverlay In Map.Overlays
            For Each polygon As GMapPolygon In polyOverlay.Polygons
                ' Reset stroke
                polygon.Stroke = NormalStroke

                If polygon.IsInside(point) Then
                    ' Great, we found our match
                    polygon.Stroke = SelectedStroke
                    Refresh()
                    ' If several polygons contain the point, all are highlighted and the last
                    ' one's name is returned. No match returns the empty string.
                    result = polygon.Name
                End If
            Next
        Next
        Return result
    End Function

    Public Function SearchByMapReference(ByVal mapReference As String) As Boolean
        Dim found As Boolean = False

        ' Search for RPA area
        For Each polyOverlay As GMapOverlay In Map.Overlays
            For Each polygon As GMapPolygon In polyOverlay.Polygons
                ' Reset stroke
                polygon.Stroke = NormalStroke

                If polygon.Name = mapReference Then
                    ' Great, we found our match
                    polygon.Stroke = SelectedStroke
                    Refresh()
                    ' True if any polygon has this name, and every polygon with that name is
                    ' highlighted.
                    found = True
                End If
            Next
        Next
        Return (found)

    End Function

End Class
