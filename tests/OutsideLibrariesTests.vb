Imports System.IO

''' <summary>
''' The outside libraries' stand-ins at work through the program's own code that compiles.
''' </summary>
Public Class OutsideLibrariesTests

    ''' <summary>
    ''' A site folder for the FTP stand-in, with the folder completed sample data goes to.
    ''' </summary>
    Private Shared Function NewFtpSite() As String
        Dim site = Path.Combine(Path.GetTempPath(), "FtpSiteTest" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(site, "sampling", "completed"))
        Environment.SetEnvironmentVariable("FTP_SITE_FOLDER", site)
        Return site
    End Function

    <Fact>
    Public Sub FtpClientUploadsListsAndFetchesAFileOnTheSite()
        Dim site = NewFtpSite()
        Dim local = Path.GetTempFileName()
        File.WriteAllText(local, "job data")
        Dim client As New FTPClient()

        Assert.True(client.Connect("ftp.example", "user", "secret"))
        Assert.True(client.PutFile("/sampling/completed/", "job1.xml", local))
        Assert.Equal("job data", File.ReadAllText(Path.Combine(site, "sampling", "completed", "job1.xml")))
        Assert.Equal({"job1.xml"}, client.GetDirectory("/sampling/completed/").ToArray())

        Dim fetched = Path.GetTempFileName()
        Assert.True(client.GetFile("/sampling/completed/", "job1.xml", fetched))
        Assert.Equal("job data", File.ReadAllText(fetched))
    End Sub

    <Fact>
    Public Sub FtpClientReportsFailuresWithoutThrowing()
        NewFtpSite()
        Dim client As New FTPClient()
        Assert.False(client.GetFile("/sampling/completed/", "job1.xml", Path.GetTempFileName()))
        Assert.False(client.Connect("", "user", "secret"))
        Assert.False(client.IsConnected())

        Assert.True(client.Connect("ftp.example", "user", "secret"))
        Assert.Null(client.GetDirectory("/no/such/folder/"))
        Assert.False(client.GetFile("/sampling/completed/", "missing.xml", Path.GetTempFileName()))
    End Sub

End Class
