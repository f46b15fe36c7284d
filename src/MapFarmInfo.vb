''' <summary>
''' Draws field boundaries on a map through the base class, with no repositioning and no click
''' handling, and a three-pixel blue outline. After drawing, if BoundaryHelper.ReadExtents returns
''' True for that field, the CustomerData current extents are wrapped in a MapExtents and passed to
''' the base class's extentsCheck. Neither method zooms the map.
''' </summary>
Public Class MapFarmInfo
    Inherits MapBase

    Public Overrides Sub Init(ByVal width As Integer, ByVal height As Integer, Optional ByVal mapType As MapType = MapType.Satellite)

        MyBase.Init(width, height, mapType)

    End Sub

    Public Sub AddFieldBoundaryForFarm(ByVal fieldguid As String)

        ' Add field boundary
        MyBase.AddFieldBoundary(fieldguid, False, False, Color.FromArgb(255, 255, 255, 255), Color.Blue, 3)

        ' Calculate farm view
        If BoundaryHelper.ReadExtents(fieldguid) = True Then

            Dim newExtents As New MapExtents(CustomerData.CurrentMinX, CustomerData.CurrentMinY, CustomerData.CurrentMaxX, CustomerData.CurrentMaxY)
            MyBase.extentsCheck(newExtents)
        End If

    End Sub

    Public Sub AddFieldBoundaryForFarm(ByVal fieldguid As String, ByVal fillColour As Color)

        ' Add field boundary
        MyBase.AddFieldBoundary(fieldguid, False, False, fillColour, Color.Blue, 3)

        ' Calculate farm view
        If BoundaryHelper.ReadExtents(fieldguid) = True Then

            Dim newExtents As New MapExtents(CustomerData.CurrentMinX, CustomerData.CurrentMinY, CustomerData.CurrentMaxX, CustomerData.CurrentMaxY)
            MyBase.extentsCheck(newExtents)

        End If

    End Sub

End Class
