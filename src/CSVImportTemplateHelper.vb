' Keeps one shared list of CSV import templates and stores it as JSON in a single template file.
' Load replaces the list only if the file opens and parses to a non-null list. Save overwrites the
' file with the current list, and both return False on failure instead of throwing.
Imports System.IO
Imports Newtonsoft.Json
Public Class CSVImportTemplateHelper
	#Region " Constants & Member Variables "

	Public Shared CSVImportTemplates As New List(Of CSVImportTemplate)
	Public Shared CSVImportTemplateFilename As String = FileHelper.TemplateFolder & "CSVImport.tem"

#End Region

	''' <summary>
	''' The template stays in the list even if saving fails, because Save's result is ignored.
	''' </summary>
	Public Shared Sub Add(template As CSVImportTemplate)
		CSVImportTemplates.Add(template)
		CSVImportTemplateHelper.Save()
	End Sub

	Public Shared Function Load() As Boolean
		Dim stream As StreamReader

		Try
			stream = New StreamReader(CSVImportTemplateFilename)
		Catch ex As Exception
			Return False
		End Try

		Try
			Dim loaded As List(Of CSVImportTemplate) = JsonConvert.DeserializeObject(Of List(Of CSVImportTemplate))(stream.ReadToEnd())
			' JSON text "null" deserializes to Nothing, and throwing here keeps the existing list.
			If loaded Is Nothing Then Throw New InvalidDataException("Template file contains no template list.")
			CSVImportTemplates = loaded
		Catch ex As Exception
			stream.Close()
			Return False
		End Try

		stream.Close()

		Return True
	End Function

	Public Shared Function Save() As Boolean
		Dim stream As StreamWriter

		Try
			stream = New StreamWriter(CSVImportTemplateFilename)
		Catch ex As Exception
			Return False
		End Try

		Try
			Dim templates As String = JsonConvert.SerializeObject(CSVImportTemplates)
			stream.Write(templates)
		Catch ex As Exception
			stream.Close()
			Return False
		End Try

		stream.Close()

		Return True
	End Function
End Class
