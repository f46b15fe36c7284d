''' <summary>
''' A wizard step that lets the user pick a shape file, preview it on a map, say what kind of data
''' it holds, confirm the farm or field chosen in the customer store, and map attribute columns
''' before importing. Load subscribes to the store and builds the preview map. Browsing, changing
''' the data type and store changes all pass through UpdateForm. UpdateForm recomputes which
''' controls are visible from currentFileType and farmFieldieldSelected, then reloads the column
''' lists only when the file name has changed. ProcessNextButton checks the same state in order and
''' calls the ShapeImportHelper routine for the chosen type.
''' </summary>
Public Class ShapeImportSelectOptions
    Implements IsWizardForm

    ''' <summary>
    ''' Resolved in Load as the control two parent levels up; used only to close the wizard after a
    ''' successful import.
    ''' </summary>
    Private wizardForm As WizardView
    Private WithEvents mapDisplay As New MapShapeImport

    Private startPoint As New GMap.NET.PointLatLng
    Private startZoom As Double
    Private currentFileType As ShapeFileType
    ''' <summary>
    ''' Set only by UpdateFarmFieldText. It is True when the store's selection matches what the
    ''' current data type needs: a farm for MultiBoundary, a field for every other type. It gates
    ''' both the column controls and the import.
    ''' </summary>
    Private farmFieldieldSelected As Boolean
    ''' <summary>
    ''' The three column fields hold combo SelectedIndex values, with -1 meaning no column chosen.
    ''' All three combos list the same DBF fields in the same order, so each index is a DBF field
    ''' position.
    ''' </summary>
    Dim currentDBField1 As Short
    Dim currentDBField2 As Short
    Dim currentDBField3 As Short
    ''' <summary>
    ''' Name of the shape file whose DBF columns are currently loaded in the combos, so
    ''' UpdateColumns can skip reloading.
    ''' </summary>
    Private columnsFileName As String

    Private Sub ShapeImportSelectOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        ' DirectCast throws if the grandparent control is not a WizardView, so this step must be
        ' hosted exactly two levels inside it.
        wizardForm = DirectCast(Me.Parent.Parent, WizardView)

        ' Subscribes before the first render so later store changes re-render this step.
        EventInit()

        ' Seeds the preview with the main map's centre and zoom, so it opens on the same view.
        InitMap(MapHelper.MainMap.ViewArea.LocationMiddle, MapHelper.MainMap.Zoom)

        'Not sure if this is needed
        mapDisplay.StartPos = startPoint
        ' CInt rounds to the nearest integer, with halves going to the even value: 12.5 becomes 12
        ' and 13.5 becomes 14.
        mapDisplay.StartZoom = CInt(startZoom)
        mapDisplay.InitEvents()

        'Set up the field map
        mapDisplay.Init(MapPanel.Width, MapPanel.Height, MapType.RoadMap)
        ' The map control lives in MapPanel; the Resize handler keeps it the same size as the
        ' panel.
        MapPanel.Controls.Add(mapDisplay.Map)

     
        ' No data type is chosen yet, so once a file is picked UpdateForm shows only the data type
        ' list.
        DataTypeListBox.SelectedIndex = -1
        ' Index 0 is the road map, which matches the MapType passed to Init above.
        MapTypeComboBox.SelectedIndex = 0

        currentDBField1 = -1
        currentDBField2 = -1
        currentDBField3 = -1

        HideError()

        render()

    End Sub

    Sub InitMap(startP As GMap.NET.PointLatLng, startZ As Double)
        startPoint.Lat = startP.Lat
        startPoint.Lng = startP.Lng
        startZoom = startZ
    End Sub

    Sub render()
        ' Renders from the store's current state instead of waiting for the first change event.
        RenderLayout(CustomerStore.GetState())
    End Sub

    'This is subscribing the store and asking for the view to update if the state changes
    Private Sub EventInit()
        ' Paired with the RemoveHandler in Disposed; without that, the store would keep calling
        ' into a disposed form.
        AddHandler CustomerStore.stateChange, AddressOf HandleCustomerStateChange
    End Sub

    Private Sub ShapeImportSelectOptions_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        RemoveHandler CustomerStore.stateChange, AddressOf HandleCustomerStateChange
    End Sub

    Private Sub HandleCustomerStateChange(customerState As CustomerState)
        'Things that modify the customerstate will cause this form to call RenderLayout
        RenderLayout(customerState)
    End Sub

    Private Sub RenderLayout(customerState As CustomerState)
        ' Every render closes dialogs and hides the error, so any store change also clears a
        ' validation message.
        DialogHelper.CloseDialogs()
        Me.Dock = DockStyle.Fill
        HideError()

        ' UpdateFarmFieldText reads the store itself rather than using the state passed in here.
        UpdateForm()
    End Sub

    Private Sub ShapeImportSelectOptions_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        mapDisplay.Map.Width = MapPanel.Width
        mapDisplay.Map.Height = MapPanel.Height
    End Sub

    Private Sub BrowseButton_Click(sender As Object, e As EventArgs) Handles BrowseButton.Click

        ' On cancel only UpdateForm runs, and the previous file name and map overlays stay as they
        ' were.
        If (OpenFileDialog.ShowDialog = DialogResult.OK) Then
            ShapeFilenameTextBox.Text = OpenFileDialog.FileName
            mapDisplay.ClearAllOverlays()

            ' The extents returned for the loaded file drive the zoom, so the whole file fits in
            ' the preview.
            Dim f As MapExtents = mapDisplay.AddShapeFile(ShapeFilenameTextBox.Text)
            mapDisplay.ZoomToExtents(f)
        End If

        UpdateForm()
    End Sub

    Private Sub ShowError(errorText As String)
        ErrorLabel.Text = errorText
        ErrorLabel.ForeColor = Color.Red
        ErrorLabel.Visible = True
    End Sub

    Private Sub HideError()
        ErrorLabel.Visible = False
    End Sub

    ''' <summary>
    ''' Hides every optional control, then reveals them step by step. For example, with a file
    ''' chosen, ECPointValues selected and a field selected, all three column combos appear,
    ''' labelled Shallow, Deep and Altitude.
    ''' </summary>
    Private Sub UpdateForm()

        'Update farm/field name
        UpdateFarmFieldText()

        DataTypeLabel.Visible = False
        DataTypeListBox.Visible = False
        SelectedFarmLabel.Visible = False
        SelectFarmFieldLabel.Visible = False
        Column1Label.Visible = False
        Column1ComboBox.Visible = False
        Column2Label.Visible = False
        Column2ComboBox.Visible = False
        Column3Label.Visible = False
        Column3ComboBox.Visible = False

        If ShapeFilenameTextBox.Text = "" Then
            'The shape file has not yet been selected

        Else

            'A shape file has been selected
            If DataTypeListBox.SelectedIndex = -1 Then
                DataTypeLabel.Visible = True
                DataTypeListBox.Visible = True
            Else
                DataTypeLabel.Visible = True
                DataTypeListBox.Visible = True
                SelectedFarmLabel.Visible = True
                SelectFarmFieldLabel.Visible = True

                ' MultiBoundary needs a farm and one column for field names; the other types need
                ' a field.
                If currentFileType = ShapeFileType.MultiBoundary Then
                    'Select the farm, field not reqired
                    SelectFarmFieldLabel.Text = "Please select a farm"
                    Column1Label.Text = "Please select the field column"

                    If farmFieldieldSelected = True Then
                        Column1Label.Visible = True
                        Column1ComboBox.Visible = True
                    End If
                Else

                    SelectFarmFieldLabel.Text = "Please select a field"

                    If farmFieldieldSelected = True Then
                        ' FieldBoundary, SamplePoints and ZoneMap match none of these branches, so
                        ' they never show column combos.
                        If currentFileType = ShapeFileType.VariableRate Then
                            Column1Label.Visible = True
                            Column1ComboBox.Visible = True
                        End If

                        If currentFileType = ShapeFileType.ECPointValues Then
                            Column1Label.Text = "Please select the Shallow column"
                            Column1Label.Visible = True
                            Column1ComboBox.Visible = True

                            Column2Label.Text = "Please select the Deep column"
                            Column2Label.Visible = True
                            Column2ComboBox.Visible = True

                            Column3Label.Text = "Please select the Altitude column"
                            Column3Label.Visible = True
                            Column3ComboBox.Visible = True
                        End If

                        If currentFileType = ShapeFileType.EMIPointValues Then
                            Column1Label.Text = "Please select the EMI column"
                            Column1Label.Visible = True
                            Column1ComboBox.Visible = True

                            Column2Label.Text = "Please select the Altitude column"
                            Column2Label.Visible = True
                            Column2ComboBox.Visible = True

                        End If

                    End If

                End If


            End If

        End If

        ' Called on every update; UpdateColumns decides for itself whether the column lists need
        ' reloading.
        UpdateColumns()

    End Sub

    Private Sub UpdateFarmFieldText()

        Dim customerState As CustomerState = CustomerStore.GetState()

        ' The selection kind depends on currentFileType, so changing the data type can flip
        ' farmFieldieldSelected without any store change.
        If currentFileType = ShapeFileType.MultiBoundary Then
            If customerState.getSelectedType.Equals(CustomerSelectedType.FARM) Then

                SelectedFarmLabel.Text = "Farm: " + customerState.selectedFarm.Name
                SelectedFarmLabel.ForeColor = Color.Green

                farmFieldieldSelected = True
            Else
                SelectedFarmLabel.Text = "Not selected"
                SelectedFarmLabel.ForeColor = Color.Black

                farmFieldieldSelected = False
            End If
        Else
            If customerState.getSelectedType.Equals(CustomerSelectedType.FIELD) Then

                SelectedFarmLabel.Text = "Field: " + customerState.selectedField.Name
                SelectedFarmLabel.ForeColor = Color.Green

                farmFieldieldSelected = True
            Else
                SelectedFarmLabel.Text = "Not selected"
                SelectedFarmLabel.ForeColor = Color.Black

                farmFieldieldSelected = False
            End If
        End If

    End Sub

    Private Sub UpdateColumns()

        'Load the columns into the combo
        If columnsFileName IsNot Nothing AndAlso columnsFileName = ShapeFilenameTextBox.Text Then
            ' The file is unchanged, so the existing lists and the user's column choices are kept;
            ' without this, every store change would refill the combos.
            Return
        End If
        columnsFileName = ShapeFilenameTextBox.Text

        Dim pwDB As PWDBase
        pwDB = New PWDBase
        ' Reads the attribute table beside the shape file. ChangeExtension swaps only the
        ' extension, so C:\data\farm.shp becomes C:\data\farm.dbf.
        pwDB.DBFReadFile(System.IO.Path.ChangeExtension(ShapeFilenameTextBox.Text, "dbf"))


        'Column 1
        Column1ComboBox.Items.Clear()
        ' All three combos get the same field names in the same order, so an index from any of
        ' them is a position in pwDB.DBFFields.
        For Each dbfField As DBFFieldsType In pwDB.DBFFields
            Column1ComboBox.Items.Add(dbfField.FieldName)
        Next

        'Column 2
        Column2ComboBox.Items.Clear()
        For Each dbfField As DBFFieldsType In pwDB.DBFFields
            Column2ComboBox.Items.Add(dbfField.FieldName)
        Next

        'Column 3
        Column3ComboBox.Items.Clear()
        For Each dbfField As DBFFieldsType In pwDB.DBFFields
            Column3ComboBox.Items.Add(dbfField.FieldName)
        Next

    End Sub

    Private Sub DataTypeListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DataTypeListBox.SelectedIndexChanged
        ' The list's index is stored as the file type, so the item order in DataTypeListBox must
        ' match ShapeFileType's numeric values.
        currentFileType = DataTypeListBox.SelectedIndex
        UpdateForm()
    End Sub

    Private Sub MapTypeComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles MapTypeComboBox.SelectedIndexChanged
        ' Index 0 shows the road map and any other index shows satellite imagery.
        If MapTypeComboBox.SelectedIndex = 0 Then
            mapDisplay.UpdateMapType(MapType.RoadMap)
        Else
            mapDisplay.UpdateMapType(MapType.Satellite)
        End If
    End Sub

    Private Sub Column1ComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Column1ComboBox.SelectedIndexChanged
        ' Hiding the error here clears a "select a column" message as soon as a column is picked.
        currentDBField1 = Column1ComboBox.SelectedIndex
        HideError()
    End Sub

    Private Sub Column2ComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Column2ComboBox.SelectedIndexChanged
        currentDBField2 = Column2ComboBox.SelectedIndex
        HideError()
    End Sub

    Private Sub Column3ComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Column3ComboBox.SelectedIndexChanged
        currentDBField3 = Column3ComboBox.SelectedIndex
        HideError()
    End Sub

    Public Sub UpdateNextButton(ByRef nextButton As Button) Implements IsWizardForm.UpdateNextButton
        ' Renames the wizard's Next button, since this step performs the import.
        nextButton.Text = "Import"
    End Sub

    Public Sub ProcessCancelButton() Implements IsWizardForm.ProcessCancelButton

    End Sub

    ''' <summary>
    ''' Checks run in order: farm or field, file, data type, then the columns for that type. The
    ''' first failure shows its message and returns False, so the wizard stays on this step. Every
    ''' check comes before its import call, so a failed check imports nothing.
    ''' </summary>
    Public Function ProcessNextButton() As Boolean Implements IsWizardForm.ProcessNextButton

        If Not (farmFieldieldSelected) Then
            ShowError("Select a farm or field to continue")
            Return False
        End If

        If ShapeFilenameTextBox.Text = "" Then
            ShowError("Select a shape file to continue")
            Return False
        End If

        If DataTypeListBox.SelectedIndex = -1 Then
            ShowError("Select a data type to continue")
            Return False
        End If

        'The farm has been selected - Import a boundary
        HideError()


        ' A plain field boundary needs no column choice.
        If currentFileType = ShapeFileType.FieldBoundary Then
            ShapeImportHelper.ImportBoundary(ShapeFilenameTextBox.Text)
        End If


        If currentFileType = ShapeFileType.MultiBoundary Then

            If currentDBField1 = -1 Then
                ShowError("Select a column for the field name to continue")
                Return False
            End If

            'MultiBoundary - Farms with multiple fields in the shape file
            Dim cust As Customer = ShapeImportHelper.ImportMultiFieldBoundary(ShapeFilenameTextBox.Text, currentDBField1)

            ' The import returns a Customer, and the tree is refreshed for it so the new fields
            ' appear.
            frmMain.CustomerTree.UpdateTreeForCustomer(cust)

        End If


        If currentFileType = ShapeFileType.SamplePoints Then
            ShapeImportHelper.ImportSampleJob(ShapeFilenameTextBox.Text)
        End If

        If currentFileType = ShapeFileType.ZoneMap Then
            ShapeImportHelper.ImportZoneMap(ShapeFilenameTextBox.Text)
        End If

        If currentFileType = ShapeFileType.VariableRate Then

            If currentDBField1 = -1 Then
                ShowError("Select a column for the rate to continue")
                Return False
            End If

            ' currentDBField1 is the chosen rate column's position in the DBF field list.
            ShapeImportHelper.ImportVRTFile(ShapeFilenameTextBox.Text, currentDBField1)
        End If

        If currentFileType = ShapeFileType.ECPointValues Then

            If currentDBField1 = -1 Then
                ShowError("Select a column for Shallow to continue")
                Return False
            End If

            If currentDBField2 = -1 Then
                ShowError("Select a column for Deep to continue")
                Return False
            End If

            If currentDBField3 = -1 Then
                ShowError("Select a column for Altitude to continue")
                Return False
            End If

            ' The three indexes are passed in Shallow, Deep, Altitude order, matching the combo
            ' labels set in UpdateForm.
            ShapeImportHelper.ImportECData(ShapeFilenameTextBox.Text, currentDBField1, currentDBField2, currentDBField3)
        End If

        If currentFileType = ShapeFileType.EMIPointValues Then

            If currentDBField1 = -1 Then
                ShowError("Select a column for EMI to continue")
                Return False
            End If

            If currentDBField2 = -1 Then
                ShowError("Select a column for Altitude to continue")
                Return False
            End If

            ShapeImportHelper.ImportEMIData(ShapeFilenameTextBox.Text, currentDBField1, currentDBField2)
        End If

        ' Reached only when every check for the chosen type has passed and its import has run.
        wizardForm.CloseAllFormsAndSelectMappingTab()

        Return True
    End Function
End Class
