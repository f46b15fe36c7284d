' Reduces a reporting field record to its name and its GUID, which is parsed from text.
Imports BlackBoxCore.ReportingWS
Imports Boxed.Mapping

Public Class FieldBasicMapper
    Implements IMapper(Of FieldDTO, FieldBasic)

    Public Sub Map(source As FieldDTO, destination As FieldBasic) Implements IMapper(Of FieldDTO, FieldBasic).Map
        destination.Guid = Guid.Parse(source.Guid)
        destination.Name = source.FieldName
    End Sub
End Class
