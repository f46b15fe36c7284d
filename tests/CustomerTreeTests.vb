Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' The customer tree against the WebTrack stand-in: BBCoreWSHelper loads it into CustomerData, and
''' the edit forms and CustomerStore work on it as the tree's menus drive them. Each test adds its
''' own customer, since the stand-in's account is shared by the collection.
''' </summary>
<Collection("WebTrack")>
Public Class CustomerTreeTests

    Private ReadOnly customerGuid As String

    Public Sub New(webTrack As WebTrackFixture)
        webTrack.SignIn()
        customerGuid = CustomerInfoWS.AddCustomerWithExternalId("Tree Test " & Guid.NewGuid().ToString("N"), "").data.CustomerGuid
        BBCoreWSHelper.UpdateListOfCustomersFaster()
    End Sub

    ''' <summary>
    ''' Types the text into the form's text box and clicks the button, as the user does.
    ''' </summary>
    Private Shared Sub EnterAndClick(form As Form, textBoxName As String, text As String, buttonName As String)
        form.Show()
        form.Controls.Find(textBoxName, True)(0).Text = text
        CType(form.Controls.Find(buttonName, True)(0), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' Adds a farm with one field through frmAddFarm and frmAddField, leaving both selected.
    ''' </summary>
    Private Function AddFarmWithField(farmName As String, fieldName As String) As Field
        EnterAndClick(New frmAddFarm With {.SelectedCustomerGuid = customerGuid}, "txtFarmName", farmName, "btnAdd")
        Dim customer As Customer = CustomerData.GetCustomerFromGuid(customerGuid)
        Dim farm As Farm = customer.Farms.Single(Function(found) found.Name = farmName)
        CustomerStore.SetState(New CustomerAction(CustomerActionType.UPDATE_SELECTED_FARM, New CustomerPayload(customer, farm)))
        Return AddField(fieldName)
    End Function

    ''' <summary>
    ''' Adds a field to the selected farm through frmAddField, leaving it selected.
    ''' </summary>
    Private Function AddField(fieldName As String) As Field
        EnterAndClick(New frmAddField, "txtFieldName", fieldName, "btnAdd")
        Dim state As CustomerState = CustomerStore.GetState()
        Dim field As Field = state.selectedFarm.Fields.Single(Function(found) found.Name = fieldName)
        CustomerStore.SetState(New CustomerAction(CustomerActionType.UPDATE_SELECTED_FIELD, New CustomerPayload(state.selectedCustomer, state.selectedFarm, field)))
        Return field
    End Function

    ''' <summary>
    ''' Reloads the customer's farms and the farm's fields from the server, as opening the tree's
    ''' nodes does.
    ''' </summary>
    Private Function ReloadFarm(farmGuid As String) As Farm
        BBCoreWSHelper.UpdateListOfFarmsFaster(customerGuid)
        BBCoreWSHelper.UpdateListOfFieldsFaster(customerGuid, farmGuid)
        Return CustomerData.GetFarmFromGuid(customerGuid, farmGuid)
    End Function

    <Fact>
    Public Sub AddedFarmAndFieldLoadIntoTheTreeFromTheServer()
        Dim field As Field = AddFarmWithField("Home Farm", "North Field")
        Dim state As CustomerState = CustomerStore.GetState()
        Assert.Equal(1, state.selectedCustomer.farmCount)
        Assert.Equal(1, state.selectedFarm.fieldCount)

        BBCoreWSHelper.UpdateListOfCustomersFaster()
        Dim customer As Customer = CustomerData.GetCustomerFromGuid(customerGuid)
        Assert.Equal(1, customer.farmCount)
        Assert.Empty(customer.Farms)

        Dim farm As Farm = ReloadFarm(state.selectedFarm.Guid)
        Assert.Equal("Home Farm", farm.Name)
        Assert.Equal(1, farm.fieldCount)
        Assert.Equal(field.Guid, farm.Fields.Single().Guid)
        Assert.Equal("North Field", CustomerData.GetFieldNameFromGuid(customerGuid, farm.Guid, field.Guid))
        Assert.True(CustomerData.CheckFieldNameExists(customerGuid, farm.Guid, "North Field"))
    End Sub

    <Fact>
    Public Sub RenamedFarmAndFieldKeepTheirNewNamesOnTheServer()
        Dim field As Field = AddFarmWithField("Old Farm", "Old Field")
        Dim farmGuid As String = CustomerStore.GetState().selectedFarm.Guid

        Dim editField As New frmEditField
        EnterAndClick(editField, "txtFieldName", "New Field", "btnEdit")
        Assert.Equal(DialogResult.OK, editField.DialogResult)
        Dim editFarm As New frmEditFarm
        EnterAndClick(editFarm, "txtFarmName", "New Farm", "btnEdit")
        Assert.Equal(DialogResult.OK, editFarm.DialogResult)

        Dim farm As Farm = ReloadFarm(farmGuid)
        Assert.Equal("New Farm", farm.Name)
        Assert.Equal("New Field", farm.Fields.Single().Name)
        ' The reload keeps the objects the store holds, so the selection shows the new names too.
        Assert.Same(field, farm.Fields.Single())
    End Sub

    <Fact>
    Public Sub RenamingTheFirstFarmRebuildsTheTreeWhileTheNextFarmIsNotOpened()
        AddFarmWithField("First Farm", "First Field")
        AddFarmWithField("Second Farm", "Second Field")
        BBCoreWSHelper.UpdateListOfCustomersFaster()
        ' The main form's tree after Refresh Tree, the customer and its first farm opened.
        Dim main As New frmMain
        Dim tree = Find(Of TreeView)(main, "treFarmFieldList")
        Dim customerTree As New CustomerTree(tree, main)
        ' Made on screen, as the tree raises its select events only then.
        Assert.NotEqual(IntPtr.Zero, tree.Handle)
        customerTree.ResetFarmFieldTree()
        Dim customerNode As TreeNode = tree.Nodes(customerGuid)
        tree.SelectedNode = customerNode
        tree.SelectedNode = customerNode.Nodes(0)

        ' As the farm menu's Edit Farm does.
        EnterAndClick(New frmEditFarm, "txtFarmName", "Renamed Farm", "btnEdit")
        customerTree.UpdateTreeForCustomer(CustomerStore.GetState().selectedCustomer)
        Assert.Equal({"Renamed Farm", "Second Farm"}, customerNode.Nodes.Cast(Of TreeNode)().Select(Function(node) node.Text))
        Assert.Same(customerNode.Nodes(0), tree.SelectedNode)
        main.Dispose()
    End Sub

    <Fact>
    Public Sub DeletedFieldAndFarmAreGoneFromTheServer()
        Dim field As Field = AddFarmWithField("Gone Farm", "Gone Field")
        Dim state As CustomerState = CustomerStore.GetState()
        AddField("Kept Field")

        ' As the field menu's Delete Field does.
        BBCoreWSHelper.DeleteField(field.Guid)
        CustomerData.deleteFieldForFarm(field, state.selectedFarm)
        Dim farm As Farm = ReloadFarm(state.selectedFarm.Guid)
        Assert.Equal("Kept Field", farm.Fields.Single().Name)

        ' As the farm menu's Delete Farm does; the farm's fields go with it.
        Assert.True(BBCoreWSHelper.DeleteFarm(farm.Guid))
        CustomerData.deleteFarmForCustomer(farm, state.selectedCustomer)
        Assert.Equal(-1, CustomerData.GetFarmIndexFromGuid(customerGuid, farm.Guid))
        BBCoreWSHelper.UpdateListOfFarmsFaster(customerGuid)
        Assert.Empty(CustomerData.GetCustomerFromGuid(customerGuid).Farms)
        Assert.False(BBCoreWSHelper.DeleteFarm(farm.Guid))
        Assert.Equal("", BBCoreWSHelper.AddField(farm.Guid, "Orphan Field"))
    End Sub

    <Fact>
    Public Sub SyncOfACustomerReachesItsFarmsAndFieldsAndClearSyncTurnsAllOff()
        Dim field As Field = AddFarmWithField("Sync Farm", "Sync Field")
        Dim farmGuid As String = CustomerStore.GetState().selectedFarm.Guid

        Assert.True(BBCoreWSHelper.SyncCustomer(customerGuid, 1))
        Assert.True(BBCoreWSHelper.SyncField(field.Guid, 0))
        BBCoreWSHelper.UpdateListOfCustomersFaster()
        Dim farm As Farm = ReloadFarm(farmGuid)
        Assert.Equal(1, CustomerData.GetCustomerFromGuid(customerGuid).Sync)
        Assert.Equal(1, farm.Sync)
        Assert.Equal(0, farm.Fields.Single().Sync)

        Assert.True(BBCoreWSHelper.SyncFarm(farmGuid, 1))
        Assert.Equal(1, ReloadFarm(farmGuid).Fields.Single().Sync)

        BBCoreWSHelper.ClearSync()
        BBCoreWSHelper.UpdateListOfCustomersFaster()
        farm = ReloadFarm(farmGuid)
        Assert.Equal(0, CustomerData.GetCustomerFromGuid(customerGuid).Sync)
        Assert.Equal(0, farm.Sync)
        Assert.Equal(0, farm.Fields.Single().Sync)
    End Sub

    <Fact>
    Public Sub SelectionChangesRaiseTheChangeEventAndClearTheLevelsBelow()
        Dim field As Field = AddFarmWithField("Store Farm", "Store Field")
        Dim customer As Customer = CustomerStore.GetState().selectedCustomer
        Dim seen As New List(Of CustomerSelectedType)
        Dim listener As CustomerStore.stateChangeEventHandler = Sub(state) seen.Add(state.getSelectedType())
        AddHandler CustomerStore.stateChange, listener
        Try
            Dim state As CustomerState = CustomerStore.SetState(New CustomerAction(CustomerActionType.UPDATE_SELECTED_CUSTOMER, New CustomerPayload(customer)))
            Assert.Same(customer, state.selectedCustomer)
            Assert.Null(state.selectedFarm)
            Assert.Null(state.selectedField)
            CustomerStore.SetState(New CustomerAction(CustomerActionType.CLEAR_ALL, Nothing))
            Assert.Null(CustomerStore.GetState().selectedCustomer)
        Finally
            RemoveHandler CustomerStore.stateChange, listener
        End Try
        Assert.Equal("CUSOTMER NONE", String.Join(" ", seen))
    End Sub

    <Fact>
    Public Sub TheMapFindsTheCustomersPostcodeWhereItsFieldsLie()
        Dim field As Field = AddFarmWithField("Map Farm", "Map Field")
        FieldInfoWS.AddFieldInfoWithoutCurrentFieldUpdate(field, New FieldInfoReference("SO 12345 67890", 52.5, -1.25), 4.2, New SoilType(), New SoilTexture())
        Dim info As CustomerInfo = CustomerInfoWS.GetCustomerInfoByGUID(Guid.Parse(customerGuid))
        CustomerInfoWS.UpdateCustomerInfo(New RecordingWS.EditCustomerDTO With {.CustomerId = info.customerId, .CompanyName = info.companyName, .Postcode = "QX9 7TT"})

        ' As the map does when the selected farm or field has no boundary.
        Dim position As PointF = BBCoreWSHelper.GetLatLngFromSearch("qx97tt")
        Assert.Equal(New PointF(-1.25F, 52.5F), position)
        Assert.Equal(position, BBCoreWSHelper.GetFarmLatLng(customerGuid))
        Assert.Equal(PointF.Empty, BBCoreWSHelper.GetLatLngFromSearch("QX9 7TU"))
    End Sub

End Class
