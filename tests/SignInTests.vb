''' <summary>
''' Sign-in through BBCoreWSHelper against the WebTrack stand-in, whose licence always refuses.
''' </summary>
<Collection("WebTrack")>
Public Class SignInTests

    Private ReadOnly webTrack As WebTrackFixture

    Public Sub New(webTrack As WebTrackFixture)
        Me.webTrack = webTrack
    End Sub

    <Fact>
    Public Sub SignInAcceptsTheAccountButLeavesItExpiredWithEveryFeatureOff()
        ' The test's own call turns the features on, so the sign-in must be what turns them off.
        BBCoreWSHelper.AccountExpired = False
        License.CheckUnlockData("1,1,1,1,1,1,1,1,1,5,5,5,5")

        Assert.True(BBCoreWSHelper.TestInternet())
        webTrack.SignIn()

        Assert.NotEqual(Guid.Empty, BBCoreWSHelper.UserGuidCheck())
        Assert.True(BBCoreWSHelper.AccountExpired)
        Assert.False(License.CheckFieldRecording())
        Assert.False(License.CheckPKMgpHMapping())
        Assert.Equal(0S, License.MaxDevices)

        Dim voucher = BBCoreWSHelper.UnlockWithVoucherCode("ABC-DEF-GHI")
        Assert.False(voucher.IsSuccess)
        Assert.NotEqual("", voucher.ErrorMessage)
    End Sub

    <Fact>
    Public Sub SignInRefusesAWrongPassword()
        BlackBoxCore.Settings.username = WebTrackFixture.Username
        BlackBoxCore.Settings.password = "not the password"

        Assert.Equal("", BBCoreWSHelper.Login())
        Assert.Equal(Guid.Empty, BBCoreWSHelper.UserGuidCheck())
    End Sub

End Class
