Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' Starts the WebTrack stand-in as its own process on a free local port with a fresh data folder,
''' and points the program's proxies at it.
''' </summary>
Public Class WebTrackFixture
    Implements IDisposable

    ''' <summary>
    ''' The example account shipped in stubs/WebTrack/Accounts.txt.
    ''' </summary>
    Public Const Username As String = "demo"
    Public Const Password As String = "demo123"

    Private ReadOnly server As Process
    Private ReadOnly dataFolder As String = Path.Combine(Path.GetTempPath(), "webtrack-test-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()

        Dim exe As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs", "WebTrack", "bin", "Debug", "net48", "WebTrack.exe"))
        server = Process.Start(New ProcessStartInfo("mono", """" & exe & """ --port " & port & " --data """ & dataFolder & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
        ' The stand-in writes one line once every service listens.
        Dim ready = server.StandardOutput.ReadLineAsync()
        If Not ready.Wait(60000) OrElse ready.Result Is Nothing Then Throw New InvalidOperationException("The WebTrack stand-in did not start.")

        Dim baseUrl As String = "http://127.0.0.1:" & port & "/WebTrack/"
        EndPoints.GetRecordingService().Url = baseUrl & "Recording.asmx"
        EndPoints.GetReportingService().Url = baseUrl & "Reporting.asmx"
        EndPoints.GetBlackBoxCoreService().Url = baseUrl & "BlackBoxCore.asmx"
        EndPoints.GetBlackBoxService().Url = baseUrl & "BlackBox.asmx"
    End Sub

    ''' <summary>
    ''' Signs in as the example account, as the program does at start.
    ''' </summary>
    Public Sub SignIn()
        BlackBoxCore.Settings.username = Username
        BlackBoxCore.Settings.password = Password
        BBCoreWSHelper.Login()
    End Sub

    ''' <summary>
    ''' Runs start on this thread under a Windows Forms synchronization context, as on the program's
    ''' UI thread, and pumps messages until done gives True (30 seconds at most).
    ''' </summary>
    Public Shared Sub RunOnMessageLoop(start As Action, done As Func(Of Boolean))
        Dim previous = SynchronizationContext.Current
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Try
            start()
            Dim giveUp = DateTime.Now.AddSeconds(30)
            While Not done() AndAlso DateTime.Now < giveUp
                Application.DoEvents()
                Thread.Sleep(10)
            End While
        Finally
            SynchronizationContext.SetSynchronizationContext(previous)
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Kill()
        server.WaitForExit()
        Directory.Delete(dataFolder, True)
    End Sub

End Class

<CollectionDefinition("WebTrack")>
Public Class WebTrackCollection
    Implements ICollectionFixture(Of WebTrackFixture)
End Class
