Imports System.IO

''' <summary>
''' Uploads the chosen BBA file, as it is, to the inbox and has the inbox processed, as the PWXML
''' imports do.
''' </summary>
Public Class frmUploadBBA

    Public dialog As New ModalHelper(Me) With {.anchorScope = MapHelper.MainMap}

    Private Sub frmUploadBBA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dialog.UpdateSizeAndPosition()
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        If openFile.ShowDialog() = DialogResult.OK Then
            txtFilename.Text = openFile.FileName
            btnUpload.Enabled = True
        End If
    End Sub

    Private Sub btnUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpload.Click
        ' The inbox copy keeps only the file name, not the local folder.
        BBCoreWSHelper.UploadFileToInbox(txtFilename.Text, Path.GetFileName(txtFilename.Text))
        BBCoreWSHelper.ProcessInbox(True)
        MsgBox("Import complete. The file has been uploaded to your inbox in WebTrack 3")
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
