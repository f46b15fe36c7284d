''' <summary>
''' Shows the mapping provider and map caching settings in a modal dialog. On load, it copies the
''' stored values into the controls. Save writes them back, persists them, reruns map setup so the
''' new provider applies, and closes. Cancel closes without saving.
''' </summary>
Public Class frmSettingsMappingOptions

    Public dialog As New ModalHelper(Me) With {.anchorScope = My.Forms.frmMain}

    Private Sub frmSettingsMappingOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        drpMapProvider.SelectedIndex = Settings.MappingProvider
        chkCacheMaps.Checked = Settings.CacheMaps
        dialog.UpdateSizeAndPosition()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Settings.MappingProvider = CShort(drpMapProvider.SelectedIndex)
        Settings.CacheMaps = chkCacheMaps.Checked
        Settings.WriteSettings()
        MapHelper.SetupMap()
        Me.Close()
    End Sub
End Class
