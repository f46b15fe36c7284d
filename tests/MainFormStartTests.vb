Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' The program's start against the WebTrack stand-in: frmMain (the application's own instance)
''' signs in with the saved user in Form_Load, shows the expired-account dialog, and its start timer
''' fills the customer tree from the server; Refresh Tree reloads it.
''' </summary>
<Collection("WebTrack")>
Public Class MainFormStartTests

    Private Shared main As frmMain
    Private Shared expiredShown As Boolean
    Private Shared ReadOnly startCustomer As String = "Start Test " & Guid.NewGuid().ToString("N")

    Public Sub New(webTrack As WebTrackFixture)
        webTrack.SignIn()
        FileHelper.DataFolder = Path.Combine(Path.GetTempPath(), "MainFormStartTest" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        GeneralSettingsHelper.GeneralSettingsFilename = FileHelper.DataFolder & "GeneralSettings.set"
        SetupProgramDirectories()
        ' The user saved by the first run.
        BlackBoxCore.Settings.WriteSettings()
    End Sub

    ''' <summary>
    ''' Starts the main form as the application makes it (My.Forms.frmMain), once a run, with a
    ''' customer added before the start.
    ''' </summary>
    Private Shared Function StartedMain() As frmMain
        If main IsNot Nothing Then Return main
        CustomerInfoWS.AddCustomerWithExternalId(startCustomer, "")

        ' Clicks Continue on the expired-account dialog while Form_Load waits on it.
        Dim clicker As New Timer With {.Interval = 100}
        AddHandler clicker.Tick,
            Sub()
                Dim dialog = Application.OpenForms.OfType(Of frmExpiredAccount)().FirstOrDefault(Function(open) open.Visible)
                If dialog Is Nothing Then Exit Sub
                expiredShown = True
                Find(Of Button)(dialog, "ContinueButton").PerformClick()
            End Sub
        clicker.Start()

        Dim forms = GetType(frmMain).Assembly.GetType("BlackBoxCore.My.MyProject").GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        main = CType(forms.GetType().GetProperty("frmMain").GetValue(forms), frmMain)
        Dim tree = Find(Of TreeView)(main, "treFarmFieldList")
        Try
            WebTrackFixture.RunOnMessageLoop(AddressOf main.Show, Function() tree.Nodes.Cast(Of TreeNode)().Any(Function(node) node.Text = startCustomer))
        Finally
            clicker.Dispose()
            ' Hidden, not closed: closing would dispose the shared map (MapHelper.MainMap) it holds.
            main.Hide()
        End Try
        Return main
    End Function

    <Fact>
    Public Sub StartSignsInContinuesPastTheExpiredDialogAndFillsTheCustomerTree()
        Dim tree = Find(Of TreeView)(StartedMain(), "treFarmFieldList")
        Assert.True(expiredShown)
        Assert.Contains(startCustomer, tree.Nodes.Cast(Of TreeNode)().Select(Function(node) node.Text))
    End Sub

    <Fact>
    Public Sub RefreshTreeFromTheConfigurationTabReloadsTheTree()
        Dim started = StartedMain()
        Dim customerName = "Refresh Test " & Guid.NewGuid().ToString("N")
        CustomerInfoWS.AddCustomerWithExternalId(customerName, "")
        Dim tabs = Find(Of TabControl)(started, "tabMain")
        Try
            ' While another tab shows, Mono gives the Mapping tab's panels no size.
            started.Show()
            tabs.SelectedTab = tabs.TabPages("tabConfig")
            Application.DoEvents()
            Find(Of ToolStrip)(started, "toolCustomer").Items("toolCustomerRefresh").PerformClick()
            Assert.Contains(customerName, Find(Of TreeView)(started, "treFarmFieldList").Nodes.Cast(Of TreeNode)().Select(Function(node) node.Text))
        Finally
            started.Hide()
        End Try
    End Sub

    <Fact>
    Public Sub MapFillsItsPanelAfterTheWindowIsResizedOnAnotherTab()
        Dim started = StartedMain()
        Dim tabs = Find(Of TabControl)(started, "tabMain")
        Try
            started.Show()
            started.WindowState = FormWindowState.Normal
            tabs.SelectedTab = tabs.TabPages("tabConfig")
            Application.DoEvents()
            started.Size = New Drawing.Size(1300, 900)
            Application.DoEvents()
            tabs.SelectedTab = tabs.TabPages("tabMap")
            Application.DoEvents()
            Dim panel = Find(Of SplitContainer)(started, "SplitContainer3").Panel1
            Assert.NotEqual(0, panel.Width)
            Assert.Equal(panel.Size, MapHelper.MainMap.Size)
        Finally
            started.Hide()
        End Try
    End Sub

End Class
