Imports BlackBoxCore.BBCoreWS

''' <summary>
''' The program's side of the BlackBoxCore web service. This part holds sign-in: the signed-in
''' user, the account's expiry and the licence unlocks that come with a sign-in.
''' </summary>
Partial Public Class BBCoreWSHelper

    ''' <summary>
    ''' Names this program to the web services; every call sends it first.
    ''' </summary>
    Public Shared APIKey As String = "BlackBoxCore"

    ''' <summary>
    ''' GUID of the signed-in user, as the services send it; "" until Login succeeds.
    ''' </summary>
    Public Shared UserGuid As String = ""

    ''' <summary>
    ''' Set by Login. An expired account still signs in, with every licence flag off.
    ''' </summary>
    Public Shared AccountExpired As Boolean = False

    ''' <summary>
    ''' True when the BlackBoxCore service answers. Any failure counts as no connection.
    ''' </summary>
    Public Shared Function TestInternet() As Boolean
        Try
            Return EndPoints.GetBlackBoxCoreService().TestConnection()
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Signs in with the saved username and password. Returns the user's GUID, or "" when the
    ''' service refuses them. On success it sets UserGuid and AccountExpired, then the licence
    ''' unlocks from the account's unlock data (after AccountExpired, which masks them).
    ''' </summary>
    Public Shared Function Login() As String
        Dim response As LoginResponse = EndPoints.GetBlackBoxCoreService().Login(APIKey, Settings.username, Settings.password)

        UserGuid = If(response.UserGuid, "")
        If UserGuid = "" Then Return ""

        AccountExpired = response.AccountExpired
        License.CheckUnlockData(response.UnlockData)
        Return UserGuid
    End Function

    ''' <summary>
    ''' The signed-in user's GUID, signing in first when nobody is. A failed sign-in gives
    ''' Guid.Empty, which the services refuse.
    ''' </summary>
    Public Shared Function UserGuidCheck() As Guid
        If UserGuid = "" Then Login()

        Dim result As Guid
        Guid.TryParse(UserGuid, result)
        Return result
    End Function

    ''' <summary>
    ''' Sends a voucher code for the signed-in account. When IsSuccess is False, ErrorMessage says
    ''' why.
    ''' </summary>
    Public Shared Function UnlockWithVoucherCode(ByVal voucherCode As String) As VoucherResponse
        Return EndPoints.GetBlackBoxCoreService().UnlockWithVoucherCode(APIKey, UserGuidCheck().ToString(), voucherCode)
    End Function

End Class
