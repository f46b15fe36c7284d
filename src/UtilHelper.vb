''' <summary>
''' The "please wait" window shown while long work runs.
''' </summary>
Public Class UtilHelper

    Public Shared Sub ShowPleaseWait(ByVal message As String)
        frmPleaseWait.ShowForm(message)
    End Sub

    Public Shared Sub HidePleaseWait()
        frmPleaseWait.Hide()
    End Sub

End Class
