' Builds a CroppingField from a cropping field record paired with its crop, and hands the crop
' part to CropMapper.
Imports BlackBoxCore.RecordingWS
Imports Boxed.Mapping

Public Class CroppingFieldMapper
    Implements IMapper(Of CroppingFieldWithCrop, CroppingField)

    Private ReadOnly cropMapper As IMapper(Of Crop_RecordDef, CropWithVariety) = New CropMapper()

    Public Sub Map(source As CroppingFieldWithCrop, destination As CroppingField) Implements IMapper(Of CroppingFieldWithCrop, CroppingField).Map
        destination.id = source.croppingField.pkCroppingFieldId
        destination.guid = Guid.Parse(source.croppingField.CroppingFieldGuid)
        ' The single-argument Map creates a new CropWithVariety and fills it through CropMapper,
        ' so the crop GUID is parsed there as well.
        destination.crop = cropMapper.Map(source.crop)
        destination.cropArea = source.croppingField.CropSize
        ' Any nonzero WholeField counts as a whole field: 1 gives True and 0 gives False.
        destination.isWholeField = source.croppingField.WholeField <> 0
        destination.plannedDate = source.croppingField.PlannedDate
        destination.actualDate = source.croppingField.ActualDate
        destination.suffix = source.croppingField.Suffix
    End Sub
End Class
