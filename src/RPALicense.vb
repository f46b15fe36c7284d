' Pairs a website address with one other text value, both supplied together through the
' constructor.
Option Strict On
Option Explicit On
Option Infer Off

Public Class RPALicense
    Public WebSiteAddress As String
    Public Other As String

    Public Sub New(ByVal thisWebSiteAddress As String, ByVal thisOther As String)
        WebSiteAddress = thisWebSiteAddress
        Other = thisOther
    End Sub
End Class
