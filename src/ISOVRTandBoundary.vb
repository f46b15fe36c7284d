''' <summary>
''' Pairs a VRT file name with a boundary file name; the two-argument constructor takes the boundary
''' first.
''' </summary>
Public Class ISOVRTandBoundary
    Public VRTFilename As String
    Public BoundaryFilename As String

    Public Sub New()
    End Sub

    Public Sub New(ByVal newBoundaryFilename As String, ByVal newVRTFilename As String)
        VRTFilename = newVRTFilename
        BoundaryFilename = newBoundaryFilename
    End Sub

End Class
