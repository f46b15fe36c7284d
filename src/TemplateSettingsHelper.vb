' Stores a shared set of template names and export folders as JSON in a file inside the template
' folder. Load replaces the shared settings only when the file opens and deserializes to a
' non-null object. Otherwise the current values stay and it returns False. Save writes the current
' shared settings back and reports any failure as False instead of throwing.
Imports System.IO
Imports Newtonsoft.Json

Public Class TemplateSettings

    ''' <summary>
    ''' Fields default to empty strings, so a field missing from the file stays empty after loading.
    ''' </summary>
    Public ISOXMLExportTemplateName As String = ""
    Public ISOXMLExportFolder As String = ""
    Public PKFarmReportTemplateName As String = ""
    Public pHFarmReportTemplateName As String = ""

    Public ShapeExportTemplateName As String = ""
    Public ShapeExportFolder As String = ""

    Public CSVImportTemplateName As String = ""
    Public CSVExportTemplateName As String = ""
    Public CSVExportFolder As String = ""
End Class

Public Class TemplateSettingsHelper
    Public Shared settings As New TemplateSettings
    ''' <summary>
    ''' The path is joined by plain concatenation when the class is first used, so the folder value
    ''' must end in a separator.
    ''' </summary>
    Public Shared TemplateSettingsFilename As String = FileHelper.TemplateFolder & "TemplateSettings.set"

    Public Shared Function Load() As Boolean


        Dim reader As StreamReader

        Try
            reader = New StreamReader(TemplateSettingsFilename)
        Catch ex As Exception
            Return False
        End Try

        Try
            Dim loaded As TemplateSettings = JsonConvert.DeserializeObject(Of TemplateSettings)(reader.ReadToEnd)
            ' A null result leaves the previous settings in place.
            If loaded Is Nothing Then
                reader.Close()
                Return False
            End If
            settings = loaded
        Catch ex As Exception
            reader.Close()
            Return False
        End Try

        reader.Close()
        Return True

    End Function

    Public Shared Function Save() As Boolean

        Dim writer As StreamWriter
        Try
            ' StreamWriter creates or overwrites the file, so a failed serialization can leave it
            ' empty.
            writer = New StreamWriter(TemplateSettingsFilename)
        Catch ex As Exception
            Return False
        End Try
        Try
            Dim serSettings As String = JsonConvert.SerializeObject(settings)
            writer.Write(serSettings)
        Catch ex As Exception
            writer.Close()
            Return False
        End Try
        writer.Close()


        Return True

    End Function

End Class
