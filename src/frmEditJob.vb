''' <summary>
''' Edits the details of the job ticked in the job grid: its layer name, which the grid and the
''' map show. The caller sets SelectedJobGuid, SelectedJobIndex (its place in CustomerData.Jobs)
''' and SelectedJobFileName, then reloads the jobs. DialogResult is OK on success, Abort when the
''' service refuses, and Cancel when dismissed.
''' </summary>
Public Class frmEditJob
    Public SelectedJobGuid As String
    Public SelectedJobIndex As Integer
    Public SelectedJobFileName As String

    Public dialog As New ModalHelper(Me) With {.anchorScope = frmMain}

    Private Sub frmEditJob_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim job As Job = CustomerData.Jobs(SelectedJobIndex)
        txtJobType.Text = job.OperationType
        txtJobDate.Text = job.EndOfJob.ToString()
        txtJobFile.Text = SelectedJobFileName
        txtLayerName.Text = job.LayerName
        dialog.UpdateSizeAndPosition()
    End Sub

    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        If BBCoreWSHelper.EditJobLayerName(SelectedJobGuid, txtLayerName.Text) Then
            DialogResult = DialogResult.OK
        Else
            MsgBox("The job could not be changed")
            DialogResult = DialogResult.Abort
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
