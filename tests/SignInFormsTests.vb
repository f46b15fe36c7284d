Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' The sign-in forms driven through their own buttons against the WebTrack stand-in. Each form is
''' shown non-modally, so no test waits on a dialog; the data folder is a new temp folder.
''' </summary>
<Collection("WebTrack")>
Public Class SignInFormsTests

    ''' <summary>
    ''' Each instance points the data folder and the settings file at a new temp folder and clears
    ''' the shared user list and saved credentials. No test starts with settings on disk.
    ''' </summary>
    Public Sub New(webTrack As WebTrackFixture)
        FileHelper.DataFolder = Path.Combine(Path.GetTempPath(), "SignInFormsTest" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        GeneralSettingsHelper.GeneralSettingsFilename = FileHelper.DataFolder & "GeneralSettings.set"
        SetupProgramDirectories()
        Users.UserList.Clear()
        BlackBoxCore.Settings.username = ""
        BlackBoxCore.Settings.password = ""
    End Sub

    <Fact>
    Public Sub AddUserRefusesAWrongPasswordThenSignsInAndSavesTheUser()
        Using form As New frmAddUser With {.FirstSetup = True}
            form.Show()
            Find(Of TextBox)(form, "txtUsername").Text = WebTrackFixture.Username
            Find(Of TextBox)(form, "txtFriendlyName").Text = "Demo farm"
            Find(Of TextBox)(form, "txtPassword").Text = "not the password"
            ' The wrong password must leave the form open with ErrorLabel showing, no UserGuid set
            ' and nothing saved, so ReadSettings returns False.
            Find(Of Button)(form, "OK_Button").PerformClick()

            Assert.True(form.Visible)
            Assert.True(Find(Of Label)(form, "ErrorLabel").Visible)
            Assert.Equal("", BBCoreWSHelper.UserGuid)
            Assert.False(BlackBoxCore.Settings.ReadSettings())

            Find(Of TextBox)(form, "txtPassword").Text = WebTrackFixture.Password
            Find(Of Button)(form, "OK_Button").PerformClick()
            ' A correct password sets DialogResult to OK even though the form was shown
            ' non-modally.
            Assert.Equal(DialogResult.OK, form.DialogResult)
            Assert.NotEqual("", BBCoreWSHelper.UserGuid)
        End Using

        ' Read back as the program reads them at start.
        BlackBoxCore.Settings.username = ""
        ' The username is cleared first, so the values checked here come from the settings file.
        Assert.True(BlackBoxCore.Settings.ReadSettings())
        Assert.Equal(WebTrackFixture.Password, BlackBoxCore.Settings.password)
        Assert.Equal("Demo farm", Users.UserList(Users.FindUserIndexByUserName(WebTrackFixture.Username)).Name)
    End Sub

    <Fact>
    Public Sub ChangePasswordSavesTheNewPasswordThatLoginSignsInWith()
        ' An old password is saved first, so the check below shows the form replacing it.
        BlackBoxCore.Settings.username = WebTrackFixture.Username
        BlackBoxCore.Settings.password = "an old password"
        BlackBoxCore.Settings.WriteSettings()

        Using form As New frmChangePassword With {.username = WebTrackFixture.Username}
            form.Show()
            Find(Of TextBox)(form, "txtPassword").Text = WebTrackFixture.Password
            Find(Of Button)(form, "OK_Button").PerformClick()
        End Using

        ' The password is cleared first, so the value checked is the one read from disk. Login
        ' then signs in with it.
        BlackBoxCore.Settings.password = ""
        Assert.True(BlackBoxCore.Settings.ReadSettings())
        Assert.Equal(WebTrackFixture.Password, BlackBoxCore.Settings.password)
        Assert.NotEqual("", BBCoreWSHelper.Login())
    End Sub

    <Fact>
    Public Sub SettingsSignsInAsTheSavedUserAndLeftWithNoUserClearsTheLogin()
        ' The saved user is the second entry, so frmSettings must select index 1.
        Users.UserList.Add(New Users.User With {.Username = "someone else", .Name = "Other"})
        Users.UserList.Add(New Users.User With {.Username = WebTrackFixture.Username, .Name = "Demo"})
        BlackBoxCore.Settings.username = WebTrackFixture.Username
        BlackBoxCore.Settings.password = WebTrackFixture.Password
        BBCoreWSHelper.UserGuid = ""

        Using form As New frmSettings
            form.Show()
            Assert.Equal(1, Find(Of ListBox)(form, "lstUsers").SelectedIndex)
            Find(Of Button)(form, "OK_Button").PerformClick()
        End Using
        Assert.NotEqual("", BBCoreWSHelper.UserGuid)

        ' With no users, OK must clear both credentials and leave no readable settings.
        Users.UserList.Clear()
        Using form As New frmSettings
            form.Show()
            Find(Of Button)(form, "OK_Button").PerformClick()
        End Using
        Assert.Equal("", BlackBoxCore.Settings.username)
        Assert.Equal("", BlackBoxCore.Settings.password)
        Assert.False(BlackBoxCore.Settings.ReadSettings())
    End Sub

    <Fact>
    Public Sub AboutShowsEachFeatureFromItsOwnUnlock()
        ' P,K,Mg + pH unlocked, NVZ management not.
        BBCoreWSHelper.AccountExpired = False
        ' AccountExpired is set False first, since SignInTests shows a sign-in leaving it True.
        License.CheckUnlockData("0,0,0,1,0,0,0,0,0,1,1,1,1")
        Using form As New frmAbout
            form.Show()
            ' Rows are keyed by the feature name in column 0, with column 1 as its state.
            ' ToDictionary throws if two rows share a name.
            Dim rows = Find(Of DataGridView)(form, "grdLicense").Rows.Cast(Of DataGridViewRow)().ToDictionary(Function(row) CStr(row.Cells(0).Value), Function(row) CStr(row.Cells(1).Value))
            Assert.Equal("Unlocked", rows("PKMgpH Mapping"))
            Assert.Equal("Locked", rows("NVZ Management"))
        End Using
    End Sub

End Class
