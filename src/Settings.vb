Imports System.IO
Imports Newtonsoft.Json.Linq

''' <summary>
''' The program's saved settings, held as shared values: the signed-in user and the map options,
''' kept in Settings.set in the data folder. ReadSettings loads them at start, WriteSettings saves
''' them.
''' </summary>
Partial Public Class Settings

    ''' <summary>
    ''' Username and password that Login signs in with.
    ''' </summary>
    Public Shared username As String = ""
    Public Shared password As String = ""

    ''' <summary>
    ''' The satellite map provider, a MappingProviders value; it is the index into the drop-down of
    ''' frmSettingsMappingOptions.
    ''' </summary>
    Public Shared MappingProvider As Short = MappingProviders.Bing
    Public Shared CacheMaps As Boolean = True

    ''' <summary>
    ''' Grid size in metres for a new sample plan. It is the one kept in the general settings, so
    ''' WriteSettings saves those too.
    ''' </summary>
    Public Shared Property SamplingGridSize As Double
        Get
            Return GeneralSettingsHelper.settings.SamplingGridSize
        End Get
        Set(value As Double)
            GeneralSettingsHelper.settings.SamplingGridSize = value
        End Set
    End Property

    Private Shared ReadOnly Property SettingsFilename As String
        Get
            Return FileHelper.DataFolder & "Settings.set"
        End Get
    End Property

    ''' <summary>
    ''' Loads the saved users and settings. Returns False when no user is saved yet, as on the
    ''' first run, or when the file can't be read; the values then stay as they were.
    ''' </summary>
    Public Shared Function ReadSettings() As Boolean
        Users.Read()

        Dim saved As JObject
        Try
            saved = JObject.Parse(File.ReadAllText(SettingsFilename))
        Catch ex As Exception
            Return False
        End Try

        username = If(saved.Value(Of String)("username"), "")
        password = If(saved.Value(Of String)("password"), "")
        MappingProvider = saved.Value(Of Short)("MappingProvider")
        CacheMaps = saved.Value(Of Boolean)("CacheMaps")
        Return username <> ""
    End Function

    ''' <summary>
    ''' Saves the settings, the password as typed, and the general settings that hold the grid
    ''' size.
    ''' </summary>
    Public Shared Sub WriteSettings()
        Dim saved As New JObject From {
            {"username", username},
            {"password", password},
            {"MappingProvider", MappingProvider},
            {"CacheMaps", CacheMaps}
        }
        File.WriteAllText(SettingsFilename, saved.ToString())
        GeneralSettingsHelper.Save()
    End Sub

    ''' <summary>
    ''' Hands its text back unchanged. FTPAxService passes the BuildConfig values through here;
    ''' this build keeps them as plain text (there is no login of its own to keep), so there is
    ''' nothing to turn back.
    ''' </summary>
    Public Shared Function base64Decode(ByVal text As String) As String
        Return text
    End Function

End Class
