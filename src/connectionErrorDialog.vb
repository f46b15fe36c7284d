''' <summary>
''' Reports a connection error and lets the user test the internet connection, retry or quit.
''' Callers call setMessage before showing the dialog, because it clears the previous state, and
''' then read shouldRetry after it closes. shouldRetry is True only when Try Again was pressed.
''' </summary>
Public Class connectionErrorDialog

    Public dialog As ModalHelper = New ModalHelper(Me) With {.anchorScope = frmMain}
    Public shouldRetry As Boolean = False

    Private Sub ConnectionError_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dialog.UpdateSizeAndPosition()
    End Sub

    Public Sub setMessage(message As String)
        ErrorMessageText.Text = message
        shouldRetry = False
        TestResultLabel.Text = ""
    End Sub

    Private Sub TestButton_Click(sender As Object, e As EventArgs) Handles TestButton.Click
        ' The test only updates the label, so it does not set shouldRetry and does not close the
        ' dialog.
        Dim result As Boolean = BBCoreWSHelper.TestInternet()
        If result = True Then
            TestResultLabel.Text = "Connection successful"
            TestResultLabel.ForeColor = Color.Green
        Else
            TestResultLabel.Text = "Connection failed"
            TestResultLabel.ForeColor = Color.Red
        End If
    End Sub

    Private Sub TryAgainButton_Click(sender As Object, e As EventArgs) Handles TryAgainButton.Click
        Me.shouldRetry = True
        dialog.isFormOpen = False
        Me.Close()
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        ' Ends the whole program instead of returning to the caller, and End stops execution at
        ' once.
        Application.Exit()
        End
    End Sub
End Class
