''' <summary>
''' What differs between builds: the banner colour and the FTP site that exports go to.
''' </summary>
Public Class BuildConfig

    Public Shared BannerColour As Color = Color.LightSteelBlue

    ''' <summary>
    ''' FTP host, user and password, read by FTPAxService through Settings.base64Decode. The host
    ''' is this machine, where the FTP site is a local folder that takes any login, so the build
    ''' holds no login of its own.
    ''' </summary>
    Public Shared AxIP As String = "127.0.0.1"
    Public Shared AxUser As String = "anonymous"
    Public Shared AxPWD As String = ""

End Class

''' <summary>
''' The configuration this build was made as.
''' </summary>
Public Class ActiveConfiguration

    Public Shared CurrentConfiguration As CoreConfigurations = CoreConfigurations.Release

End Class
