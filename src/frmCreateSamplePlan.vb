''' <summary>
''' Lets the user choose a sampling-plan layout and grid spacing, checks and saves the spacing, then
''' passes the work to NewPointJob. Fixed grid layouts are built at once and passed to BuildXML with
''' the selected customer, farm and field. The two rotated layouts set a rotated point mode, clear
''' the map's rotated overlay and initialise the grid; they do not call BuildXML. The form closes
''' with OK after a successful create and with Cancel from the cancel button.
''' </summary>
Public Class frmCreateSamplePlan

    ''' <summary>
    ''' Helper whose UpdateSizeAndPosition is called at the end of Load, after the controls are
    ''' filled.
    ''' </summary>
    Public dialog As New ModalHelper(Me) With {.anchorScope = My.Forms.frmMain}
    Private Sub frmCreateSamplePlan_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' Checking Manual fires its CheckedChanged handler, so the grid size box starts disabled.
        radManual.Checked = True
        ' Shows the saved spacing rounded to one decimal, e.g. 25.46 appears as 25.5.
        txtGridSize.Text = Math.Round(Settings.SamplingGridSize, 1).ToString
        dialog.UpdateSizeAndPosition()
    End Sub

    Private Sub btnCreate_Click(sender As System.Object, e As System.EventArgs) Handles btnCreate.Click
        ' These three identifiers are passed to every BuildXML call below.
        Dim custGuid As String = CustomerStore.GetState.selectedCustomer.Guid
        Dim farmGuid As String = CustomerStore.GetState.selectedFarm.Guid
        Dim fieldGuid As String = CustomerStore.GetState.selectedField.Guid

        If Not IsNumeric(txtGridSize.Text) Then
            MsgBox("Please enter a valid grid size", MsgBoxStyle.OkOnly, "Problem")
            Exit Sub
        End If
        ' The range is inclusive, so 10 and 500 pass and 9.9 fails. The check also runs for
        ' Manual, where the disabled box still holds the saved size.
        If Convert.ToDouble(txtGridSize.Text) < 10 Or Convert.ToDouble(txtGridSize.Text) > 500 Then
            MsgBox("Please enter a valid grid size belween 10 and 500 meters", MsgBoxStyle.OkOnly, "Problem")
            Exit Sub
        End If
        ' Saved before any plan is built, so the next Load shows this spacing.
        Settings.SamplingGridSize = Convert.ToDouble(txtGridSize.Text)
        Settings.WriteSettings()

        If radManual.Checked Then
            ' The pending points are cleared first, so the manual plan passed to BuildXML starts
            ' with no points.
            NewPointJob.ClearNewPointJobPoints()
            NewPointJob.BuildXML(custGuid, farmGuid, fieldGuid, "Manual Plan")
        End If
        If radNormalGrid.Checked Then
            ' The builder fills NewPointJob's points at this spacing, and BuildXML then labels the
            ' plan with the layout name.
            NewPointJob.BuildNormalGrid(Convert.ToDouble(txtGridSize.Text))
            NewPointJob.BuildXML(custGuid, farmGuid, fieldGuid, "Normal Grid")
        End If
        If radHorizontalShuffle.Checked Then
            NewPointJob.BuildHorizontalShuffleGrid(Convert.ToDouble(txtGridSize.Text))
            NewPointJob.BuildXML(custGuid, farmGuid, fieldGuid, "Horizontal Shuffle Grid")
        End If
        If radVerticalShuffle.Checked Then
            NewPointJob.BuildVerticalShuffleGrid(Convert.ToDouble(txtGridSize.Text))
            NewPointJob.BuildXML(custGuid, farmGuid, fieldGuid, "Vertical Shuffle Grid")
        End If
        If radHorizontalAlternating.Checked Then
            NewPointJob.BuildHorizontalAlternatingGrid(Convert.ToDouble(txtGridSize.Text))
            NewPointJob.BuildXML(custGuid, farmGuid, fieldGuid, "Horizontal Alternating Grid")
        End If
        If radRotated.Checked Then
            NewPointJob.CurrentPointMode = NewPointMode.RotatedGrid
            NewPointJob.CurrentPointEditMode = PointEditMode.None
            NewPointJob.RotatedGridSize = Convert.ToDouble(txtGridSize.Text)
            ' The previous rotated overlay is removed before InitialiseRotatedGrid runs.
            MapHelper.ClearRotatedGridOverlay()
            Call NewPointJob.InitialiseRotatedGrid()
        End If
        If radRotatedWithZoneMap.Checked Then
            NewPointJob.CurrentPointMode = NewPointMode.RotatedGridWithZoneMap
            NewPointJob.CurrentPointEditMode = PointEditMode.None
            NewPointJob.RotatedGridSize = Convert.ToDouble(txtGridSize.Text)
            MapHelper.ClearRotatedGridOverlay()
            Call NewPointJob.InitialiseRotatedGrid()
        End If

        ' OK tells the caller that a plan was built or a rotated mode was set.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub radManual_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radManual.CheckedChanged
        ' Only Manual disables the box, because it is the one layout that does not pass the
        ' spacing on.
        txtGridSize.Enabled = False
    End Sub

    Private Sub radNormalGrid_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radNormalGrid.CheckedChanged
        txtGridSize.Enabled = True
    End Sub

    Private Sub radHorizontalShuffle_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radHorizontalShuffle.CheckedChanged
        txtGridSize.Enabled = True
    End Sub

    Private Sub radVerticalShuffle_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radVerticalShuffle.CheckedChanged
        txtGridSize.Enabled = True
    End Sub

    Private Sub radHorizontalAlternating_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radHorizontalAlternating.CheckedChanged
        txtGridSize.Enabled = True
    End Sub

    Private Sub radRotated_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radRotated.CheckedChanged
        txtGridSize.Enabled = True
    End Sub

    Private Sub radRotatedWithZoneMap_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radRotatedWithZoneMap.CheckedChanged
        txtGridSize.Enabled = True
    End Sub
End Class
