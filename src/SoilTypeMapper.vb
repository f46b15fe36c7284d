Imports BlackBoxCore.RecordingWS
Imports Boxed.Mapping

Public Class SoilTypeMapper
    Implements IMapper(Of SoilType_RecordDef, SoilType)

    Public Sub Map(source As SoilType_RecordDef, destination As SoilType) Implements IMapper(Of SoilType_RecordDef, SoilType).Map
        destination.id = source.pkSoilTypeId
        ' Guid.Parse throws on a malformed or missing guid, which stops this soil type mapping.
        destination.guid = Guid.Parse(source.SoilTypeGUID)
        destination.type = source.SoilType
    End Sub
End Class
