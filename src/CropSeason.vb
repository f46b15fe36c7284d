''' <summary>
''' Holds a crop season's identity and date range. setDeletable stores "Delete" when passed True and
''' Nothing when passed False, so isDeletable is a label rather than a flag.
''' </summary>
Public Class CropSeason
    Public Id As Long
    Public Guid As Guid
    Public Name As String
    Public FromDate As Date
    Public ToDate As Date
    Public isDeletable As String

    Private Const DELETABLE_STATUS As String = "Delete"

    Public Sub setDeletable(ByVal isDeletable As Boolean)
        If isDeletable Then
            Me.isDeletable = DELETABLE_STATUS
        Else
            Me.isDeletable = Nothing
        End If
    End Sub

End Class
