' Keeps one shared in-memory list of shape export option sets and stores it as JSON in a single
' file in the template folder. Adding a template appends it and then rewrites the whole file. Load
' replaces the list only when the file opens and parses to a non-null list; otherwise the current
' list stays. Load and Save report problems by returning False instead of throwing.
Imports System.IO
Imports Newtonsoft.Json

Public Class ShapeExportTemplateHelper
    Public Shared ShapeExportTemplates As New List(Of ShapeExportTemplate)
    Public Shared ShapeExportTemplateFilename As String = FileHelper.TemplateFolder & "ShapeExport.tem"

    Public Shared Sub Add(template As ShapeExportTemplate)
        ShapeExportTemplates.Add(template)
        ' The list keeps the new entry even when Save returns False.
        Save()
    End Sub

    Public Shared Function Load() As Boolean
        Dim rdr As IO.StreamReader

        Try
            rdr = New StreamReader(ShapeExportTemplateFilename)
        Catch ex As Exception
            Return False
        End Try

        Try
            Dim loaded As List(Of ShapeExportTemplate) = JsonConvert.DeserializeObject(Of List(Of ShapeExportTemplate))(rdr.ReadToEnd())
            ' JSON text that is just null deserializes to Nothing, so the existing list is kept
            ' instead of being replaced by Nothing.
            If loaded Is Nothing Then
                rdr.Close()
                Return False
            End If
            ShapeExportTemplates = loaded
        Catch ex As Exception
            rdr.Close()
            Return False
        End Try

        rdr.Close()
        Return True
    End Function

    Public Shared Function Save() As Boolean
        Dim wtr As StreamWriter

        Try
            ' This constructor overwrites the file, so its previous content is replaced.
            wtr = New StreamWriter(ShapeExportTemplateFilename)
        Catch ex As Exception
            Return False
        End Try

        Try
            Dim templateStr As String = JsonConvert.SerializeObject(ShapeExportTemplates)
            wtr.Write(templateStr)
        Catch ex As Exception
            wtr.Close()
            Return False
        End Try

        wtr.Close()
        Return True
    End Function
End Class

''' <summary>
''' Json.NET uses these public field names as JSON keys, so renaming a field stops saved values from
''' loading; missing keys stay False.
''' </summary>
Public Class ShapeExportTemplate
    Public TemplateName As String
    Public ExportBoundary As Boolean
    Public ExportSamples As Boolean
    Public ExportZoneMaps As Boolean
    Public ExportVRT As Boolean
    Public OptionCombineMaps As Boolean
    Public OptionFileFormatField As Boolean
    Public OptionFileFormatFarm As Boolean
    Public OptionFileFormatFieldOnly As Boolean
    Public OptionJohnDeereFormat As Boolean
    Public ProductTSP As Boolean
    Public ProductMOP As Boolean
    Public ProductCalMag As Boolean
    Public ProductLime As Boolean
    Public Year1 As Boolean
    Public Year2 As Boolean
    Public Year3 As Boolean
    Public Year4 As Boolean
End Class
