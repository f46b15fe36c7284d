''' <summary>
''' Exposes one shared RtfDocument instance, common to every caller in the program.
''' </summary>
Public Class RTFHelper

    Public Shared thisRTF As New ESCommon.Rtf.RtfDocument

End Class
