' Keeps an in-memory list of ISOXML export templates and stores it as JSON in one file in the
' template folder. Add appends a template and then rewrites the whole file. Load replaces the
' shared list only when the file opens and deserializes to a non-null list; otherwise the current
' list stays as it was. Load and Save catch their own exceptions and report failure by returning
' False. Each template is a name plus boolean export options.
Imports System.IO
Imports Newtonsoft.Json

Public Class ISOXMLExportTemplateHelper

    ''' <summary>
    ''' Shared by all callers; a successful Load replaces this object entirely rather than merging
    ''' into it.
    ''' </summary>
    Public Shared ISOXMLExportTemplates As New List(Of ISOXMLExportTemplate)
    Public Shared ISOXMLExportTemplateFilename As String = FileHelper.TemplateFolder & "ISOXMLExport.tem"

    Public Shared Sub Add(template As ISOXMLExportTemplate)
        ISOXMLExportTemplates.Add(template)
        ' The whole list is written each time, and the Boolean result is not checked, so the
        ' template stays in memory even when writing fails.
        Save()
    End Sub

    Public Shared Function Load() As Boolean

        Dim sr As StreamReader

        Try
            sr = New StreamReader(ISOXMLExportTemplateFilename)
        Catch ex As Exception
            Return False
        End Try

        Try
            Dim loaded As List(Of ISOXMLExportTemplate) = JsonConvert.DeserializeObject(Of List(Of ISOXMLExportTemplate))(sr.ReadToEnd)
            ' Deserializing can return Nothing instead of throwing; in that case the list already
            ' in memory is kept.
            If loaded Is Nothing Then
                sr.Close()
                Return False
            End If
            ISOXMLExportTemplates = loaded
        Catch ex As Exception
            sr.Close()
            Return False
        End Try

        sr.Close()
        Return True

    End Function
    Public Shared Function Save() As Boolean
        Dim sr As StreamWriter

        Try
            ' A StreamWriter opened on a path overwrites any existing file, so the file always
            ' holds exactly the current list.
            sr = New StreamWriter(ISOXMLExportTemplateFilename)
        Catch ex As Exception
            Return False
        End Try

        Dim so As String

        Try
            so = JsonConvert.SerializeObject(ISOXMLExportTemplates)
            sr.Write(so)
        Catch ex As Exception
            sr.Close()
            Return False
        End Try

        sr.Close()
        Return True
    End Function


End Class

Public Class ISOXMLExportTemplate

    Public TemplateName As String
    Public ExportBoundary As Boolean
    Public ExportVRT As Boolean
    Public OptionGrid1 As Boolean
    Public OptionGrid2 As Boolean
    Public OptionZipAtEnd As Boolean
    Public OptionTaskAddFieldName As Boolean
    Public ProductTSP As Boolean
    Public ProductMOP As Boolean
    Public ProductCalMag As Boolean
    Public ProductLime As Boolean
    Public Year1 As Boolean
    Public Year2 As Boolean
    Public Year3 As Boolean
    Public Year4 As Boolean

End Class
