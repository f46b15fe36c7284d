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
        ' A second file into the folder the client is now in, named as the server names it.
        Assert.True(client.PutFile("/sampling/completed", "job2.xml", local))
        Assert.Equal({"job1.xml", "job2.xml"}, client.GetDirectory("/sampling/completed/").ToArray())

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

    ''' <summary>
    ''' The Airy transit circle at Greenwich (WGS84 51.477811N 0.001475W) is on the OSGB36 prime
    ''' meridian, in square TQ at about 538880 / 177320.
    ''' </summary>
    <Fact>
    Public Sub GeoUKHelperGivesTheGridReferenceOfAKnownPointAndBack()
        Dim greenwich As New GeoUK.Coordinates.LatitudeLongitude(51.477811, -0.001475)
        Assert.Equal("TQ 388 773", GeoUKHelper.ConvertToOSMapReferenceLong(greenwich, 3))

        Dim grid = GeoUKHelper.ConvertToEastingAndNorthing("TQ 38884 77321")
        Assert.Equal(538884, grid.Easting)
        Assert.Equal(177321, grid.Northing)

        Dim back = GeoUKHelper.ConvertToLatLongForGMap("TQ3888477321")
        Assert.InRange(back.Lat, 51.477811 - 0.00003, 51.477811 + 0.00003)
        Assert.InRange(back.Lng, -0.001475 - 0.00004, -0.001475 + 0.00004)
        Assert.Throws(Of FormatException)(Function() GeoUKHelper.ConvertToEastingAndNorthing("T 123 456"))

        ' Near the Lizard the northing has five digits; in Shetland the square letter is H.
        Assert.Equal("SW 700 115", GeoUKHelper.ConvertToOSMapReference(New GeoUK.Coordinates.EastingNorthing(170000, 11500), 3))
        Dim shetland = GeoUKHelper.ConvertToEastingAndNorthing("HU 39000 41000")
        Assert.Equal(439000, shetland.Easting)
        Assert.Equal(1141000, shetland.Northing)
    End Sub

End Class
