Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' The program's start against the WebTrack stand-in: frmMain (the application's own instance)
''' signs in with the saved user in Form_Load, shows the expired-account dialog, and its start timer
''' fills the customer tree from the server.
''' </summary>
<Collection("WebTrack")>
Public Class MainFormStartTests

    Public Sub New(webTrack As WebTrackFixture)
        webTrack.SignIn()
        FileHelper.DataFolder = Path.Combine(Path.GetTempPath(), "MainFormStartTest" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        GeneralSettingsHelper.GeneralSettingsFilename = FileHelper.DataFolder & "GeneralSettings.set"
        SetupProgramDirectories()
        ' The user saved by the first run.
        BlackBoxCore.Settings.WriteSettings()
    End Sub

    <Fact>
    Public Sub StartSignsInContinuesPastTheExpiredDialogAndFillsTheCustomerTree()
        Dim customerName = "Start Test " & Guid.NewGuid().ToString("N")
        CustomerInfoWS.AddCustomerWithExternalId(customerName, "")

        ' Clicks Continue on the expired-account dialog while Form_Load waits on it.
        Dim expiredShown As Boolean = False
        Dim clicker As New Timer With {.Interval = 100}
        AddHandler clicker.Tick,
            Sub()
                Dim dialog = Application.OpenForms.OfType(Of frmExpiredAccount)().FirstOrDefault(Function(open) open.Visible)
                If dialog Is Nothing Then Exit Sub
                expiredShown = True
                Find(Of Button)(dialog, "ContinueButton").PerformClick()
            End Sub
        clicker.Start()

        ' The main form as the application makes it (My.Forms.frmMain).
        Dim forms = GetType(frmMain).Assembly.GetType("BlackBoxCore.My.MyProject").GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Dim main = CType(forms.GetType().GetProperty("frmMain").GetValue(forms), frmMain)
        Dim tree = Find(Of TreeView)(main, "treFarmFieldList")
        Try
            WebTrackFixture.RunOnMessageLoop(AddressOf main.Show, Function() tree.Nodes.Cast(Of TreeNode)().Any(Function(node) node.Text = customerName))
            Assert.True(expiredShown)
            Assert.Contains(customerName, tree.Nodes.Cast(Of TreeNode)().Select(Function(node) node.Text))
        Finally
            clicker.Dispose()
            ' Hidden, not closed: closing would dispose the shared map (MapHelper.MainMap) it holds.
            main.Hide()
        End Try
    End Sub

End Class
