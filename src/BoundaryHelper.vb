Imports Patchwork.Libraries.PWXML.Win32

''' <summary>
''' Field boundaries kept on this computer: each field's boundary is a boundary job file (PWXML)
''' named &lt;field guid&gt;.bnd in LocalStorage. Reading one makes it CustomerData's current
''' boundary.
''' </summary>
Public Class BoundaryHelper

    Private Shared Function BoundaryFilename(ByVal fieldGuid As String) As String
        Return FileHelper.LocalStorage & fieldGuid & ".bnd"
    End Function

    ''' <summary>
    ''' Loads the field's boundary into CustomerData.CurrentBoundary. Without a local boundary it
    ''' returns False and leaves CurrentBoundary empty.
    ''' </summary>
    Public Shared Function CheckForLocalBoundary(ByVal fieldGuid As String) As Boolean
        CustomerData.CurrentBoundary.Clear()
        Dim boundary As New PWXML
        If Not boundary.LoadXMLFile(BoundaryFilename(fieldGuid)) Then Return False
        boundary.ReadBoundaryJob()
        For i As Integer = 0 To boundary.PWXMLPointCount - 1
            CustomerData.CurrentBoundary.Add(New BoundaryPoint(boundary.PWXMLPoints(i).Latitude, boundary.PWXMLPoints(i).Longitude))
        Next
        Return True
    End Function

    ''' <summary>
    ''' Sets CustomerData.CurrentMinX, CurrentMinY, CurrentMaxX and CurrentMaxY (degrees) to the
    ''' extents of the field's local boundary; False when there is none.
    ''' </summary>
    Public Shared Function ReadExtents(ByVal fieldGuid As String) As Boolean
        Dim boundary As New PWXML
        If Not boundary.LoadXMLFile(BoundaryFilename(fieldGuid)) Then Return False
        boundary.ReadXMLHeaderRecord()
        CustomerData.CurrentMinX = boundary.PWXMLHeader.MinX
        CustomerData.CurrentMinY = boundary.PWXMLHeader.MinY
        CustomerData.CurrentMaxX = boundary.PWXMLHeader.MaxX
        CustomerData.CurrentMaxY = boundary.PWXMLHeader.MaxY
        Return True
    End Function

    ''' <summary>
    ''' Keeps the boundary just drawn (NewBoundary's points) as the field's local boundary.
    ''' </summary>
    Public Shared Sub SaveBoundaryFromNewBoundary(ByVal fieldGuid As String)
        Dim boundary As New PWXML
        boundary.PWXMLHeader.FieldId = fieldGuid
        boundary.PWXMLHeader.OptypeId = 0
        boundary.PWXMLHeader.OpTypeName = "Boundary"
        For i As Integer = 0 To CInt(NewBoundary.GetNumPoints()) - 1
            boundary.AddPointToJob(NewBoundary.GetPoint(i).x, NewBoundary.GetPoint(i).y, 0, 0, 0, 0, 0, 0, "")
        Next
        boundary.WriteXMLDataToDisk(BoundaryFilename(fieldGuid), "BBCore", True, "WT3")
    End Sub

End Class
