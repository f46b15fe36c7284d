' Keeps a shared in-memory list of CSV export settings and stores it as a JSON array in one
' template file. Add appends a template and rewrites the whole file at once. Load replaces the
' list only when the file parses to a non-null list; otherwise it leaves the list as it was. Both
' file methods return False on failure instead of throwing.
Imports Newtonsoft.Json
Imports System.IO

Public Class CSVExportTemplate
    Public TemplateName As String
    Public ExportBoundary As Boolean
    Public ExportSamples As Boolean
End Class

Public Class CSVExportTemplateHelper
    Public Shared CSVExportTemplates As New List(Of CSVExportTemplate)
    ''' <summary>
    ''' The path is joined by plain string concatenation, so TemplateFolder must already end with a
    ''' separator.
    ''' </summary>
    Public Shared CSVExportTemplateFilename As String = FileHelper.TemplateFolder + "CSVExport.tem"
    Public Shared Sub Add(template As CSVExportTemplate)
        CSVExportTemplates.Add(template)
        ' Save's result is ignored, so the template stays in the list even if writing fails.
        Save()
    End Sub
    Public Shared Function Load() As Boolean
        Dim infile As StreamReader
        Try
            infile = New StreamReader(CSVExportTemplateFilename)
        Catch ex As Exception
            Return False
        End Try
        Try
            Dim loaded As List(Of CSVExportTemplate) = JsonConvert.DeserializeObject(Of List(Of CSVExportTemplate))(infile.ReadToEnd())
            ' JSON text of null deserializes to Nothing, and rejecting it keeps CSVExportTemplates
            ' from becoming Nothing.
            If loaded Is Nothing Then
                infile.Close()
                Return False
            End If
            CSVExportTemplates = loaded
        Catch ex As Exception
            infile.Close()
            Return False
        End Try
        infile.Close()
        Return True
    End Function

    Public Shared Function Save() As Boolean
        Dim outfile As StreamWriter
        Try
            ' Opening overwrites any existing file, so the previous contents are lost before
            ' serialization runs.
            outfile = New StreamWriter(CSVExportTemplateFilename)
        Catch ex As Exception
            Return False
        End Try
        Try
            Dim json As String = JsonConvert.SerializeObject(CSVExportTemplates)
            outfile.Write(json)
        Catch ex As Exception
            outfile.Close()
            Return False
        End Try
        outfile.Close()
        Return True
    End Function
End Class
