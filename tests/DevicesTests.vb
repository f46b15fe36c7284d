Imports System.Windows.Forms

''' <summary>
''' Devices, vehicles, implements, operators and job types through their dialogs and
''' BBCoreWSHelper, against the WebTrack stand-in's BlackBox service, as the device tabs use them.
''' </summary>
<Collection("WebTrack")>
Public Class DevicesTests

    ''' <summary>
    ''' Signing in is all the shared setup there is; each test creates and deletes its own records.
    ''' </summary>
    Public Sub New(webTrack As WebTrackFixture)
        webTrack.SignIn()
    End Sub

    ''' <summary>
    ''' Shows the dialog, fills its controls by name, then clicks the button, as the user would.
    ''' </summary>
    Private Shared Function RunDialog(dialog As Form, fill As Action(Of Func(Of String, Control)), button As String) As DialogResult
        ' The dialog is shown before the click because PerformClick ignores a button that cannot
        ' be selected. Controls(name) looks only at the dialog's direct children and gives Nothing
        ' for a missing name, so a misnamed or nested control fails with a NullReferenceException.
        dialog.Show()
        fill(Function(name) dialog.Controls(name))
        CType(dialog.Controls(button), Button).PerformClick()
        ' The result is whatever the button's handler set, or None if it set nothing.
        Return dialog.DialogResult
    End Function

    <Fact>
    Public Sub VehicleIsAddedEditedAndDeleted()
        Assert.Equal(DialogResult.OK, RunDialog(New frmAddVehicle, Sub(c)
                                                                       c("txtVehicleName").Text = "Tractor 1"
                                                                       c("txtRegistration").Text = "AB12 CDE"
                                                                   End Sub, "btnAdd"))
        ' The list is reloaded from the service before the lookup; FindVehicleIndexByName gives -1
        ' when no vehicle has the name.
        BBCoreWSHelper.UpdateListOfVehicles()
        Dim index As Integer = CustomerData.FindVehicleIndexByName("Tractor 1")
        Assert.Equal("AB12 CDE", CustomerData.Vehicles(index).Registration)

        ' The edit dialog starts with the vehicle's current values and only the name changes, so a
        ' registration that is still "AB12 CDE" shows that untouched fields are kept.
        Dim edit As New frmEditVehicle With {.VehicleGuid = CustomerData.Vehicles(index).Guid, .VehicleName = "Tractor 1", .VehicleRegistration = "AB12 CDE"}
        Assert.Equal(DialogResult.OK, RunDialog(edit, Sub(c) c("txtVehicleName").Text = "Tractor 2", "btnEdit"))
        BBCoreWSHelper.UpdateListOfVehicles()
        ' The old name has gone, so the vehicle was renamed rather than a second one added.
        Assert.Equal(-1, CustomerData.FindVehicleIndexByName("Tractor 1"))
        Assert.Equal("AB12 CDE", CustomerData.Vehicles(CustomerData.FindVehicleIndexByName("Tractor 2")).Registration)

        ' Deletion goes through the helper directly; edit.VehicleGuid still holds the guid set
        ' above.
        Assert.True(BBCoreWSHelper.DeleteVehicle(edit.VehicleGuid))
        BBCoreWSHelper.UpdateListOfVehicles()
        Assert.Equal(-1, CustomerData.FindVehicleIndexByName("Tractor 2"))
    End Sub

    <Fact>
    Public Sub ImplementIsAddedEditedAndDeleted()
        Assert.Equal(DialogResult.OK, RunDialog(New frmAddImplement, Sub(c)
                                                                         c("txtImplementName").Text = "Sprayer"
                                                                         ' NumericUpDown.Value is a Decimal; the stored Width
                                                                         ' is compared as the Double 24.0 below.
                                                                         CType(c("numWidth"), NumericUpDown).Value = 24
                                                                         CType(c("chkSwitch"), CheckBox).Checked = True
                                                                     End Sub, "btnAdd"))
        BBCoreWSHelper.UpdateListOfImplements()
        Dim added As Implement = CustomerData.ImplementList(CustomerData.FindImplementIndexByName("Sprayer"))
        Assert.Equal(24.0, added.Width)
        Assert.True(added.Switch)

        Dim edit As New frmEditImplement With {.ImplementGuid = added.Guid, .ImplementName = added.Name, .ImplementWidth = added.Width, .ImplementSwitch = added.Switch}
        Assert.Equal(DialogResult.OK, RunDialog(edit, Sub(c)
                                                          ' The dialog opens with the implement's width; only the switch changes.
                                                          Assert.Equal(24D, CType(c("numWidth"), NumericUpDown).Value)
                                                          CType(c("chkSwitch"), CheckBox).Checked = False
                                                      End Sub, "btnEdit"))
        BBCoreWSHelper.UpdateListOfImplements()
        Dim edited As Implement = CustomerData.ImplementList(CustomerData.FindImplementIndexByName("Sprayer"))
        ' The width survives an edit that changed only the switch.
        Assert.Equal(24.0, edited.Width)
        Assert.False(edited.Switch)

        Assert.True(BBCoreWSHelper.DeleteImplement(added.Guid))
        BBCoreWSHelper.UpdateListOfImplements()
        Assert.Equal(-1, CustomerData.FindImplementIndexByName("Sprayer"))
    End Sub

    <Fact>
    Public Sub OperatorIsAddedEditedAndDeleted()
        Assert.Equal(DialogResult.OK, RunDialog(New frmAddOperator, Sub(c) c("txtOperatorName").Text = "Sam", "btnAdd"))
        BBCoreWSHelper.UpdateListOfOperators()
        ' The guid is kept so that after the rename the same record can be found under its new
        ' name.
        Dim operatorGuid As String = CustomerData.Operators(CustomerData.FindOperatorIndexByName("Sam")).Guid

        Assert.Equal(DialogResult.OK, RunDialog(New frmEditOperator With {.OperatorGuid = operatorGuid, .OperatorName = "Sam"}, Sub(c) c("txtOperatorName").Text = "Sam Smith", "btnEdit"))
        BBCoreWSHelper.UpdateListOfOperators()
        ' The same guid under the new name shows the edit changed the operator in place.
        Assert.Equal(operatorGuid, CustomerData.Operators(CustomerData.FindOperatorIndexByName("Sam Smith")).Guid)

        Assert.True(BBCoreWSHelper.DeleteOperator(operatorGuid))
        BBCoreWSHelper.UpdateListOfOperators()
        Assert.Equal(-1, CustomerData.FindOperatorIndexByName("Sam Smith"))
    End Sub

    <Fact>
    Public Sub JobTypeIsAddedEditedAndDeleted()
        Assert.Equal(DialogResult.OK, RunDialog(New frmAddJobType, Sub(c) c("txtJobTypeName").Text = "Rolling", "btnAdd"))
        BBCoreWSHelper.UpdateListOfJobTypes()
        ' The id is kept, as the operator's guid was, to check the edit keeps the record's
        ' identity.
        Dim id As String = CustomerData.JobTypes(CustomerData.FindJobTypesIndexByName("Rolling")).id

        Assert.Equal(DialogResult.OK, RunDialog(New frmEditJobType With {.JobTypeId = id, .JobTypeName = "Rolling"}, Sub(c) c("txtJobTypeName").Text = "Cambridge Rolling", "btnEdit"))
        BBCoreWSHelper.UpdateListOfJobTypes()
        Assert.Equal(id, CustomerData.JobTypes(CustomerData.FindJobTypesIndexByName("Cambridge Rolling")).id)

        Assert.True(BBCoreWSHelper.DeleteJobType(id))
        BBCoreWSHelper.UpdateListOfJobTypes()
        Assert.Equal(-1, CustomerData.FindJobTypesIndexByName("Cambridge Rolling"))
    End Sub

    <Fact>
    Public Sub DeviceIsAddedWithinTheLicencesCountEditedAndDeleted()
        ' The stand-in's licence allows no device, so the test's own call allows one.
        BBCoreWSHelper.AccountExpired = False
        License.CheckUnlockData("1,0,0,0,0,0,0,0,0,1,1,1,1")
        ' Device types and models are loaded before the add dialog opens. Its model combo is
        ' indexed by position in CustomerData.DeviceModels, so the combo must list the models in
        ' that order.
        BBCoreWSHelper.UpdateListOfDeviceTypes()
        BBCoreWSHelper.UpdateListOfDeviceModels()
        BBCoreWSHelper.UpdateListOfDevices()
        ' With no device added yet, the count is within what the licence allows.
        Assert.True(License.CheckNumberOfDevices(CustomerData.Devices.Count))

        Assert.Equal(DialogResult.OK, RunDialog(New frmAddDevice, Sub(c)
                                                                      c("txtDeviceName").Text = "Scout 1"
                                                                      ' FindIndex gives -1 if no model has id "4", and
                                                                      ' that would clear the combo's selection.
                                                                      CType(c("cboDeviceModel"), ComboBox).SelectedIndex = CustomerData.DeviceModels.FindIndex(Function(m) m.id = "4")
                                                                      CType(c("chkTracking"), CheckBox).Checked = True
                                                                  End Sub, "btnAdd"))
        BBCoreWSHelper.UpdateListOfDevices()
        Dim device As Device = CustomerData.Devices(CustomerData.FindDeviceIndexByName("Scout 1"))
        ' The model is chosen by the string id "4" and stored as the number 4.
        Assert.Equal(4, device.DeviceBlackBoxModel)
        Assert.True(device.TrackingEnabled)
        ' The one device the licence allows is used, so Add Device now refuses.
        Assert.False(License.CheckNumberOfDevices(CustomerData.Devices.Count))

        ' Every current value is passed in and only tracking changes, so the model must still read
        ' 4 afterwards.
        Dim edit As New frmEditDevice With {.DeviceGuid = device.Guid, .DeviceName = device.Name, .DeviceType = device.DeviceType, .DeviceModel = device.DeviceBlackBoxModel, .DeviceTracking = device.TrackingEnabled}
        Assert.Equal(DialogResult.OK, RunDialog(edit, Sub(c) CType(c("chkTracking"), CheckBox).Checked = False, "btnEdit"))
        BBCoreWSHelper.UpdateListOfDevices()
        ' The device is found again by guid after the reload, so the assertions read the service's
        ' values.
        device = CustomerData.Devices(CustomerData.FindDeviceIndexByGuid(device.Guid))
        Assert.Equal(4, device.DeviceBlackBoxModel)
        Assert.False(device.TrackingEnabled)

        Assert.True(BBCoreWSHelper.DeleteDevice(device.Guid))
        BBCoreWSHelper.UpdateListOfDevices()
        Assert.Equal(-1, CustomerData.FindDeviceIndexByGuid(device.Guid))
        ' Deleting the device brings the count back within the licence.
        Assert.True(License.CheckNumberOfDevices(CustomerData.Devices.Count))
    End Sub

    <Fact>
    Public Sub JobsAndLogRequestsWaitForTheChosenDevicesNextSync()
        ' A second device is added so the status check can show that requests reach only the
        ' device they were made for.
        Dim chosen As String = BBCoreWSHelper.AddDevice("Logger A", 1, 3, False)
        Dim other As String = BBCoreWSHelper.AddDevice("Logger B", 1, 1, False)
        BBCoreWSHelper.UpdateListOfDevices()

        Dim selectDevices As New frmSelectDevices
        ' The list box item is picked by the device's index in CustomerData.Devices, which assumes
        ' the list box shows devices in that order.
        RunDialog(selectDevices, Sub(c) CType(c("clbDevices"), CheckedListBox).SetItemChecked(CustomerData.FindDeviceIndexByGuid(chosen), True), "btnOK")
        Assert.Equal({chosen}, selectDevices.SelectedDeviceGuids)

        Dim jobGuid As String = Guid.NewGuid().ToString()
        Assert.True(BBCoreWSHelper.SyncJobWithDevice(jobGuid, chosen))
        Assert.True(BBCoreWSHelper.CopyJobWithDeviceArchiveFolder(jobGuid, chosen))
        Assert.True(BBCoreWSHelper.RequestLogCommand(chosen))
        ' A request for a device guid the service does not know is refused.
        Assert.False(BBCoreWSHelper.SyncJobWithDevice(jobGuid, Guid.NewGuid().ToString()))

        Dim status As New frmDisplayDeviceStatus
        status.Show()
        Dim rows = CType(status.Controls("grdStatus"), DataGridView).Rows
        ' Status rows follow the CustomerData.Devices order. The waiting column names the queued
        ' requests in the order they were made, separated by commas, and is empty for a device
        ' with none.
        Assert.Equal("SyncJob, CopyJobToArchive, RequestLog", rows(CustomerData.FindDeviceIndexByGuid(chosen)).Cells("StatusWaiting").Value)
        Assert.Equal("", rows(CustomerData.FindDeviceIndexByGuid(other)).Cells("StatusWaiting").Value)
        status.Close()

        ' Cleanup; the results of these deletes are not checked.
        BBCoreWSHelper.DeleteDevice(chosen)
        BBCoreWSHelper.DeleteDevice(other)
    End Sub

    <Fact>
    Public Sub ScoutDataIsProcessedASecondTime()
        ' The first run makes the ScoutMerged folder beside the device folders; the second must
        ' not take it for a device.
        FileHelper.DataFolder = IO.Path.Combine(IO.Path.GetTempPath(), "ScoutTest" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        ' The test has no assertions: it passes if neither run throws.
        ScoutHelper.ProcessScoutDataForAllDevices()
        ScoutHelper.ProcessScoutDataForAllDevices()
    End Sub

End Class
