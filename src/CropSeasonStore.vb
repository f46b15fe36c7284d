''' <summary>
''' Keeps one CropSeason per form name in a shared dictionary for the whole process: setting a name
''' overwrites its entry, lookups of unknown names return Nothing, and invalidateState empties every
''' entry at once.
''' </summary>
Public Class CropSeasonStore
    Shared defaultCropSeasonState As New Dictionary(Of String, CropSeason)
    Shared currentCropSeasonState As Dictionary(Of String, CropSeason) = defaultCropSeasonState

    Public Shared Sub invalidateState()
        currentCropSeasonState.Clear()
    End Sub

    Public Shared Function GetCropSeasonStateForForm(formName As String) As CropSeason
        If currentCropSeasonState.ContainsKey(formName) Then
            Return currentCropSeasonState(formName)
        Else
            Return Nothing
        End If
    End Function

    Public Shared Sub SetCropSeasonStateForForm(formName As String, cropSeason As CropSeason)
        currentCropSeasonState(formName) = cropSeason
    End Sub
End Class
