Imports BlackBoxCore.RecordingWS
Imports Boxed.Mapping

''' <summary>
''' Copies a crop season record's key, GUID, name and date range onto a caller-supplied CropSeason
''' instance.
''' </summary>
Public Class CropSeasonMapper
    Implements IMapper(Of CropSeason_RecordDef, CropSeason)

    ''' <summary>
    ''' isDeletable is not set here. setDeletable fills it separately.
    ''' </summary>
    Public Sub Map(source As CropSeason_RecordDef, destination As CropSeason) Implements IMapper(Of CropSeason_RecordDef, CropSeason).Map
        destination.Id = source.pkCropSeasonId
        ' Guid.Parse throws if the text is Nothing or not a valid GUID, so the mapping stops here.
        destination.Guid = Guid.Parse(source.CropSeasonGUID)
        destination.Name = source.Name
        destination.FromDate = source.FromDate
        destination.ToDate = source.ToDate
    End Sub
End Class
