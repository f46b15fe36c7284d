Imports System.IO
Imports Newtonsoft.Json

''' <summary>
''' The saved P+K farm report templates, kept as JSON in the template folder.
''' </summary>
Public Class FarmReportTemplateHelper

    Public Shared FarmReportTemplates As New List(Of FarmReportTemplate)
    ''' <summary>
    ''' Set once from the folder path with no separator added, so TemplateFolder must end with one.
    ''' </summary>
    Public Shared FarmReportTemplateFilename As String = FileHelper.TemplateFolder & "FarmReport.tem"

    Public Shared Sub Add(template As FarmReportTemplate)
        FarmReportTemplates.Add(template)
        Save()
    End Sub

    ''' <summary>
    ''' Replaces the whole list with the file's contents. Returns False if the file cannot be opened
    ''' or parsed, leaving the list unchanged.
    ''' </summary>
    Public Shared Function Load() As Boolean
        Try
            Dim loaded As List(Of FarmReportTemplate) = JsonConvert.DeserializeObject(Of List(Of FarmReportTemplate))(File.ReadAllText(FarmReportTemplateFilename))
            If loaded Is Nothing Then Return False
            FarmReportTemplates = loaded
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Overwrites the file with the whole list. Returns False if it cannot be written.
    ''' </summary>
    Public Shared Function Save() As Boolean
        Try
            File.WriteAllText(FarmReportTemplateFilename, JsonConvert.SerializeObject(FarmReportTemplates))
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

End Class
