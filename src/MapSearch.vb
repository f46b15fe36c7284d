' Map with a single search marker kept under its own overlay ID, so ClearFieldMarkers removes only
' that marker.
Imports GMap.NET
Imports System.Drawing

Public Class MapSearch
    Inherits MapBase

    Public Overrides Sub Init(ByVal width As Integer, ByVal height As Integer, Optional ByVal mapType As MapType = MapType.Satellite)

        MyBase.Init(width, height, mapType)

    End Sub

    Private Const MarkerID As String = "MapSearch"

    Public Sub AddMarker(point As PointLatLng)

        ' Add a single marker
        AddSingleMarker(point, MarkerID)

    End Sub

    Public Sub ClearFieldMarkers()

        ' Clear the map markers
        ClearOverlays(MarkerID)

    End Sub

End Class
