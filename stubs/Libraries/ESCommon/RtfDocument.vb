' Stand-in for the ESCommon.Rtf library, which no registry serves here. The program only creates
' a document and calls nothing on it.
Namespace ESCommon.Rtf

    Public Class RtfDocument
    End Class

End Namespace
