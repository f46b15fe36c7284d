Imports System.IO
Imports Newtonsoft.Json

''' <summary>
''' Defaults used when no settings file exists. Properties missing from the JSON also keep these
''' initial values.
''' </summary>
Public Class GeneralSettings
    Public FieldNameBoldWithData As Boolean = True
    Public ZonePointSize As ZonePointSizes = ZonePointSizes.LARGE
    Public DisplayFieldNamesOnFarmMapView As Boolean = False
    Public SampleLabelling As SampleLabelingTypes = SampleLabelingTypes.NUMERIC
    Public SamplingGridSize As Double = 100.0

End Class

Public Class GeneralSettingsHelper
    Public Shared settings As New GeneralSettings

    ''' <summary>
    ''' Built once when the class is first used, from the DataFolder value at that time.
    ''' </summary>
    Public Shared GeneralSettingsFilename As String = FileHelper.DataFolder + "GeneralSettings.set"

    ' Daten der Settings aus der GeneralSettings.set Textdatei auslesen 
    Public Shared Function Load() As Boolean
        ' On any failure this returns False and leaves settings as they were before the call.
        Dim stream As StreamReader
        Dim jsonContent As String

        Try
            ' Stream zum Lesen der Datei erzeugen
            stream = New StreamReader(GeneralSettingsFilename)
        Catch ex As Exception
            ' Stream konnte nicht erzeugt werden
            Return False
        End Try

        Try
            ' Kompletten Dateiinhalt mit Readtoend()  als json=Content-String lesen, in Json-Objekt konvertieren und in settings abspeichern
            settings = JsonConvert.DeserializeObject(Of GeneralSettings)(stream.ReadToEnd)

            ' Falls der (Rück-)Konvertierungs-Versuch von der JSON-Datei in die Variable settings (mit dem Type GeneralSettings) fehl schlug, war die Datei evtl. leer
            ' in diesem Fall einfach die Default-Werte in settings speichern
            If settings Is Nothing Then settings = New GeneralSettings

        Catch ex As Exception
            ' Daten konnten nicht gelesen werden
            stream.Close()
            ' The reader is closed on both paths so the file is not left locked.
            Return False
        End Try

        stream.Close()
        Return True
    End Function

    ' Daten der Settings als GeneralSettings.set JSON Datei speichern

    Public Shared Function Save() As Boolean
        ' StreamWriter replaces the existing file content rather than appending to it.
        Dim stream As StreamWriter

        Try
            ' Stream zum Schreiben erzeugen
            stream = New StreamWriter(GeneralSettingsFilename)
        Catch ex As Exception
            ' Stream konnte nicht erzeugt werden
            Return False
        End Try

        Try
            ' Settings wegschreiben
            Dim Data As String
            ' Newtonsoft writes the enum fields as numbers by default, which Load reads back.
            Data = JsonConvert.SerializeObject(settings)
            stream.Write(Data)
        Catch ex As Exception
            ' Daten konnten nicht geschrieben werden
            stream.Close()
            Return False
        End Try

        stream.Close()
        Return True

    End Function

End Class
