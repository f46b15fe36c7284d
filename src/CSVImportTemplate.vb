''' <summary>
''' Holds one saved CSV import layout: the file type, whether the first row is a header, how many
''' rows to skip, and the column index for each coordinate, sample and measurement field, where -1
''' means that field has no column. ClearAllColumns resets all of these column indexes to -1 but
''' keeps the name, file type, header flag and skip count.
''' </summary>
Public Class CSVImportTemplate
	#Region " Properties "

	Public TemplateName As String
	Public CSVFileType As CSVFileType = CSVFileType.None
	Public FirstRowAsHeader As Boolean = False
	Public NoOfRowsToSkip As Short = 0

	Public LongitudeColumn As Short = -1
	Public LatitudeColumn As Short = -1
	Public SampleNumber As Short = -1
	Public PColumn As Short = -1
	Public KColumn As Short = -1
	Public MgColumn As Short = -1
	Public pHColumn As Short = -1
	Public ShallowColumn As Short = -1
	Public DeepColumn As Short = -1
	Public AltitudeColumn As Short = -1
	Public EMIColumn As Short = -1
	Public MoistureColumn As Short = -1
	Public WetYieldColumn As Short = -1
	Public DryYieldColumn As Short = -1

	Public Sub ClearAllColumns()
		Me.LongitudeColumn = -1
		Me.LatitudeColumn = -1
		Me.SampleNumber = -1
		Me.PColumn = -1
		Me.KColumn = -1
		Me.MgColumn = -1
		Me.pHColumn = -1
		Me.ShallowColumn = -1
		Me.DeepColumn = -1
		Me.AltitudeColumn = -1
		Me.EMIColumn = -1
		Me.MoistureColumn = -1
		Me.WetYieldColumn = -1
		Me.DryYieldColumn = -1
	End Sub

#End Region
End Class
