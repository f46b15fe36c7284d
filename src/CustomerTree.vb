''' <summary>
''' Keeps a three-level customer, farm and field TreeView in step with CustomerData and
''' CustomerStore, and draws the current selection on the main map. Each node stores its record's
''' Guid in Name, so handlers find records by walking up node parents. Children load lazily: a node
''' whose records are not fetched yet gets one "NOGUID" placeholder child, and selecting or
''' expanding that node fetches the list through BBCoreWSHelper and swaps the placeholder for real
''' nodes. Selection handlers push the chosen customer, farm or field into CustomerStore before the
''' map code reads it back, and maps are drawn only while the map tab is showing.
''' </summary>
Public Class CustomerTree


    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below bind to the tree passed to the constructor.
    ''' </summary>
    Private WithEvents farmFieldListTree As TreeView
    Private mainForm As frmMain
    ''' <summary>
    ''' Image list positions: plain icons at 0 to 2, synced icons three places later at 3 to 5,
    ''' chosen by the getImageIndex overloads.
    ''' </summary>
    Const CUSTOMER_IMAGE_INDEX As Integer = 0, CUSTOMER_IMAGE_INDEX_SYNC As Integer = 3
    Const FARM_IMAGE_INDEX As Integer = 1, FARM_IMAGE_INDEX_SYNC As Integer = 4
    Const FIELD_IMAGE_INDEX As Integer = 2, FIELD_IMAGE_INDEX_SYNC As Integer = 5

    Public Sub New(treeView As TreeView, mainForm As frmMain)
        Me.farmFieldListTree = treeView
        Me.mainForm = mainForm
    End Sub

    ''' <summary>
    ''' Runs on both selection and expansion, so expanding a node loads its placeholder children
    ''' even when it is not selected; the node's Level decides the record kind.
    ''' </summary>
    Private Sub farmFieldListTree_Selected(sender As Object, treeSelection As TreeViewEventArgs) Handles farmFieldListTree.AfterSelect, farmFieldListTree.AfterExpand
        Dim state = CustomerStore.GetState()
        Dim selectedTreeNode As TreeNode = treeSelection.Node
        If (selectedTreeNode.Level.Equals(0)) Then handleClickCustomerTreeNode(selectedTreeNode)
        If (selectedTreeNode.Level.Equals(1)) Then handleClickFarmTreeNode(selectedTreeNode)
        If (selectedTreeNode.Level.Equals(2)) Then handleClickFieldTreeNode(selectedTreeNode)
    End Sub

    ''' <summary>
    ''' Only right clicks act here; left clicks reach the handler above through AfterSelect.
    ''' </summary>
    Private Sub treFarmFieldList_MouseDown(ByVal sender As Object, ByVal eventArgs As TreeNodeMouseClickEventArgs) Handles farmFieldListTree.NodeMouseClick
        If eventArgs.Button = MouseButtons.Right Then handleRightClickOnTree(eventArgs)
    End Sub

    Private Sub handleRightClickOnTree(eventArgs As TreeNodeMouseClickEventArgs)
        Dim state = CustomerStore.GetState()
        ' Selecting the clicked node first raises AfterSelect when the selection changes, which
        ' updates the store, so the menus shown below act on the right-clicked record.
        farmFieldListTree.SelectedNode = eventArgs.Node
        If farmFieldListTree.SelectedNode.Level = 0 Then
            Me.mainForm.ctxCustomer.Show(Me.farmFieldListTree, eventArgs.Location)
        End If
        If farmFieldListTree.SelectedNode.Level = 1 Then
            ' Menu items are refreshed before the farm and field menus appear; the customer menu
            ' has no such step.
            Me.mainForm.UpdateFarmRightClickMenu()
            Me.mainForm.ctxFarm.Show(Me.farmFieldListTree, eventArgs.Location)
        End If
        If farmFieldListTree.SelectedNode.Level = 2 Then
            Me.mainForm.UpdateFieldRightClickMenu()
            Me.mainForm.ctxField.Show(Me.farmFieldListTree, eventArgs.Location)
        End If
    End Sub

    ''' <summary>
    ''' Stores the selected customer and resets map and jobs, then, if the first child is the
    ''' placeholder, fetches the customer's farms, removes the placeholder and adds a node for each
    ''' farm InCurrentView.
    ''' </summary>
    Private Sub handleClickCustomerTreeNode(selectedCustomerNode As TreeNode)
        Dim customer As Customer = CustomerData.GetCustomerFromGuid(selectedCustomerNode.Name)
        CustomerStore.SetState(New CustomerAction(CustomerActionType.UPDATE_SELECTED_CUSTOMER, New CustomerPayload(customer)))
        frmMain.ResetMapAndJobs()
        If (selectedCustomerNode.FirstNode IsNot Nothing AndAlso selectedCustomerNode.FirstNode.Name = "NOGUID") Then
            ' Called before the placeholder is removed and before customer.Farms is read below.
            BBCoreWSHelper.UpdateListOfFarmsFaster(customer.Guid)
            selectedCustomerNode.FirstNode.Remove()
            customer.Farms.FindAll(Function(farm) farm.InCurrentView).ForEach(
                Sub(farm As Farm)
                    Dim farmNode As TreeNode = buildFarmNode(farm)
                    ' A farm reporting fieldCount > 0 gets its own placeholder so its fields load
                    ' on first selection or expansion; a farm with 0 gets no expand arrow.
                    If farm.fieldCount > 0 Then farmNode.Nodes.Add(buildLoadingNode(FIELD_IMAGE_INDEX))
                    selectedCustomerNode.Nodes.Add(farmNode)
                End Sub
                )

        End If
    End Sub

    ''' <summary>
    ''' Same lazy-load pattern one level down; the customer comes from the parent node's Guid.
    ''' </summary>
    Private Sub handleClickFarmTreeNode(node As TreeNode)
        Dim customer As Customer = CustomerData.GetCustomerFromGuid(node.Parent.Name)
        Dim farm As Farm = CustomerData.GetFarmFromGuid(customer.Guid, node.Name)
        Dim state = CustomerStore.SetState(New CustomerAction(CustomerActionType.UPDATE_SELECTED_FARM, New CustomerPayload(customer, farm)))

        ' Entering a farm puts boundary drawing into Searching mode; selecting a field sets it
        ' back to None in drawMapForField.
        NewBoundary.CurrentBoundaryMode = NewBoundaryMode.Searching
        frmMain.ResetMapAndJobs()

        ' Indices are looked up from the Guids in the state returned by SetState, and the loop
        ' below reads fields through them.
        Dim customerIndex As Short = CustomerData.GetCustomerIndexFromGuid(state.selectedCustomer.Guid)
        Dim farmIndex As Short = CustomerData.GetFarmIndexFromGuid(state.selectedCustomer.Guid, state.selectedFarm.Guid)
        If (node.FirstNode IsNot Nothing AndAlso node.FirstNode.Name = "NOGUID") Then
            BBCoreWSHelper.UpdateListOfFieldsFaster(state.selectedCustomer.Guid, state.selectedFarm.Guid)
            node.FirstNode.Remove()
            ' Fields are added under the opened farm node, in the order of the farm's field list
            ' in CustomerData.
            For fldLp As Integer = 0 To CustomerData.Customers(customerIndex).Farms(farmIndex).Fields.Count - 1
                If (CustomerData.Customers(customerIndex).Farms(farmIndex).Fields(fldLp).InCurrentView) Then
                    Dim field = CustomerData.Customers(customerIndex).Farms(farmIndex).Fields(fldLp)
                    Dim fieldNode As TreeNode = buildFieldNode(field)
                    node.Nodes.Add(fieldNode)
                End If
            Next
        End If
        ' The map is drawn only while the map tab is showing, after any field nodes have been
        ' added.
        If mainForm.tabMain.SelectedTab.Equals(mainForm.tabMap) Then drawMapForFarm()
    End Sub

    ''' <summary>
    ''' The "NOGUID" name is the marker the click handlers test on FirstNode to decide that children
    ''' still need fetching; the "Loading..." text is only what the user sees.
    ''' </summary>
    Private Function buildLoadingNode(loadingImageIndex As Integer) As TreeNode
        Dim node As TreeNode = New TreeNode("Loading...", loadingImageIndex, loadingImageIndex)
        node.Name = "NOGUID"
        node.NodeFont = New Font(farmFieldListTree.Font, FontStyle.Regular)
        Return node
    End Function

    ''' <summary>
    ''' Text is CompanyName alone when ExternalGUID is empty, otherwise both joined by a hyphen,
    ''' e.g. ExternalGUID "E7" and CompanyName "North" give "E7-North"; UpdateTreeForCustomer builds
    ''' the same text.
    ''' </summary>
    Private Function buildCustomerNode(customer As Customer) As TreeNode
        Dim name As String
        If customer.ExternalGUID = "" Then
            name = customer.CompanyName
        Else
            name = customer.ExternalGUID + "-" + customer.CompanyName
        End If
        Dim imageIndex = getImageIndex(customer)
        Dim node As TreeNode = New TreeNode(name, imageIndex, imageIndex)
        node.Name = customer.Guid
        node.NodeFont = New Font(farmFieldListTree.Font, FontStyle.Regular)
        Return node
    End Function

    Private Function buildFarmNode(farm As Farm) As TreeNode
        Dim imageIndex = getImageIndex(farm)

        Dim node As TreeNode = New TreeNode(farm.Name, imageIndex, imageIndex)
        node.Name = farm.Guid
        node.NodeFont = New Font(farmFieldListTree.Font, FontStyle.Regular)
        Return node
    End Function

    ''' <summary>
    ''' Fields get bold text only when the FieldNameBoldWithData setting is on and the field
    ''' hasJobs; otherwise the font is regular.
    ''' </summary>
    Private Function buildFieldNode(field As Field) As TreeNode
        Dim imageIndex = getImageIndex(field)

        Dim childNode As TreeNode = New TreeNode(field.Name, imageIndex, imageIndex)
        childNode.Name = field.Guid
        If GeneralSettingsHelper.settings.FieldNameBoldWithData AndAlso field.hasJobs Then
            childNode.NodeFont = New Font(farmFieldListTree.Font, FontStyle.Bold)
        Else
            childNode.NodeFont = New Font(farmFieldListTree.Font, FontStyle.Regular)
        End If
        Return childNode
    End Function


    ''' <summary>
    ''' Field nodes sit at level 2, so the customer Guid is two parents up and the farm Guid one up;
    ''' no lazy load is needed here.
    ''' </summary>
    Private Sub handleClickFieldTreeNode(node As TreeNode)
        Dim customer As Customer = CustomerData.GetCustomerFromGuid(node.Parent.Parent.Name)
        Dim farm As Farm = CustomerData.GetFarmFromGuid(customer.Guid, node.Parent.Name)
        Dim field As Field = CustomerData.GetFieldFromGuid(customer.Guid, farm.Guid, node.Name)
        CustomerStore.SetState(New CustomerAction(CustomerActionType.UPDATE_SELECTED_FIELD, New CustomerPayload(customer, farm, field)))
        If mainForm.tabMain.SelectedTab.Equals(mainForm.tabMap) Then drawMapForField()
    End Sub

    ''' <summary>
    ''' Sync 0 picks the plain icon and any other value the synced one, e.g. a farm with Sync 1 gets
    ''' index 4.
    ''' </summary>
    Private Function getImageIndex(customer As Customer) As Integer
        If customer.Sync = 0 Then Return CUSTOMER_IMAGE_INDEX
        Return CUSTOMER_IMAGE_INDEX_SYNC
    End Function

    Private Function getImageIndex(farm As Farm) As Integer
        If farm.Sync = 0 Then Return FARM_IMAGE_INDEX
        Return FARM_IMAGE_INDEX_SYNC
    End Function

    Private Function getImageIndex(field As Field) As Integer
        If field.Sync = 0 Then Return FIELD_IMAGE_INDEX
        Return FIELD_IMAGE_INDEX_SYNC
    End Function

    ''' <summary>
    ''' Clears the store, refreshes the customer list and rebuilds only the top level; customers
    ''' with farmCount &gt; 0 get a placeholder so their farms load on demand.
    ''' </summary>
    Sub ResetFarmFieldTree()
        CustomerStore.SetState(New CustomerAction(CustomerActionType.CLEAR_ALL, Nothing))
        BBCoreWSHelper.UpdateListOfCustomersFaster()

        'Fill Farm & Field list tree
        ' With no selection, clearing selects no other node on the way (Mono raises AfterSelect
        ' for the next node as it removes the selected one).
        farmFieldListTree.SelectedNode = Nothing
        farmFieldListTree.Nodes.Clear()
        CustomerData.Customers.FindAll(Function(customer) customer.InCurrentView).ForEach(
                Sub(customer As Customer)
                    Dim imageIndex = getImageIndex(customer)
                    Dim customerNode As TreeNode = buildCustomerNode(customer)
                    If customer.farmCount > 0 Then customerNode.Nodes.Add(buildLoadingNode(FARM_IMAGE_INDEX))
                    farmFieldListTree.Nodes.Add(customerNode)
                End Sub
                )
    End Sub

    ''' <summary>
    ''' Refreshes one customer's icon and text in place and rebuilds its farm and field children
    ''' from the data already held, without fetching.
    ''' </summary>
    Sub UpdateTreeForCustomer(selectedCustomer As Customer)
        ' Find searches only top-level nodes, and Single throws unless exactly one node carries
        ' that Guid.
        Dim selectedCustomerNode As TreeNode = farmFieldListTree.Nodes.Find(selectedCustomer.Guid, False).Single()
        Dim imageIndex = getImageIndex(selectedCustomer)
        selectedCustomerNode.ImageIndex = imageIndex
        selectedCustomerNode.SelectedImageIndex = imageIndex
        selectedCustomerNode.Text = If(selectedCustomer.ExternalGUID = "", selectedCustomer.CompanyName, selectedCustomer.ExternalGUID + "-" + selectedCustomer.CompanyName)
        updateFarmAndFieldForCustomer(selectedCustomer, selectedCustomerNode)
    End Sub

    Private Sub updateFarmAndFieldForCustomer(selectedCustomer As Customer, selectedCustomerNode As TreeNode)
        ' The children are rebuilt from scratch. A farm whose fields are expected but not yet
        ' loaded gets a placeholder, and loaded fields are added directly if they are
        ' InCurrentView. The selection is dropped first, as in ResetFarmFieldTree.
        farmFieldListTree.SelectedNode = Nothing
        selectedCustomerNode.Nodes.Clear()
        If selectedCustomer.farmCount > 0 Then
            Dim farms = selectedCustomer.Farms.FindAll(Function(farm) farm.InCurrentView)
            For Each farm As Farm In farms
                Dim farmNode As TreeNode = buildFarmNode(farm)
                If farm.fieldCount > 0 AndAlso farm.Fields.Count = 0 Then
                    farmNode.Nodes.Add(buildLoadingNode(FIELD_IMAGE_INDEX))
                ElseIf farm.Fields.Count > 0 Then
                    farm.Fields.FindAll(Function(field) field.InCurrentView).ForEach( _
                    Sub(field As Field)
                        Dim childNode As TreeNode = buildFieldNode(field)
                        farmNode.Nodes.Add(childNode)
                    End Sub)
                End If
                selectedCustomerNode.Nodes.Add(farmNode)
            Next
            ' Re-selecting the stored farm raises AfterSelect, which runs handleClickFarmTreeNode
            ' again and redraws the map if the map tab is showing.
            If Not CustomerStore.GetState.selectedFarm Is Nothing Then setSelectedFarmNodeFromStore(selectedCustomerNode)
        End If
    End Sub

    Private Sub setSelectedFarmNodeFromStore(customerNode As TreeNode)
        ' The string indexer returns Nothing when no child has that key, e.g. when the stored farm
        ' is not InCurrentView, and then nothing is selected.
        Dim selectedFarmNode As TreeNode = customerNode.Nodes.Item(CustomerStore.GetState.selectedFarm.Guid)
        If Not selectedFarmNode Is Nothing Then farmFieldListTree.SelectedNode = selectedFarmNode
    End Sub

    ''' <summary>
    ''' Clears overlays and the jobs grid, draws every field boundary of the selected farm
    ''' regardless of InCurrentView, and fits the map to the union of the field extents.
    ''' </summary>
    Sub drawMapForFarm()

        'Centre map on Main Map control
        Dim state As CustomerState = CustomerStore.GetState()
        Dim custIdx As Short, farmIdx As Short
        custIdx = CustomerData.GetCustomerIndexFromGuid(state.selectedCustomer.Guid)
        farmIdx = CustomerData.GetFarmIndexFromGuid(state.selectedCustomer.Guid, state.selectedFarm.Guid)
        MapHelper.ClearBoundaryOverlays()
        MapHelper.ClearSingleJobOverlay()

        MapHelper.PrintMap.Overlays.Clear()
        mainForm.grdJobs.Rows.Clear()

        ' Running union of field extents; all four stay 0 if no field contributes.
        Dim bMinX As Double, bMinY As Double, bMaxX As Double, bMaxY As Double

        ' A lookup result of -1 skips all drawing, leaving only the clearing above.
        If custIdx <> -1 And farmIdx <> -1 Then

            Dim bFirstRead As Boolean

            bFirstRead = True

            ' First pass only measures: each field whose ReadExtents returns True is read back
            ' through CustomerData.CurrentMinX to CurrentMaxY.
            For fldLp As Integer = 0 To CustomerData.Customers(custIdx).Farms(farmIdx).Fields.Count - 1
                If BoundaryHelper.ReadExtents(CustomerData.Customers(custIdx).Farms(farmIdx).Fields(fldLp).Guid) = True Then
                    ' A field with any zero coordinate is left out of the union. Example: extents
                    ' X 1..2, Y 50..51 and X 1.5..3, Y 49..50.5 merge to X 1..3, Y 49..51.
                    If (CustomerData.CurrentMinX <> 0 And CustomerData.CurrentMinY <> 0 And CustomerData.CurrentMaxX <> 0 And CustomerData.CurrentMaxY <> 0) Then
                        If bFirstRead Then
                            bMinX = CustomerData.CurrentMinX
                            bMinY = CustomerData.CurrentMinY
                            bMaxX = CustomerData.CurrentMaxX
                            bMaxY = CustomerData.CurrentMaxY
                            bFirstRead = False
                        Else

                            If CustomerData.CurrentMinX < bMinX Then
                                bMinX = CustomerData.CurrentMinX
                            End If
                            If CustomerData.CurrentMinY < bMinY Then
                                bMinY = CustomerData.CurrentMinY
                            End If
                            If CustomerData.CurrentMaxX > bMaxX Then
                                bMaxX = CustomerData.CurrentMaxX
                            End If
                            If CustomerData.CurrentMaxY > bMaxY Then
                                bMaxY = CustomerData.CurrentMaxY
                            End If
                        End If
                    End If
                End If
            Next

            'add boundaries to map
            For fldLp As Integer = 0 To CustomerData.Customers(custIdx).Farms(farmIdx).Fields.Count - 1
                ' Second pass adds an overlay for every field, including fields the extent pass
                ' skipped.
                MapHelper.AddFieldBoundaryOverlay(CustomerData.Customers(custIdx).Farms(farmIdx).Fields(fldLp).Guid, False, MapHelper.MainMap, True, Color.FromArgb(50, 255, 0, 0), Color.Blue, 1)
            Next


            'Zoom to boundary extent
            Dim dCentreX As Double = bMinX + (bMaxX - bMinX) / 2
            Dim dCentreY As Double = bMinY + (bMaxY - bMinY) / 2

            ' These hold the full span of the union, e.g. 3 - 1 = 2 wide and 51 - 49 = 2 high for
            ' the example, since RectLatLng takes a width and height.
            Dim dHalfTargetWidth As Double = (bMaxX - bMinX)
            Dim dHalfTargetHeight As Double = (bMaxY - bMinY)

            ' A centre of exactly 0,0 is what remains when no field contributed, so the map is
            ' centred on the customer's postcode instead, unless the customer is named "Master
            ' Record", and no zoom is applied.
            If dCentreX = 0 And dCentreY = 0 Then
                If CustomerData.GetCustomerNameFromGuid(state.selectedCustomer.Guid) <> "Master Record" Then
                    'Postcode Centre
                    MapHelper.centerMainMapBySearchString(CustomerInfoWS.GetCustomerInfoByGUID(New System.Guid(state.selectedCustomer.Guid)).postcode)
                End If
                Return
            End If

            ' RectLatLng takes the top-left corner, so the maximum Y (latitude) and minimum X
            ' (longitude) come first; for the example that is 51, 1 with size 2 by 2.
            MapHelper.MainMap.SetZoomToFitRect(New GMap.NET.RectLatLng(bMaxY, bMinX, dHalfTargetWidth, dHalfTargetHeight))

        End If
    End Sub

    ''' <summary>
    ''' Draws only the selected field's boundary and fits the map to the extent then held in
    ''' CustomerData; BoundaryAvailable records whether that extent was usable.
    ''' </summary>
    Sub drawMapForField()
        Dim state As CustomerState = CustomerStore.GetState()
        NewBoundary.CurrentBoundaryMode = NewBoundaryMode.None
        mainForm.UpdateDateListForField()
        MapHelper.FilterMapByDistance = True
        MapHelper.ClearSingleJobOverlay()
        MapHelper.ClearBoundaryOverlays()
        MapHelper.AddFieldBoundaryOverlay(state.selectedField.Guid, True, MapHelper.MainMap, False, Color.FromArgb(50, 255, 0, 0), Color.Blue, 1)
        Dim dHalfTargetWidth As Double = CustomerData.CurrentMaxX - CustomerData.CurrentMinX
        Dim dHalfTargetHeight As Double = CustomerData.CurrentMaxY - CustomerData.CurrentMinY
        ' A zero width or height counts as no usable boundary, e.g. a single point or no extent at
        ' all.
        If dHalfTargetWidth <> 0 And dHalfTargetHeight <> 0 Then
            MapHelper.MainMap.SetZoomToFitRect(New GMap.NET.RectLatLng(CustomerData.CurrentMaxY, CustomerData.CurrentMinX, dHalfTargetWidth, dHalfTargetHeight))
            mainForm.BoundaryAvailable = True
        Else
            mainForm.BoundaryAvailable = False

            'Zoom to farm extent
            Dim farmLatLngFromPostcode = BBCoreWSHelper.GetFarmLatLng(state.selectedCustomer.Guid)
            ' Falls back to the farm position at zoom 16; if either coordinate is 0 the map stays
            ' where it was. PointLatLng takes Y as latitude.
            If farmLatLngFromPostcode.X <> 0 And farmLatLngFromPostcode.Y <> 0 Then
                MapHelper.MainMap.Position = New GMap.NET.PointLatLng(farmLatLngFromPostcode.Y, farmLatLngFromPostcode.X)
                MapHelper.MainMap.Zoom = 16
            End If
        End If
    End Sub

    ''' <summary>
    ''' Expanding the customer raises AfterExpand, which loads its farms if only the placeholder was
    ''' there, so the farm node can be found right after; selecting it then raises AfterSelect and
    ''' the farm handler.
    ''' </summary>
    Sub SelectNodeToPoint(CustomerGuid As String, FarmGuid As String)
        Dim Node As TreeNode = farmFieldListTree.Nodes(CustomerGuid)
        If Node Is Nothing Then Exit Sub
        Node.Expand()
        Dim Child = Node.Nodes(FarmGuid)
        If Child Is Nothing Then Exit Sub
        farmFieldListTree.SelectedNode = Child
    End Sub

    ''' <summary>
    ''' Same path one level deeper: expanding the farm loads its fields before the field node is
    ''' looked up, and any Guid not found stops the walk with nothing further selected.
    ''' </summary>
    Sub SelectNodeToPoint(CustomerGuid As String, FarmGuid As String, FieldGuid As String)
        Dim Node As TreeNode = farmFieldListTree.Nodes(CustomerGuid)
        If Node Is Nothing Then Exit Sub
        Node.Expand()
        Dim Child = Node.Nodes(FarmGuid)
        If Child Is Nothing Then Exit Sub
        Child.Expand()
        Dim selectedNode = Child.Nodes(FieldGuid)
        If selectedNode Is Nothing Then Exit Sub
        farmFieldListTree.SelectedNode = selectedNode
    End Sub

End Class
