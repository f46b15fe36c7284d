' Copies a soil texture record and parses its GUID text into a Guid. Malformed text makes
' Guid.Parse throw, so the mapping fails.
Imports BlackBoxCore.RecordingWS
Imports Boxed.Mapping

Public Class SoilTextureMapper
    Implements IMapper(Of SoilTexture_RecordDef, SoilTexture)

    Public Sub Map(source As SoilTexture_RecordDef, destination As SoilTexture) Implements IMapper(Of SoilTexture_RecordDef, SoilTexture).Map
        destination.id = source.pkSoilTextureId
        destination.guid = Guid.Parse(source.SoilTextureGuid)
        destination.texture = source.SoilTexture
    End Sub
End Class
