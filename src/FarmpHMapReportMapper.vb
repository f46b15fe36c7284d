' Copies a farm pH map report from the reporting service. The field GUID text is parsed into a
' Guid. The field name, the pH map filename, both lime map filenames and both lime totals are
' copied unchanged.
Imports BlackBoxCore.ReportingWS
Imports Boxed.Mapping

Public Class FarmpHMapReportMapper
    Implements IMapper(Of FarmpHMapReportDTO, FarmpHMapReport)

    Public Sub Map(source As FarmpHMapReportDTO, destination As FarmpHMapReport) Implements IMapper(Of FarmpHMapReportDTO, FarmpHMapReport).Map
        destination.FieldGuid = Guid.Parse(source.FieldGuid)
        destination.FieldName = source.FieldName
        destination.pHMapFilename = source.pHMapFilename
        destination.Lime1Filename = source.Lime1Filename
        destination.Lime2Filename = source.Lime2Filename
        destination.TotalLime1 = source.TotalLime1
        destination.TotalLime2 = source.TotalLime2
    End Sub
End Class
