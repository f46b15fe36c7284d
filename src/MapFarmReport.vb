''' <summary>
''' Draws field boundaries on a map and hands each field's extents to the base class's extentsCheck.
''' Those extents are built from CustomerData's current minimum and maximum values, and only when
''' BoundaryHelper.ReadExtents returns True, so a field whose read fails is drawn but left out. The
''' plain add uses an opaque white fill with a three-pixel blue outline.
''' </summary>
Public Class MapFarmReport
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

    Public Sub AddFieldBoundaryForFarmBoundaryReport(ByVal fieldguid As String, ByVal index As Integer)

        ' Add field boundary
        MyBase.AddFieldBoundaryForBoundaryReport(fieldguid, False, False, Color.FromArgb(80, 255, 0, 0), Color.Blue, 1, index)

        ' Calculate farm view
        If BoundaryHelper.ReadExtents(fieldguid) = True Then
            Dim newExtents As New MapExtents(CustomerData.CurrentMinX, CustomerData.CurrentMinY, CustomerData.CurrentMaxX, CustomerData.CurrentMaxY)
            MyBase.extentsCheck(newExtents)
        End If

    End Sub

End Class
