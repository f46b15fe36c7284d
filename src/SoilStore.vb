''' <summary>
''' Shared soil type and texture lists. They are empty until SetSoilStates is called.
''' </summary>
Public Class SoilStore

    Shared defaultSoilTypeState As New List(Of SoilType)
    Shared defaultSoilTextureState As New List(Of SoilTexture)

    Shared currentSoilTypesState As List(Of SoilType) = defaultSoilTypeState
    Shared currentSoilTexturesState As List(Of SoilTexture) = defaultSoilTextureState

    Public Shared Function GetSoilTypesState() As List(Of SoilType)
        Return currentSoilTypesState
    End Function

    Public Shared Function GetSoilTexturesState() As List(Of SoilTexture)
        Return currentSoilTexturesState
    End Function

    Public Shared Sub SetSoilStates(soilTypes As List(Of SoilType), soilTextures As List(Of SoilTexture))
        ' The caller's list references are stored, so later changes the caller makes to those
        ' lists show here.
        currentSoilTypesState = soilTypes
        currentSoilTexturesState = soilTextures
    End Sub

    Public Shared Function getSoilTypeById(id As Long) As SoilType
        ' Returns the first match, or Nothing when no id matches.
        Return currentSoilTypesState.Find(Function(soilType As SoilType) soilType.id.Equals(id))
    End Function

    Public Shared Function getSoilTextureById(id As Long) As SoilTexture
        Return currentSoilTexturesState.Find(Function(soilTexture As SoilTexture) soilTexture.id.Equals(id))
    End Function
End Class
