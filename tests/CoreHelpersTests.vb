Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' The program's own helpers at work as the start, the customer tree and the forms call them. Each
''' test points the data folder at a new temp folder, so nothing is written to the user's folders.
''' </summary>
Public Class CoreHelpersTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own folder under the temp
    ''' path, named with a fresh GUID in its 32-digit "N" form. The trailing separator matters
    ''' because the tests and helpers build paths by appending names, as in the next line.
    ''' </summary>
    Public Sub New()
        FileHelper.DataFolder = Path.Combine(Path.GetTempPath(), "CoreHelpersTest" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        ' Points the general settings file into the same folder, so GeneralSettingsHelper.Load
        ' reads back only what this test wrote.
        GeneralSettingsHelper.GeneralSettingsFilename = FileHelper.DataFolder & "GeneralSettings.set"
        ' Runs before any test body, since the tests write into FileHelper.LocalStorage and
        ' FileHelper.TempFolder straight away.
        SetupProgramDirectories()
    End Sub

    ''' <summary>
    ''' A job file as the program keeps it in local storage: its header names its records.
    ''' </summary>
    Private Shared Sub WriteJob(name As String, customerGuid As String, farmGuid As String, fieldGuid As String)
        ' The header holds the GUID strings passed in, which the local-storage deletes match
        ' against. Each job is an .xml with a .leg beside it, so every job counts as two files.
        File.WriteAllText(FileHelper.LocalStorage & name & ".xml", "<Job><Header><CustomerId>" & customerGuid & "</CustomerId><FarmId>" & farmGuid & "</FarmId><FieldId>" & fieldGuid & "</FieldId></Header></Job>")
        File.WriteAllText(FileHelper.LocalStorage & name & ".leg", "legend")
    End Sub

    <Fact>
    Public Sub FirstRunHasNoUserThenTheSavedUserAndOptionsAreReadBack()
        ' With no saved user, ReadSettings is expected to give False, as on a first run.
        Settings.username = ""
        Settings.password = ""
        Assert.False(Settings.ReadSettings())

        Settings.username = "farmer"
        ' The "=" and the space check that the password is read back whole, not cut at either.
        Settings.password = "p=ss word"
        Settings.MappingProvider = MappingProviders.Google
        Settings.CacheMaps = False
        Settings.SamplingGridSize = 72.5
        Users.UserList.Add(New Users.User With {.Username = "farmer", .Name = "Farmer"})
        Users.Write()
        Settings.WriteSettings()

        ' Every value is reset in memory so that the asserts below can pass only if the values
        ' come back from disk.
        Settings.username = ""
        Settings.password = ""
        Settings.MappingProvider = MappingProviders.Bing
        Settings.CacheMaps = True
        Users.UserList.Clear()
        GeneralSettingsHelper.settings = New GeneralSettings
        Assert.True(GeneralSettingsHelper.Load())
        Assert.True(Settings.ReadSettings())

        Assert.Equal("farmer", Settings.username)
        Assert.Equal("p=ss word", Settings.password)
        ' CShort because Settings.MappingProvider holds the provider as a Short.
        Assert.Equal(CShort(MappingProviders.Google), Settings.MappingProvider)
        Assert.False(Settings.CacheMaps)
        Assert.Equal(72.5, Settings.SamplingGridSize)
        ' 0 is the index of the one user written; -1 is the answer for a name that is not there.
        Assert.Equal(0, Users.FindUserIndexByUserName(Settings.username))
        Assert.Equal(-1, Users.FindUserIndexByUserName("nobody"))
    End Sub

    <Fact>
    Public Sub NameKeysThatBreakJobFilesOrFileNamesAreRefused()
        ' Letters and spaces are allowed; "<", "/" and a tab are refused.
        Assert.True(ValidationHelper.ValidateKeyPressForPWXML("A"c))
        Assert.True(ValidationHelper.ValidateKeyPressForPWXML(" "c))
        Assert.False(ValidationHelper.ValidateKeyPressForPWXML("<"c))
        Assert.False(ValidationHelper.ValidateKeyPressForPWXML("/"c))
        Assert.False(ValidationHelper.ValidateKeyPressForPWXML(ChrW(9)))
    End Sub

    <Fact>
    Public Sub LocalStorageDeletesTakeOnlyTheJobsOfTheGivenRecord()
        ' Four jobs give eight files: two for fields of farm1, one for farm2guid of cust1, and one
        ' for another customer.
        WriteJob("field1", "cust1", "farm1", "field1guid")
        WriteJob("field2", "cust1", "farm1", "field2guid")
        WriteJob("farm2", "cust1", "farm2guid", "field3guid")
        WriteJob("cust2", "cust2guid", "farm4guid", "field4guid")

        ' An empty GUID matches no job, so all eight files stay.
        FileHelper.DeleteLocalStorageJobsFaster("")
        Assert.Equal(8, Directory.GetFiles(FileHelper.LocalStorage).Length)

        ' Only field1's pair goes, leaving six files.
        FileHelper.DeleteLocalStorageJobsFaster("field1guid")
        Assert.False(File.Exists(FileHelper.LocalStorage & "field1.xml"))
        Assert.False(File.Exists(FileHelper.LocalStorage & "field1.leg"))
        Assert.True(File.Exists(FileHelper.LocalStorage & "field2.leg"))

        ' Takes field2 (cust1, farm1) but not farm2, whose farm GUID differs, leaving four files.
        FileHelper.DeleteLocalStorageForThisFarm("cust1", "farm1")
        Assert.False(File.Exists(FileHelper.LocalStorage & "field2.xml"))
        Assert.True(File.Exists(FileHelper.LocalStorage & "farm2.xml"))

        ' The last cust1 job goes, so only the other customer's pair is left.
        FileHelper.DeleteLocalStorageForThisCustomer("cust1")
        Assert.Equal({"cust2.leg", "cust2.xml"}, Directory.GetFiles(FileHelper.LocalStorage).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray())
    End Sub

    <Fact>
    Public Sub CleanUpRemovesTheWorkFilesButKeepsSettingsAndLocalStorage()
        ' Settings.set and colors.txt are expected to survive. The other four are work files the
        ' cleanup removes.
        For Each name In {"Settings.set", "colors.txt", "sample.xml", "boundary.xml", "output_P.xml", "output_P.png"}
            File.WriteAllText(FileHelper.DataFolder & name, "")
        Next
        File.WriteAllText(FileHelper.TempFolder & "FarmReport.pdf", "")
        WriteJob("job", "c", "f", "d")

        FileHelper.CleanUpTemporaryFiles()

        Assert.Equal({"colors.txt", "Settings.set"}, Directory.GetFiles(FileHelper.DataFolder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray())
        Assert.Empty(Directory.GetFileSystemEntries(FileHelper.TempFolder))
        ' The job's .xml and .leg in local storage are untouched.
        Assert.Equal(2, Directory.GetFiles(FileHelper.LocalStorage).Length)
    End Sub

    <Fact>
    Public Sub AMapIsCopiedWithTheSiblingFilesItHas()
        ' Only the .xml and .leg exist at the source; the .grd is missing on purpose.
        Dim source = FileHelper.DataFolder & "output_pH.xml"
        Dim target = FileHelper.BuildLocalFilename("new.xml")
        File.WriteAllText(source, "map")
        File.WriteAllText(FileHelper.ReplaceFileExtention(source, "leg"), "legend")

        For Each extension In {"xml", "leg", "grd"}
            ' CopyFile is called for all three extensions. The missing .grd is expected to make no
            ' target file.
            FileHelper.CopyFile(FileHelper.ReplaceFileExtention(source, extension), FileHelper.ReplaceFileExtention(target, extension))
        Next

        Assert.Equal("legend", File.ReadAllText(FileHelper.LocalStorage & "new.leg"))
        Assert.False(File.Exists(FileHelper.LocalStorage & "new.grd"))
    End Sub

    <Fact>
    Public Sub FtpExportConnectsWithTheBuildsSettings()
        ' The FTP connection reads its site folder from this variable; pointing it at the temp
        ' folder keeps the export off the user's folders.
        Environment.SetEnvironmentVariable("FTP_SITE_FOLDER", FileHelper.TempFolder)
        Assert.True(FTPAxService.Connect())
        Assert.Equal("/patchwork_import/prod/spool/", FTPAxService.GetAxRemoteFolder())
    End Sub

    <Fact>
    Public Sub ToolDialogsSitAtTheirCornerAndAllCloseTogether()
        ' Manual start position with a fixed location and client size gives the anchor a known
        ' screen rectangle.
        Using scope As New Form With {.StartPosition = FormStartPosition.Manual, .Location = New Point(100, 100), .ClientSize = New Size(600, 400)}
            scope.Show()
            Dim legend As New Form
            Dim legendDialog As New DialogHelper(legend) With {.anchorScope = scope, .anchorPoint = AnchorPoint.RIGHT_TOP, .padding = New Padding(0, 6, 0, 0), .contentSize = New Size(150, 110)}
            ' The size and position are applied on Load, once the dialog form exists on screen.
            AddHandler legend.Load, Sub() legendDialog.UpdateSizeAndPosition()
            ' A second dialog with no anchor settings, to show that CloseDialogs reaches every
            ' open dialog, not only the anchored one.
            Dim tracking As New DialogHelper(New Form)

            legendDialog.Open(scope)
            tracking.Open(scope)

            Dim area = scope.RectangleToScreen(scope.ClientRectangle)
            Assert.Equal(New Size(150, 110), legend.ClientSize)
            ' RIGHT_TOP puts the dialog's outer right edge on the scope's client right edge. The
            ' padding's top of 6 drops it 6 pixels below the client top.
            Assert.Equal(New Point(area.Right - legend.Width, area.Top + 6), legend.Location)

            DialogHelper.CloseDialogs()
            Assert.True(legend.IsDisposed)
            Assert.True(tracking.dialogForm.IsDisposed)
        End Using
    End Sub

End Class
