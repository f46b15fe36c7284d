''' <summary>
''' Small window that tells the user long work is running. It is shown without blocking, so the
''' caller carries on and hides it when done.
''' </summary>
Public Class frmPleaseWait

    Public Sub ShowForm(ByVal message As String)
        lblMessage.Text = message
        Show()
        ' Paints the message before the caller's blocking work starts.
        Application.DoEvents()
    End Sub

End Class
