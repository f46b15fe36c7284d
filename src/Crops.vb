Imports BlackBoxCore.BBCoreWS

''' <summary>
''' The crops that recommendations are made for, with their nutrient needs at each soil index
''' (kg/ha), as BBCoreWSHelper.GetListOfCrops last read them.
''' </summary>
Public Class Crops

    Public Shared CropList As New List(Of CropDTO)

    ''' <summary>
    ''' Position of the crop with this id in CropList, or -1.
    ''' </summary>
    Public Shared Function FindIndexById(ByVal id As Long) As Long
        Return CropList.FindIndex(Function(crop) crop.Id = id)
    End Function

    ''' <summary>
    ''' "" when there is no crop with this id.
    ''' </summary>
    Public Shared Function GetCropNameFromIdIndexById(ByVal id As Long) As String
        Dim index As Long = FindIndexById(id)
        Return If(index = -1, "", CropList(CInt(index)).Name)
    End Function

End Class
