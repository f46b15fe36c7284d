' Shows fields on a map with one marker kept under this class's own overlay ID. AddMarker places
' the marker and then fixes the zoom at level 16. ClearAllMarkers removes only that marker
' overlay. Adding a boundary draws it, feeds its extents to the base class, and then zooms to the
' base class's resulting extents.
Imports GMap.NET
Imports System.Drawing

Public Class MapFieldInfo
    Inherits MapBase

    Private Const MarkerID As String = "MapFieldInfo"

    Public Overrides Sub Init(ByVal width As Integer, ByVal height As Integer, Optional ByVal mapType As MapType = MapType.Satellite)

        MyBase.Init(width, height, mapType)

    End Sub

    Public Sub AddMarker(point As PointLatLng)

        ' Add a single marker
        AddSingleMarker(point, MarkerID)
        Me.Map.Zoom = 16

    End Sub

    Public Sub ClearAllMarkers()

        ' Clear the map markers
        ClearOverlays(MarkerID)

    End Sub

    ''' <summary>
    ''' Same signature as the base method, so this version replaces it for callers. The zoom step
    ''' runs only when ReadExtents returns True.
    ''' </summary>
    Public Overloads Sub AddFieldBoundary(ByVal fieldguid As String, ByVal reposition As Boolean, ByVal clickable As Boolean, ByVal fillcolor As Color, ByVal linecolor As Color, ByVal linewidth As Integer)

        ' Add field boundary
        MyBase.AddFieldBoundary(fieldguid, reposition, clickable, fillcolor, linecolor, linewidth)

        ' Calculate farm view
        If BoundaryHelper.ReadExtents(fieldguid) = True Then

            Dim newExtents As New MapExtents(CustomerData.CurrentMinX, CustomerData.CurrentMinY, CustomerData.CurrentMaxX, CustomerData.CurrentMaxY)
            MyBase.extentsCheck(newExtents)
            MyBase.ZoomToExtents(MyBase.getExtents())

        End If

    End Sub

End Class
