''' <summary>
''' Builds a sample plan for the selected field from its boundary: a normal grid of sample points at
''' the grid size given, saved and uploaded as the field's new point job.
''' </summary>
Public Class frmBuildPlanFromField
    Public dialog As New ModalHelper(Me) With {.anchorScope = frmMain}

    Private Sub frmBuildPlanFromField_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtGridSize.Text = Math.Round(Settings.SamplingGridSize, 1).ToString
        dialog.UpdateSizeAndPosition()
    End Sub

    Private Sub btnBuild_Click(sender As Object, e As EventArgs) Handles btnBuild.Click
        Dim state As CustomerState = CustomerStore.GetState()

        ' The same checks as frmCreateSamplePlan and the Create Sample Plan menu item.
        If Not IsNumeric(txtGridSize.Text) Then
            MsgBox("Please enter a valid grid size", MsgBoxStyle.OkOnly, "Problem")
            Exit Sub
        End If
        If Convert.ToDouble(txtGridSize.Text) < 10 Or Convert.ToDouble(txtGridSize.Text) > 500 Then
            MsgBox("Please enter a valid grid size belween 10 and 500 meters", MsgBoxStyle.OkOnly, "Problem")
            Exit Sub
        End If
        ' Loads the field's boundary into CustomerData.CurrentBoundary, which the grid is laid over.
        If Not BoundaryHelper.CheckForLocalBoundary(state.selectedField.Guid) Then
            MsgBox("Please create a boundary before creating a sample plan")
            Exit Sub
        End If
        Settings.SamplingGridSize = Convert.ToDouble(txtGridSize.Text)
        Settings.WriteSettings()

        NewPointJob.BuildNormalGrid(Settings.SamplingGridSize)
        NewPointJob.BuildXML(state.selectedCustomer.Guid, state.selectedFarm.Guid, state.selectedField.Guid, "Normal Grid")

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
