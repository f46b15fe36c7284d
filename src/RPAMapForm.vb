' A wizard step that shows RPA boundary records on a satellite map and in an ObjectListView table,
' where the user matches each boundary to an existing field of the selected farm, a new field or
' the boundary's own map reference, or ignores it. Records are read from the wizard's first data
' slot whenever the form loads or its visibility changes. Map clicks and row selections are tied
' together through each record's mapReference. The per-row combo editor writes straight into the
' shared record list, and ProcessNextButton checks for unmatched and duplicate names before
' creating or updating fields, field info and boundaries through the service helpers.
Imports GMap.NET

Public Class RPAMapForm
    Implements IsWizardForm

    Private wizardForm As WizardView
    ''' <summary>
    ''' Declared WithEvents so that Map_Click can handle its MapClickEvent.
    ''' </summary>
    Public WithEvents MapDisplay As New MapRPA
    ''' <summary>
    ''' One list serves the map, the table, the combo editor and the import. Init replaces it with
    ''' wizardData(0) only when that cast succeeds; otherwise the previous list stays in use.
    ''' </summary>
    Private rpaBoundaryRecords As New List(Of RPABoundary)
    Private lastClickInMap As Int16 = 0
    ''' <summary>
    ''' Set to True by CellOver and not reset anywhere in this form, so the map only starts
    ''' following table selections once the pointer has passed over a cell.
    ''' </summary>
    Private overList As Boolean = False

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        BBFieldName.Renderer = New ComboBoxRenderer


        ' Add any initialization after the InitializeComponent() call.
        Import.ImageGetter = AddressOf GetImportImage

        InfoToolTip.SetToolTip(InfoPictureBox, "The 'Working Area' of the field is the area that is typically cropped each year." & Chr(13) & Chr(10) & "This area is usually less than the whole field area and is used as the default area when adding a crop into a field." & Chr(13) & Chr(10) & "Ticking this box will overwrite any existing Working Area you have entered for each field with the RPA whole field area.")
    End Sub

    ''' <summary>
    ''' Returns the image key for the Import column: "tick" when the record will be imported and
    ''' "untick" otherwise.
    ''' </summary>
    Private Function GetImportImage(ByVal rowObject As Object) As Object
        Dim thisRecord As RPABoundary
        thisRecord = CType(rowObject, RPABoundary)
        If thisRecord.import Then
            Return "tick"
        Else
            Return "untick"
        End If
    End Function

    Private Sub RPAMapForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' If the form has no parent, wizardForm stays Nothing, and UpdateButtons and
        ' AddBoundariesToMap then do nothing.
        wizardForm = CType(Parent, WizardView)
        MapDisplay.InitEvents()
        ' Sizes the map to the panel once at load; MapPanel_Resize keeps it matched afterwards.
        MapDisplay.Init(MapPanel.Width, MapPanel.Height, BlackBoxCore.MapType.Satellite)

        'Do not set Dock to Fill as this causes crashes when used with GMap control
        MapPanel.Controls.Add(MapDisplay.Map)

        ' Init runs here and again on every VisibleChanged, so the records are reloaded onto the
        ' map and into the table each time.
        Init()
    End Sub

    Private Sub Init()
        UpdateButtons()

        Me.Dock = DockStyle.Fill
        AddBoundariesToMap()
        BuildRPATable()
    End Sub

    ''' <summary>
    ''' SearchByLatLng yields the map reference of the boundary under the click, or an empty string
    ''' when there is none, and only a non-empty result selects a row.
    ''' </summary>
    Private Sub Map_Click(ByVal mousePoint As GPoint, ByVal latLngPosition As PointLatLng, ByVal utmPoisiton As UTMPosition) Handles MapDisplay.MapClickEvent
        Dim mapRef As String = MapDisplay.SearchByLatLng(latLngPosition)
        If mapRef <> "" Then
            SelectRowByMapReference(mapRef)
        End If
    End Sub

    Private Sub UpdateButtons()
        If Not wizardForm Is Nothing Then
            wizardForm.PreviousButton.Visible = True
            wizardForm.NextButton.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' A failed cast of the wizard data exits silently, leaving the previous records and the map as
    ''' they were.
    ''' </summary>
    Private Sub AddBoundariesToMap()
        If Not wizardForm Is Nothing Then
            Try
                rpaBoundaryRecords = CType(wizardForm.wizardData(0), List(Of RPABoundary))
            Catch ex As Exception
                Exit Sub
            End Try
            MapDisplay.AddBoundary(rpaBoundaryRecords)
        End If
    End Sub

    Private Sub BuildRPATable()
        RPABoundaryList.SetObjects(rpaBoundaryRecords)
    End Sub

    Private Sub RPAMapForm_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' VisibleChanged fires when the form is hidden as well as when it is shown, so Init runs
        ' in both cases.
        Init()
    End Sub

    ''' <summary>
    ''' The map is not docked, so its size is copied from the panel on each resize.
    ''' </summary>
    Private Sub MapPanel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MapPanel.Resize
        MapDisplay.Map.Width = MapPanel.Width
        MapDisplay.Map.Height = MapPanel.Height
    End Sub

    Private Sub RPABoundaryList_CellOver(ByVal sender As Object, ByVal e As BrightIdeasSoftware.CellOverEventArgs) Handles RPABoundaryList.CellOver
        overList = True
    End Sub

    Private Sub RPABoundaryList_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RPABoundaryList.SelectionChanged
        ' Selecting a row pans the map to the matching boundary. This includes selections made by
        ' SelectRowByMapReference after a map click, once overList is set.
        If overList Then
            Dim thisRow As RPABoundary = CType(RPABoundaryList.SelectedObject, RPABoundary)
            If Not thisRow Is Nothing Then
                MapDisplay.SearchByMapReference(thisRow.mapReference)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a fresh combo for each edit: the three fixed options at indexes 0 to 2, then the
    ''' selected farm's Field objects. If no farm is selected, or the column is not bbFieldName, no
    ''' editor control is assigned here.
    ''' </summary>
    Private Sub RPABoundaryList_CellEditStarting(ByVal sender As Object, ByVal e As BrightIdeasSoftware.CellEditEventArgs) Handles RPABoundaryList.CellEditStarting
        Dim combobox As New ComboBox
        combobox.Items.Clear()
        'Always add the default combo options first in the order you want them displayed or if sorting will be applied after sorting has been applied
        combobox.Items.Add("Ignore Field")
        combobox.Items.Add("Add New Field")
        combobox.Items.Add("Use RPA Field Ref")
        ' The index is set before the SelectedIndexChanged handler is attached, so this default
        ' choice does not change the record.
        combobox.SelectedIndex = 0

        Dim thisfarm As Farm = CustomerStore.GetState().selectedFarm
        If Not thisfarm Is Nothing Then
            'Add farm's fields
            For Each bbField As Field In thisfarm.Fields
                combobox.Items.Add(bbField)
            Next
            combobox.DisplayMember = "DeviceDisplayName"
            combobox.ValueMember = "Value"


            Select Case e.Column.AspectName
                Case "bbFieldName"
                    'Get the bounds of the item that was clicked
                    combobox.SetBounds(e.CellBounds.X, e.CellBounds.Y, e.CellBounds.Width, e.CellBounds.Height)
                    combobox.Font = CType(sender, BrightIdeasSoftware.ObjectListView).Font
                    combobox.DropDownStyle = ComboBoxStyle.DropDownList


                    Dim thisRowObject As RPABoundary = CType(e.RowObject, RPABoundary)
                    ' The combo is named after the row's map reference so that
                    ' UpdateSelectedFieldName can find the record to change.
                    combobox.Name = thisRowObject.mapReference

                    'Put the current field name into the combo list
                    If thisRowObject.newField Then
                        ' Adds the new field's current name as a plain String. Choosing that item
                        ' matches none of the branches in UpdateSelectedFieldName, so the record
                        ' is unchanged and the edit simply finishes.
                        combobox.Items.Add(thisRowObject.bbFieldName)
                    End If


                    'Set this combo box as the editing control
                    e.Control = combobox
                    ' Any selection updates the record at once and ends the edit, so a single pick
                    ' completes the change.
                    AddHandler combobox.SelectedIndexChanged, AddressOf UpdateSelectedFieldName
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The new cell value is read back from the record, which UpdateSelectedFieldName has already
    ''' updated, rather than from the combo, and the combo is disposed afterwards.
    ''' </summary>
    Private Sub RPABoundaryList_CellEditFinishing(ByVal sender As Object, ByVal e As BrightIdeasSoftware.CellEditEventArgs) Handles RPABoundaryList.CellEditFinishing
        'Save the new value
        If TypeOf e.Control Is ComboBox Then
            Dim thisRowObject As RPABoundary = CType(e.RowObject, RPABoundary)
            e.NewValue = CStr(thisRowObject.bbFieldName)
            'Tidy up
            e.Control.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Finds the record by the combo's Name and applies the chosen option. For example, choosing
    ''' "Ignore Field" sets the name to "Ignore Field", the area to 0 and import to False, which
    ''' leaves the record out of both the duplicate check and the import.
    ''' </summary>
    Private Sub UpdateSelectedFieldName(ByVal sender As Object, ByVal e As EventArgs)
        Dim boundaryMapRef = CType(sender, ComboBox).Name
        Dim tableboundary = rpaBoundaryRecords.Find(Function(p) p.mapReference = boundaryMapRef)


        Dim cbFieldName = CType(sender, ComboBox)

        If Not tableboundary Is Nothing Then
            If TypeOf cbFieldName.SelectedItem Is Field Then
                Dim bbField As Field = CType(cbFieldName.SelectedItem, Field)
                tableboundary.bbFieldName = bbField.Name
                ' If no farm is selected, the helper returns Nothing, but the field name has
                ' already been written to the record.
                tableboundary = UpdateBoundarySelectField(tableboundary)
            ElseIf cbFieldName.SelectedItem = "Add New Field" Then
                Dim frmNewFieldName As New NewFieldName()
                frmNewFieldName.ShowDialog()
                ' An empty name, as when the dialog is closed without entering one, leaves the
                ' record unchanged.
                If frmNewFieldName.newFieldName <> "" Then
                    tableboundary = UpdateBoundaryNewField(tableboundary, frmNewFieldName.newFieldName)
                End If
            ElseIf cbFieldName.SelectedItem = "Ignore Field" Then
                tableboundary = UpdateBoundaryIgnore(tableboundary)
            ElseIf cbFieldName.SelectedItem = "Use RPA Field Ref" Then
                tableboundary = UpdateBoundaryUseRPAFieldRef(tableboundary)
            End If
        End If

        RPABoundaryList.FinishCellEdit()
    End Sub

    ''' <summary>
    ''' rowNumber counts every object in the list. The loop does not stop at a match, so if two
    ''' records share a map reference the later one ends up selected.
    ''' </summary>
    Private Sub SelectRowByMapReference(ByVal mapReference As String)
        Dim rowNumber As Integer = 0
        For Each theObject In RPABoundaryList.Objects
            If TypeOf theObject Is RPABoundary Then
                If CType(theObject, RPABoundary).mapReference = mapReference Then
                    RPABoundaryList.EnsureVisible(rowNumber)
                    RPABoundaryList.SelectedIndex = (rowNumber)
                End If
            End If
            rowNumber = rowNumber + 1
        Next
    End Sub

    ''' <summary>
    ''' Copies sizeCustomer from the farm field whose Name equals the record's field name. If no
    ''' field matches, the area is left as it was, and import is still set to True.
    ''' </summary>
    Private Function UpdateBoundarySelectField(ByVal thisBoundary As RPABoundary) As RPABoundary
        Dim thisfarm As Farm = CustomerStore.GetState().selectedFarm
        If thisfarm Is Nothing Then Return Nothing
        For Each thisField As Field In thisfarm.Fields()
            If thisField.Name = thisBoundary.bbFieldName Then
                thisBoundary.bbFieldArea = CType(thisField.sizeCustomer, Single)
            End If
        Next
        thisBoundary.import = True
        Return thisBoundary
    End Function
    ''' <summary>
    ''' Uses the boundary's map reference as the name of a field to be created, with its area reset
    ''' to 0.
    ''' </summary>
    Private Function UpdateBoundaryUseRPAFieldRef(ByVal thisBoundary As RPABoundary) As RPABoundary
        thisBoundary.bbFieldName = thisBoundary.mapReference
        thisBoundary.bbFieldArea = 0
        thisBoundary.import = True
        thisBoundary.newField = True
        Return thisBoundary
    End Function

    ''' <summary>
    ''' "Ignore Field" is stored as the name itself, and import False keeps the record out of the
    ''' import.
    ''' </summary>
    Private Function UpdateBoundaryIgnore(ByVal thisBoundary As RPABoundary) As RPABoundary
        thisBoundary.bbFieldName = "Ignore Field"
        thisBoundary.bbFieldArea = 0
        thisBoundary.import = False
        thisBoundary.newField = False
        Return thisBoundary
    End Function

    Private Function UpdateBoundaryNewField(ByVal thisBoundary As RPABoundary, ByVal newFieldName As String) As RPABoundary
        thisBoundary.bbFieldName = newFieldName
        thisBoundary.bbFieldArea = 0
        thisBoundary.import = True
        thisBoundary.newField = True
        Return thisBoundary
    End Function

    ''' <summary>
    ''' Opens the editor combo's list as soon as the list view adds it, so the options appear
    ''' without a second click.
    ''' </summary>
    Private Sub RPABoundaryList_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles RPABoundaryList.ControlAdded
        If TypeOf e.Control Is ComboBox Then
            'Automatically display the drop down list
            CType(e.Control, ComboBox).DroppedDown = True
        End If
    End Sub

    Public Sub UpdateNextButton(ByRef nextButton As Button) Implements IsWizardForm.UpdateNextButton
        nextButton.Text = "Import"
    End Sub

    ''' <summary>
    ''' Returns False to keep the wizard on this page. Any "Select a field" entry prompts once, and
    ''' answering No stops here. The nested loops then compare every pair of records that are to be
    ''' imported and already named; two such records both named "North" show the duplicate message
    ''' and stop the import.
    ''' </summary>
    Public Function ProcessNextButton() As Boolean Implements IsWizardForm.ProcessNextButton
        Dim boundariesToImport As Int16 = 0
        Dim newFieldsCreated As Int16 = 0
        For Each boundary As RPABoundary In rpaBoundaryRecords
            If boundary.bbFieldName = "Select a field" Then
                If MsgBox("You still have entries in the RPA list which have either not been matched or added as new fields. Any fields not matched will be ignored. Are you sure you wish to continue?", MsgBoxStyle.YesNo, "Not all data is matched") = MsgBoxResult.No Then
                    Return False
                Else
                    Exit For
                End If
            End If
        Next

        'check for duplicates
        Dim thisCount, duplicateCount As Integer

        For thisCount = 0 To rpaBoundaryRecords.Count - 1
            For duplicateCount = 0 To rpaBoundaryRecords.Count - 1
                If rpaBoundaryRecords.Item(thisCount).bbFieldName <> "Select a field" And rpaBoundaryRecords.Item(duplicateCount).bbFieldName <> "Select a field" And rpaBoundaryRecords.Item(thisCount).import And rpaBoundaryRecords.Item(duplicateCount).import Then
                    If rpaBoundaryRecords.Item(thisCount).bbFieldName = rpaBoundaryRecords.Item(duplicateCount).bbFieldName And Not (thisCount = duplicateCount) Then

                        MsgBox("You have matched multiple incoming RPA boundaries with the same field in BlackBox Core.  Please remove any duplicates then try the import again.", MsgBoxStyle.OkOnly, "Duplicate field name")

                        Return False
                    End If
                End If
            Next
        Next

        UtilHelper.ShowPleaseWait("Importing fields")

        For Each boundary As RPABoundary In rpaBoundaryRecords
            If boundary.import = True Then

                ' Customer and farm indexes are looked up for each boundary, and -1 from either
                ' lookup skips that boundary entirely.
                Dim CustomerIndex As Long = CustomerData.GetCustomerIndexFromGuid(CustomerStore.GetState().selectedCustomer.Guid)
                Dim FarmIndex As Object = CustomerData.GetFarmIndexFromGuid(CustomerStore.GetState().selectedCustomer.Guid, CustomerStore.GetState().selectedFarm.Guid)

                Dim FieldGuid As String
                ' The field info reference pairs the map reference with a lat/long position
                ' derived from it by GeoUKHelper.
                Dim fieldInfoRef As FieldInfoReference = New FieldInfoReference(boundary.mapReference, GeoUKHelper.ConvertToLatLongForGMap(boundary.mapReference))
                Dim fieldSizeResponse As RecordingWS.FieldSizeResponse = Nothing

                If Not (CustomerIndex = -1 Or FarmIndex = -1) Then
                    If boundary.newField Then

                        ' A new field is created by name. The field list and customer tree are
                        ' refreshed before the new field is looked up by its returned GUID.
                        FieldGuid = BBCoreWSHelper.AddField(CustomerStore.GetState().selectedFarm.Guid, boundary.bbFieldName)
                        BBCoreWSHelper.UpdateListOfFieldsFaster(CustomerStore.GetState().selectedCustomer.Guid, CustomerStore.GetState().selectedFarm.Guid)
                        frmMain.CustomerTree.UpdateTreeForCustomer(CustomerStore.GetState().selectedCustomer)
                        Dim newField As Field = CustomerData.GetFieldFromGuid(CustomerStore.GetState().selectedCustomer.Guid, CustomerStore.GetState().selectedFarm.Guid, FieldGuid)
                        FieldInfoWS.GetFieldInfoByFieldGuid(FieldGuid)
                        FieldInfoWS.AddFieldInfoWithoutCurrentFieldUpdate(newField, fieldInfoRef, Math.Round(boundary.fieldArea, 3), New SoilType(), New SoilTexture())

                        newFieldsCreated += 1
                    Else
                        ' An existing field is found by name. Its field info is added when the
                        ' service reports NOT_FOUND and edited otherwise, and its current size is
                        ' read beforehand so it can be written back later.
                        FieldGuid = CustomerData.GetFieldGuidByFieldName(CustomerIndex, FarmIndex, boundary.bbFieldName)
                        Dim oldField As Field = CustomerData.GetFieldFromGuid(CustomerStore.GetState().selectedCustomer.Guid, CustomerStore.GetState().selectedFarm.Guid, FieldGuid)

                        Dim bbFieldInfoRecordResponse As RecordingWS.FieldInfoRecordResponse = FieldInfoWS.GetFieldInfoByFieldGuid(FieldGuid)
                        fieldSizeResponse = FieldInfoWS.GetFieldSizeByGuid(FieldGuid)

                        If bbFieldInfoRecordResponse.err = RecordingWS.WebServiceHelperEnum.NOT_FOUND Then
                            FieldInfoWS.AddFieldInfoWithoutCurrentFieldUpdate(oldField, fieldInfoRef, Math.Round(boundary.fieldArea, 3), New SoilType(), New SoilTexture())
                        Else
                            FieldInfoWS.EditFieldInfoWithoutCurrentFieldUpdate(oldField, fieldInfoRef, Math.Round(boundary.fieldArea, 3), New SoilType(), New SoilTexture())
                        End If
                    End If

                    'add the boundary only if the fieldGuid exists or it is a new field and the field guid is successfully returned
                    If FieldGuid.Length = 36 Then
                        'If the FieldGuid exists and there is a boundary to import, write the boundary
                        If FieldGuid <> "" And boundary.boundary.Count > 0 Then
                            ' NewBoundary is a shared builder, so it is cleared before this
                            ' boundary's points are added in longitude, latitude order and written
                            ' out for the field. Only boundaries with at least one point are
                            ' counted.
                            NewBoundary.ClearNewBoundaryPoints()
                            For Each boundaryPoint As PointLatLng In boundary.boundary
                                NewBoundary.AddNewBoundaryPoint(boundaryPoint.Lng, boundaryPoint.Lat)
                            Next
                            NewBoundary.BuildXML(CustomerStore.GetState().selectedCustomer.Guid, CustomerStore.GetState().selectedFarm.Guid, FieldGuid)
                            boundariesToImport += 1
                        End If

                        ' For an existing field with the Working Area box unticked, the size read
                        ' before the field info edit is written back. This keeps the user's
                        ' working area instead of the RPA whole-field area.
                        If Not boundary.newField And Not UpdateWorkAreaCheckBox.Checked Then
                            If fieldSizeResponse IsNot Nothing Then
                                FieldInfoWS.EditFieldSizeByGuid(FieldGuid, fieldSizeResponse.data)
                            End If
                        End If
                    End If
                End If

            End If
        Next

        UtilHelper.HidePleaseWait()
        ' Counts only fields actually created and boundaries actually written, not every record
        ' marked for import.
        MessageBox.Show(newFieldsCreated.ToString + " new fields have been created and " + boundariesToImport.ToString + " field boundaries have been imported", "Import complete", MessageBoxButtons.OK)

        ' Closes the wizard and returns True once every record has been processed.
        wizardForm.CloseAllFormsAndSelectMappingTab()
        Return True
    End Function

    ''' <summary>
    ''' Cancelling needs no clean-up here, so this handler is left empty.
    ''' </summary>
    Public Sub ProcessCancelButton() Implements IsWizardForm.ProcessCancelButton
    End Sub
End Class
