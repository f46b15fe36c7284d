Imports BlackBoxCore.ReportingWS
Imports Boxed.Mapping

Public Class FarmpHDetailReportMapper
    Implements IMapper(Of FarmpHDetailReportDTO, FarmpHDetailReport)

    Public Sub Map(source As FarmpHDetailReportDTO, destination As FarmpHDetailReport) Implements IMapper(Of FarmpHDetailReportDTO, FarmpHDetailReport).Map
        ' Guid.Parse throws when the DTO's FieldGuid text is missing or not a GUID; the name is
        ' copied as given.
        destination.FieldGuid = Guid.Parse(source.FieldGuid)
        destination.FieldName = source.FieldName
    End Sub
End Class
