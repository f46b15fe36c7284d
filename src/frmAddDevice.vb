''' <summary>
''' Adds a device to the account: its name, type, model and whether it is tracked. The Devices tab
''' opens it only while the licence allows another device. DialogResult is OK when the service
''' took it.
''' </summary>
Public Class frmAddDevice

    Private Sub frmAddDevice_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FillList(cboDeviceType, CustomerData.DeviceTypes, "")
        FillList(cboDeviceModel, CustomerData.DeviceModels, "")
    End Sub

    ''' <summary>
    ''' Lists the names and selects the entry with selectedId, or the first entry when none has it.
    ''' </summary>
    Friend Shared Sub FillList(ByVal combo As ComboBox, ByVal list As List(Of NameAndIdDictionary), ByVal selectedId As String)
        combo.Items.Clear()
        For Each item As NameAndIdDictionary In list
            combo.Items.Add(item.name)
        Next
        If list.Count > 0 Then combo.SelectedIndex = Math.Max(0, list.FindIndex(Function(i) i.id = selectedId))
    End Sub

    ''' <summary>
    ''' The id of the selected entry; 0 when the list is empty.
    ''' </summary>
    Friend Shared Function SelectedId(ByVal combo As ComboBox, ByVal list As List(Of NameAndIdDictionary)) As Integer
        If combo.SelectedIndex = -1 Then Return 0
        Return CInt(list(combo.SelectedIndex).id)
    End Function

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        If txtDeviceName.Text = "" Then
            MsgBox("Please enter a device name")
            Exit Sub
        End If

        If BBCoreWSHelper.AddDevice(txtDeviceName.Text, SelectedId(cboDeviceType, CustomerData.DeviceTypes), SelectedId(cboDeviceModel, CustomerData.DeviceModels), chkTracking.Checked) <> "" Then
            Me.DialogResult = DialogResult.OK
        Else
            MsgBox("New Device Failed to Add")
            Me.DialogResult = DialogResult.Cancel
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtDeviceName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDeviceName.KeyPress
        ' Backspace always passes, and other keys are dropped when the validator rejects them.
        If CStr(e.KeyChar) <> vbBack Then
            If Not ValidationHelper.ValidateKeyPressForPWXML(e.KeyChar) Then e.Handled = True
        End If
    End Sub
End Class
