''' <summary>
''' The program's saved settings, held as shared values. This part holds the signed-in user.
''' </summary>
Partial Public Class Settings

    ''' <summary>
    ''' Username and password that Login signs in with.
    ''' </summary>
    Public Shared username As String = ""
    Public Shared password As String = ""

End Class
