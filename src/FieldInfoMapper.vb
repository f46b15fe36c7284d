' Builds a FieldInfo from a field record. The reference and coordinates go into a new
' FieldInfoReference, and the soil type and texture are looked up by id through SoilStore.
Imports BlackBoxCore.RecordingWS
Imports Boxed.Mapping

Public Class FieldInfoMapper
    Implements IMapper(Of FieldInfo_RecordDef, FieldInfo)

    Public Sub Map(source As FieldInfo_RecordDef, destination As FieldInfo) Implements IMapper(Of FieldInfo_RecordDef, FieldInfo).Map
        destination.fieldReference = New FieldInfoReference(source.FieldRef, source.FieldLat, source.FieldLng)
        destination.soilType = SoilStore.getSoilTypeById(source.fkSoilTypeId)
        destination.soilTexture = SoilStore.getSoilTextureById(source.fkSoilTextureId)
    End Sub
End Class
