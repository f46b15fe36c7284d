' Copies a crop record from the recording service into a CropWithVariety, field by field. The GUID
' text is parsed into a Guid, so malformed or missing text throws and the mapping stops.
Imports BlackBoxCore.RecordingWS
Imports Boxed.Mapping

Public Class CropMapper
    Implements IMapper(Of Crop_RecordDef, CropWithVariety)

    Public Sub Map(source As Crop_RecordDef, destination As CropWithVariety) Implements IMapper(Of Crop_RecordDef, CropWithVariety).Map
        destination.id = source.pkCropId
        destination.guid = Guid.Parse(source.CropGuid)
        destination.cropName = source.CropName
        destination.variety = source.Variety
        destination.colour = source.Colour
        destination.cropPricePerKg = source.CropPricePerKg
        destination.seedPricePerKg = source.SeedPricePerKg
    End Sub
End Class
