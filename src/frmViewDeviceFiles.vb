Imports BlackBoxCore.BlackBoxWS

''' <summary>
''' Lists every file a device sent, by folder; Save As writes the selected one to disk.
''' </summary>
Public Class frmViewDeviceFiles
    Public SelectedDeviceGuid As String

    Private Sub frmViewDeviceFiles_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        grdFiles.Rows.Clear()
        For Each file As DeviceFileDTO In BBCoreWSHelper.GetListOfDeviceFiles(SelectedDeviceGuid, "")
            grdFiles.Rows.Add(file.Folder, file.Filename, file.DateModified.ToString, file.Size.ToString)
        Next
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If grdFiles.SelectedRows.Count = 0 Then
            MsgBox("Please select a file first", vbOKOnly, "Problem")
            Return
        End If
        Dim row As DataGridViewRow = grdFiles.SelectedRows(0)
        Using saveDialog As New SaveFileDialog With {.FileName = row.Cells(1).Value}
            If saveDialog.ShowDialog() = DialogResult.OK Then
                IO.File.WriteAllText(saveDialog.FileName, BBCoreWSHelper.GetDeviceFile(SelectedDeviceGuid, row.Cells(0).Value, row.Cells(1).Value))
            End If
        End Using
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
