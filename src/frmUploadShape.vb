Imports System.IO

''' <summary>
''' Turns a shape file of rate polygons into a VRT job for the field selected in the tree, rates
''' from the chosen column of its .dbf, and uploads it.
''' </summary>
Public Class frmUploadShape

    Public dialog As New ModalHelper(Me) With {.anchorScope = MapHelper.MainMap}

    Private Sub frmUploadShape_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblFieldName.Text = CustomerStore.GetState().selectedField?.Name
        dialog.UpdateSizeAndPosition()
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        If openFile.ShowDialog() = DialogResult.OK Then OpenShapeFile(openFile.FileName)
    End Sub

    ''' <summary>
    ''' Takes the shape file and offers the columns of the .dbf beside it, in their order, so a
    ''' column's list index is its index in the .dbf.
    ''' </summary>
    Public Sub OpenShapeFile(ByVal filename As String)
        txtFilename.Text = filename
        Dim dbf As New PWDBase
        dbf.DBFReadFile(Path.ChangeExtension(filename, "dbf"))
        drpColumn.Items.Clear()
        For Each dbfField As DBFFieldsType In dbf.DBFFields
            drpColumn.Items.Add(dbfField.FieldName)
        Next
    End Sub

    Private Sub btnUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpload.Click
        If CustomerStore.GetState().selectedField Is Nothing Then
            MsgBox("Please select a field", MsgBoxStyle.OkOnly, "Problem")
            Return
        End If
        If drpColumn.SelectedIndex = -1 Then
            MsgBox("Please select a column for the rate", MsgBoxStyle.OkOnly, "Problem")
            Return
        End If

        ShapeImportHelper.ImportVRTFile(txtFilename.Text, drpColumn.SelectedIndex)
        MsgBox("Import complete. The file has been uploaded to your inbox in WebTrack 3")
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
