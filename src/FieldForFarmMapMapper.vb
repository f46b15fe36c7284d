Imports BlackBoxCore.RecordingWS
Imports Boxed.Mapping

Public Class FieldForFarmMapMapper
    Implements IMapper(Of FieldsForFarmMapDTO, FieldForFarmMap)

    Public Sub Map(source As FieldsForFarmMapDTO, destination As FieldForFarmMap) Implements IMapper(Of FieldsForFarmMapDTO, FieldForFarmMap).Map
        ' Guid.Parse throws on a malformed or missing guid, as in the other mappers.
        destination.Guid = Guid.Parse(source.FieldGuid)
        For Each croppingField As CroppingFieldForFarmMapDTO In source.CroppingFields
            destination.croppingFields.Add(New CroppingFieldForFarmMap With {.cropColour = croppingField.CropColour})
        Next
    End Sub
End Class
