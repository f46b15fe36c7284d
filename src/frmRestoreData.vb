''' <summary>
''' Restores the local copies (LocalStorage) of the selected field's job files from the server,
''' replacing what is there, as after the local files were lost or damaged.
''' </summary>
Public Class frmRestoreData
    Public dialog As New ModalHelper(Me) With {.anchorScope = frmMain}

    Private Sub frmRestoreData_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dialog.UpdateSizeAndPosition()
    End Sub

    Private Sub btnRestore_Click(sender As Object, e As EventArgs) Handles btnRestore.Click
        Dim restored As Integer = 0
        For Each job As Job In CustomerData.Jobs
            If WebSync.CheckLocalFileAndDownload(job.XMLFilename, True) Then restored += 1
        Next
        lblStatus.Text = restored & " job files restored"
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
