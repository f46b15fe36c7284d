Imports System.IO
Imports System.Windows.Forms
Imports Boxed.Mapping
Imports Patchwork.Libraries.PWXML.Win32
Imports BlackBoxCore.RecordingWS

''' <summary>
''' The recording dialogs and forms and the data-exchange wizard pages, driven through their own
''' handlers (shown without a modal loop) against the WebTrack stand-in.
''' </summary>
<Collection("WebTrack")>
Public Class RecordingAndExchangeFormsTests

    ''' <summary>
    ''' The recording service proxy, called directly where the tests need field and cropping-field
    ''' calls; xUnit builds a new instance of the class, and so a new proxy, for each test.
    ''' </summary>
    Private ReadOnly recording As Recording = EndPoints.GetRecordingService()

    ''' <summary>
    ''' xUnit runs this constructor before every test, so each test starts signed in on the
    ''' collection's shared WebTrack fixture before any service call.
    ''' </summary>
    Public Sub New(webTrack As WebTrackFixture)
        webTrack.SignIn()
    End Sub

    Private Shared Function UserGuid() As String
        ' UserGuidCheck's result is turned into a string because the recording proxy takes the
        ' user guid as text.
        Return BBCoreWSHelper.UserGuidCheck().ToString()
    End Function

    ''' <summary>
    ''' Shows a view on a form of its own, so its controls are live.
    ''' </summary>
    Private Shared Function Host(view As Control) As Form
        ' Show, not ShowDialog, returns at once, so the test keeps driving the controls on its own
        ' thread; the caller owns the returned form and disposes it, as the Using blocks below do.
        Dim form As New Form With {.Width = 1700, .Height = 1000}
        form.Controls.Add(view)
        form.Show()
        Return form
    End Function

    ''' <summary>
    ''' A new field with a cropping field of 12.5 ha in a new season.
    ''' </summary>
    Private Function AddCroppingField() As CroppingField
        ' One GUID in "N" form (32 hex digits, no dashes) feeds every external id: the field uses
        ' it bare and the customer and farm add "C-" and "F-", so ids never clash with each other
        ' or with earlier runs.
        Dim externalId = Guid.NewGuid().ToString("N")
        Dim customerGuid = CustomerInfoWS.AddCustomerWithExternalId("Hill Farms Ltd", "C-" & externalId).data.CustomerGuid
        Dim farmGuid = FarmInfoWS.AddFarmWithExternalId(customerGuid, "Top Farm", "F-" & externalId).data.FarmGuid
        Dim fieldGuid = recording.AddFieldUsingExternalId(BBCoreWSHelper.APIKey, BBCoreWSHelper.UserGuid, farmGuid, "North Field", externalId).data.FieldGuid
        ' The season runs from 1 Sep 2024 to 31 Aug 2025, so it contains the 1 Mar 2025 date given
        ' to the cropping field below.
        Dim season = CropSeasonWS.AddCropSeason("Season " & externalId, New Date(2024, 9, 1), New Date(2025, 8, 31))
        ' Any crop will do, so the first one in the user's list is taken.
        Dim crop = recording.GetCropListByUserGUID(BBCoreWSHelper.APIKey, UserGuid()).data.First()
        ' The 12.5 ha area given here travels with the mapped CroppingField into JobInfoForm,
        ' where it is the area the spray product total is worked from.
        Dim added = recording.AddCroppingField(BBCoreWSHelper.APIKey, UserGuid(), fieldGuid, crop.CropGuid, 12.5, season.Guid.ToString(), False, New Date(2025, 3, 1), Date.MinValue, "A")
        Dim mapper As IMapper(Of CroppingFieldWithCrop, CroppingField) = New CroppingFieldMapper()
        ' The mapper turns the service's CroppingFieldWithCrop into the program's CroppingField,
        ' which is the type JobInfoForm takes.
        Return mapper.Map(added.data)
    End Function

    ''' <summary>
    ''' A new field of a new farm and customer, selected in the tree as the views see it.
    ''' </summary>
    Private Function AddAndSelectField() As Field
        Dim externalId = Guid.NewGuid().ToString("N")
        Dim customer As New Customer With {.CompanyName = "Hill Farms Ltd"}
        ' The returned guids are written onto the model objects, so the payload published below
        ' carries both names and guids.
        customer.Guid = CustomerInfoWS.AddCustomerWithExternalId(customer.CompanyName, "C-" & externalId).data.CustomerGuid
        Dim farm As New Farm With {.Name = "Top Farm"}
        farm.Guid = FarmInfoWS.AddFarmWithExternalId(customer.Guid, farm.Name, "F-" & externalId).data.FarmGuid
        Dim field As New Field With {.Name = "North Field"}
        field.Guid = FieldInfoWS.AddFieldWithExternalId(farm.Guid, field.Name, externalId).data.FieldGuid
        ' UPDATE_SELECTED_FIELD makes this field the store's selected field. The dialog tests open
        ' their dialogs without passing a field, and the FieldInfoDialog test reads the saved area
        ' back from the store's selectedField.
        CustomerStore.SetState(New CustomerAction(CustomerActionType.UPDATE_SELECTED_FIELD, New CustomerPayload(customer, farm, field)))
        Return field
    End Function

    ''' <summary>
    ''' A farm of a new customer, in a data folder of its own, whose field has a 200 m square
    ''' boundary and a 50 m grid sample plan made as frmNewBoundary and frmCreateSamplePlan make
    ''' them; the farm is selected in the tree, as the export wizards ask.
    ''' </summary>
    Private Shared Function AddAndSelectFarmWithBoundedField() As Field
        ' Each call points FileHelper.DataFolder, which is shared state, at a new temporary
        ' folder. The trailing separator lets callers append names with plain concatenation, as
        ' FileHelper.ExportFolder & "shape" does below.
        FileHelper.DataFolder = Path.Combine(Path.GetTempPath(), "ExchangeFormsTest" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        ' Must run after DataFolder is set, so the program's directories are made under the new
        ' folder.
        SetupProgramDirectories()
        Dim customerGuid As String = CustomerInfoWS.AddCustomerWithExternalId("Export Test " & Guid.NewGuid().ToString("N"), "").data.CustomerGuid
        Dim farmGuid As String = BBCoreWSHelper.AddFarm(customerGuid, "Home Farm")
        Dim fieldGuid As String = BBCoreWSHelper.AddField(farmGuid, "North Field")
        ' The customer, farm and field lists are refreshed in that order, keyed by the guids just
        ' returned, before GetCustomerFromGuid is read below.
        BBCoreWSHelper.UpdateListOfCustomersFaster()
        BBCoreWSHelper.UpdateListOfFarmsFaster(customerGuid)
        BBCoreWSHelper.UpdateListOfFieldsFaster(customerGuid, farmGuid)
        ' The boundary and plan come from the JobsAndSamplingTests helper, so both test classes
        ' use the same geometry.
        JobsAndSamplingTests.MakeGridPlan(customerGuid, farmGuid, fieldGuid)

        Dim customer As Customer = CustomerData.GetCustomerFromGuid(customerGuid)
        ' Farms.Single throws unless the new customer has exactly one farm; UPDATE_SELECTED_FARM
        ' selects that farm without selecting a field.
        CustomerStore.SetState(New CustomerAction(CustomerActionType.UPDATE_SELECTED_FARM, New CustomerPayload(customer, customer.Farms.Single())))
        Return customer.Farms.Single().Fields.Single()
    End Function

    ''' <summary>
    ''' Opens an export wizard on its pages as ExportView's tile does, in a Data Exchange layout
    ''' that sits in a tab as in frmMain (whose own layout loads no page until frmMain has been
    ''' shown and started); returns the wizard and its form.
    ''' </summary>
    Private Shared Function OpenExportWizard(title As String, ParamArray pages As UserControl()) As (Wizard As WizardView, Form As Form)
        Dim layout As New DataExchangeLayout With {.Dock = DockStyle.Fill}
        Dim tab As New TabPage(title)
        tab.Controls.Add(layout)
        Dim tabs As New TabControl With {.Dock = DockStyle.Fill}
        ' The layout's tab is added second and then selected, so it is the visible tab once the
        ' form is shown.
        tabs.TabPages.Add(New TabPage("Map"))
        tabs.TabPages.Add(tab)
        tabs.SelectedTab = tab
        Dim form = Host(tabs)
        ' Called only after Host has shown the form, so the layout and its parents are already
        ' live when the pages load.
        layout.showWizardView(pages.ToList(), title, {title})
        Return (layout.wizardView, form)
    End Function

    ''' <summary>
    ''' Names the template in the Save As prompt and closes the message that follows, as the user
    ''' would, from a timer that runs in the dialogs' own loops.
    ''' </summary>
    Private Shared Function AnswerTemplatePrompts(templateName As String) As Timer
        ' Save As opens modal dialogs that block the test thread inside their own message loops. A
        ' Windows Forms timer ticks on that same thread within those loops, so it can fill in and
        ' close them every 50 ms.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   ' ToList takes a snapshot, because closing a dialog changes
                                   ' Application.OpenForms while the loop is still running.
                                   For Each dialog In Application.OpenForms.Cast(Of Form)().Where(Function(open) open.Modal).ToList()
                                       Dim nameBox = AllControls(dialog).OfType(Of TextBox)().FirstOrDefault()
                                       ' A modal form with a text box and an AcceptButton is
                                       ' treated as the name prompt; any other modal form, such as
                                       ' the message that follows, is closed. A prompt that stays
                                       ' open after Accept is simply answered again on the next
                                       ' tick.
                                       If nameBox IsNot Nothing AndAlso dialog.AcceptButton IsNot Nothing Then
                                           nameBox.Text = templateName
                                           dialog.AcceptButton.PerformClick()
                                       Else
                                           dialog.Close()
                                       End If
                                   Next
                               End Sub
        ' The caller's Using disposes the timer, which stops it, so it cannot close dialogs raised
        ' later in the test.
        timer.Start()
        Return timer
    End Function

    Private Shared Function AllControls(parent As Control) As IEnumerable(Of Control)
        ' Recurses depth-first, yielding each child before its descendants; the sequence is lazy
        ' and is walked fresh on every enumeration.
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(child) {child}.Concat(AllControls(child)))
    End Function

    ''' <summary>
    ''' On the options page as ticked: saves the ticks as a new template through Save As, then
    ''' Next; on the fields page: ticks every field, gives the folder and presses Export.
    ''' </summary>
    Private Shared Sub ExportThroughWizard(wizard As WizardView, templateName As String, folder As String)
        ' The GUID suffix keeps the template name unique across runs. PerformClick returns only
        ' after the modal loops have ended, so the timer runs exactly as long as the Save As flow.
        Using AnswerTemplatePrompts(templateName & " " & Guid.NewGuid().ToString("N"))
            Find(Of Button)(wizard, "SaveAsTemplateButton").PerformClick()
        End Using
        ' The first Next moves from the options page to the fields page.
        Find(Of Button)(wizard, "NextButton").PerformClick()
        Find(Of Button)(wizard, "SelectAllButton").PerformClick()
        Find(Of TextBox)(wizard, "ExportFolderText").Text = folder
        ' The same NextButton, pressed on the fields page, runs the export; the tests read the
        ' files only after the form has been disposed.
        Find(Of Button)(wizard, "NextButton").PerformClick()
    End Sub

    <Fact>
    Public Sub FieldInfoIsAddedThroughFieldInfoDialogThenEditedAndABadGridReferenceIsRefused()
        ' The soil lists are put into SoilStore before the dialog opens; the assertions below pair
        ' combo index 1 with the store's entry 0.
        SoilStore.SetSoilStates(SoilWS.GetSoilTypes(), SoilWS.GetSoilTextures())
        Dim field = AddAndSelectField()
        Dim updated As New List(Of FieldInfo)
        ' The delegate is kept in a variable so that the Finally block removes this exact handler.
        ' fieldInfoUpdated is a Shared event, so a handler left attached would collect saves from
        ' later tests.
        Dim handler As FieldInfoDialog.fieldInfoUpdatedEventHandler = Sub(fieldInfo) updated.Add(fieldInfo)
        AddHandler FieldInfoDialog.fieldInfoUpdated, handler
        Try
            ' The view's starting info, before the service has answered: the field has none yet.
            Dim dialog As New FieldInfoDialog With {.fieldInfo = New FieldInfo}
            dialog.Show()
            ' "SU 12 A" is refused: the first OK raises no event and leaves the dialog open, as
            ' the next two asserts check.
            Find(Of TextBox)(dialog, "ReferenceInput").Text = "SU 12 A"
            Find(Of TextBox)(dialog, "AreaInput").Text = "7.25"
            Find(Of ComboBox)(dialog, "SoilTypeComboBox").SelectedIndex = 1
            Find(Of Button)(dialog, "OK_Button").PerformClick()
            Assert.Empty(updated)
            Assert.False(dialog.IsDisposed)

            Find(Of TextBox)(dialog, "ReferenceInput").Text = "SU 123 456"
            Find(Of Button)(dialog, "OK_Button").PerformClick()
            Assert.True(dialog.IsDisposed)
            Dim added = updated.Single()
            Assert.Equal("SU 123 456", added.fieldReference.Reference)
            ' The latitude is derived from the reference and compared to 2 decimal places.
            Assert.Equal(51.21, added.fieldReference.Latitude, 2)
            Assert.Equal(SoilStore.GetSoilTypesState()(0).type, added.soilType.type)
            ' The area entered in the dialog is also written to the store's selected field.
            Assert.Equal(7.25, CustomerStore.GetState().selectedField.sizeCustomer)

            ' Opened again with the saved info, the dialog shows it and edits it.
            dialog = New FieldInfoDialog With {.fieldInfo = added}
            dialog.Show()
            Assert.Equal("SU 123 456", Find(Of TextBox)(dialog, "ReferenceInput").Text)
            Assert.Equal(1, Find(Of ComboBox)(dialog, "SoilTypeComboBox").SelectedIndex)
            Find(Of TextBox)(dialog, "AreaInput").Text = "8"
            Find(Of Button)(dialog, "OK_Button").PerformClick()
        Finally
            RemoveHandler FieldInfoDialog.fieldInfoUpdated, handler
        End Try

        ' Two events are expected, the first save and the edit; the refused OK added none.
        Assert.Equal(2, updated.Count)
        ' Reading the record back from the service proves that both saves reached it, with the
        ' edited area of 8.
        Dim stored = FieldInfoWS.GetFieldInfoByFieldGuid(field.Guid).data
        Assert.Equal("SU 123 456", stored.FieldRef)
        Assert.Equal(8.0, FieldInfoWS.GetFieldSizeByGuid(field.Guid).data.SizeCustomer)
    End Sub

    <Fact>
    Public Sub CroppingFieldIsAddedThroughCropFieldDialogAndEditedInIt()
        Dim field = AddAndSelectField()
        Dim season = CropSeasonWS.AddCropSeason("Season " & Guid.NewGuid().ToString("N"), New Date(2024, 9, 1), New Date(2025, 8, 31))
        ' CropFieldDialog is built with no season, so the season is first put into CropSeasonStore
        ' under the "Recording" form key.
        CropSeasonStore.SetCropSeasonStateForForm("Recording", season)
        Dim saved As New List(Of CroppingField)
        ' croppingFieldSaved is Shared too, so this handler is also removed in the Finally block.
        Dim handler As CropFieldDialog.croppingFieldSavedEventHandler = Sub(cropField) saved.Add(cropField)
        AddHandler CropFieldDialog.croppingFieldSaved, handler
        Try
            Dim dialog As New CropFieldDialog
            dialog.Show()
            Find(Of ComboBox)(dialog, "CropComboBox").SelectedIndex = 1
            Find(Of TextBox)(dialog, "CropAreaInput").Text = "6"
            Find(Of TextBox)(dialog, "SuffixInput").Text = "B"
            Dim planned = Find(Of DateTimePicker)(dialog, "PlannedDatePicker")
            planned.Value = New Date(2025, 3, 10)
            ' The picker is checked so its date is used; it is read back as 10 Mar 2025 at the
            ' end.
            planned.Checked = True
            Find(Of Button)(dialog, "OK_Button").PerformClick()

            ' Opened on the saved cropping field, the dialog shows it and edits it.
            dialog = New CropFieldDialog With {.existingCroppingFieldRecord = saved.Single()}
            dialog.Show()
            Assert.Equal(1, Find(Of ComboBox)(dialog, "CropComboBox").SelectedIndex)
            Assert.Equal("B", Find(Of TextBox)(dialog, "SuffixInput").Text)
            Find(Of TextBox)(dialog, "CropAreaInput").Text = "7"
            Find(Of Button)(dialog, "OK_Button").PerformClick()
        Finally
            RemoveHandler CropFieldDialog.croppingFieldSaved, handler
        End Try

        ' Single proves the edit updated the record in place rather than adding a second one, and
        ' the guid check confirms it is the same record.
        Dim cropping = FieldInfoWS.GetCroppingFieldsByCropSeason(field.Guid, season.Guid).Single()
        Assert.Equal(saved(0).guid, cropping.guid)
        Assert.Equal(7.0F, cropping.cropArea)
        Assert.Equal("B", cropping.getSuffix())
        Assert.Equal(New Date(2025, 3, 10), cropping.plannedDate)
        ' No actual date was ever set, and it reads back as "-".
        Assert.Equal("-", cropping.getActualDate())
    End Sub

    <Fact>
    Public Sub JobRecordWithASprayProductIsAddedThroughJobInfoFormAndEditedWithItsProductsKept()
        Dim croppingField = AddCroppingField()
        Dim productName = "Spray " & Guid.NewGuid().ToString("N")
        ' The GUID keeps the product name unique, so it matches exactly one entry in the product
        ' combo.
        Dim product As Product = ProductWS.AddProduct(New NewProductDTO With {.ProductName = productName, .ProductType = ProductTypes.SPRAY, .ProductUnit = ProductUnits.LTRS})

        Dim form As New JobInfoForm(croppingField)
        Using hostForm = Host(form)
            ' The indexes chosen here read back as job type "Spraying", status "Completed" and
            ' spray quality "Medium".
            Find(Of ComboBox)(form, "JobTypeComboBox").SelectedIndex = 1
            Find(Of TextBox)(form, "OperatorInput").Text = "Sam"
            Find(Of ComboBox)(form, "StatusComboBox").SelectedIndex = 1
            Find(Of TextBox)(form, "AreaCoveredInput").Text = "12.5"
            Find(Of TextBox)(form, "WaterRateInput").Text = "200"
            Find(Of ComboBox)(form, "SprayQualityComboBox").SelectedIndex = 3
            Dim products = Find(Of ComboBox)(form, "ProductComboBox")
            ' The combo's DataSource is a list of product-to-name pairs, so the index of the new
            ' product is found by its name; FindIndex returns -1 if the name is absent.
            products.SelectedIndex = CType(products.DataSource, List(Of KeyValuePair(Of Product, String))).FindIndex(Function(entry) entry.Value = productName)
            ' The total follows the rate over the cropping field's 12.5 ha.
            Find(Of TextBox)(form, "TargetRateInput").Text = "1.5"
            Find(Of TextBox)(form, "ReasonInput").Text = "Blackgrass"
            ' Adds the product line to the job before Save; its total should be 1.5 × 12.5 ha =
            ' 18.75, as asserted below.
            Find(Of Button)(form, "AddButton").PerformClick()

            Assert.True(form.Save())
        End Using

        Dim job = JobRecordingWS.GetJobRecordingsByCroppingField(croppingField.guid).Single()
        Assert.Equal("Spraying", job.jobTypeValue)
        Assert.Equal("Sam", job.operatorName)
        Assert.Equal("Completed", job.status)
        Assert.Equal("User Entered", job.source)
        Assert.Equal(200.0, job.waterRate)
        Assert.Equal("Medium", job.sprayQualityValue)
        ' GetJobRecordingById is cast to JobInfoWithProducts to reach the job's product lines.
        Dim jobProduct = CType(JobRecordingWS.GetJobRecordingById(job.jobId), JobInfoWithProducts).jobProducts.Single()
        Assert.Equal(product.id, jobProduct.product.id)
        Assert.Equal(18.75, jobProduct.total)
        Assert.Equal("Blackgrass", jobProduct.reason)

        ' An edit opens with the record filled in; its spray inputs and products go back unchanged.
        Dim editForm As New JobInfoForm(croppingField, job.jobId)
        Using hostForm = Host(editForm)
            Assert.Equal("Sam", Find(Of TextBox)(editForm, "OperatorInput").Text)
            Find(Of TextBox)(editForm, "OperatorInput").Text = "Alex"
            Assert.True(editForm.Save())
        End Using

        Dim edited = CType(JobRecordingWS.GetJobRecordingById(job.jobId), JobInfoWithProducts)
        Assert.Equal("Alex", edited.operatorName)
        ' The id is unchanged, so the edit updated the same record.
        Assert.Equal(job.id, edited.id)
        Assert.Equal(200.0, edited.waterRate)
        Assert.Equal("Medium", edited.sprayQualityValue)
        Assert.Equal(product.id, edited.jobProducts.Single().product.id)
    End Sub

    <Fact>
    Public Sub ShapeExportWizardWritesTheTickedFieldsBoundaryAsShapeFiles()
        Dim field = AddAndSelectFarmWithBoundedField()
        ' A fresh "shape" folder is made under the export folder of this test's own data folder.
        Dim folder As String = Directory.CreateDirectory(FileHelper.ExportFolder & "shape").FullName

        Dim opened = OpenExportWizard("Shape File Export", New ShapeExportSelectOptions, New ShapeExportSelectFields)
        Using opened.Form
            ' Only the first export option is ticked, and it is saved as the "Boundaries"
            ' template.
            Find(Of CheckedListBox)(opened.Wizard, "ExportOptionsCheckBoxes").SetItemChecked(0, True)
            ExportThroughWizard(opened.Wizard, "Boundaries", folder)
        End Using

        Dim shape As New PWShape
        ' The expected name joins the field's name, written without its space, to "-BoundaryJob".
        shape.ReadShapeFile(Path.Combine(folder, "NorthField-BoundaryJob.shp"))
        Dim ring As List(Of PWShapePointType) = shape.PWShapePolygons.Single().PWShapePoints
        ' The ring must hold a vertex whose coordinates are exactly equal to these values; And
        ' evaluates both comparisons.
        Assert.Contains(ring, Function(p) p.PWShapeX = -0.9971 And p.PWShapeY = 52.0018)
        Assert.True(File.Exists(Path.Combine(folder, "NorthField-BoundaryJob.shx")))
        Dim table As New PWDBase
        table.DBFReadFile(Path.Combine(folder, "NorthField-BoundaryJob.dbf"))
        ' Record field 1 of the single DBF row holds the field's name; it is trimmed because the
        ' stored value may be padded.
        Assert.Equal(field.Name, table.DBFRecords.Single().DBFRecordField(1).Trim())
    End Sub

    <Fact>
    Public Sub CsvExportWizardWritesTheTickedFieldsBoundaryAndSamples()
        AddAndSelectFarmWithBoundedField()
        Dim folder As String = Directory.CreateDirectory(FileHelper.ExportFolder & "csv").FullName

        Dim opened = OpenExportWizard("CSV File Export", New CSVExportSelectOptions, New CSVExportSelectFields)
        Using opened.Form
            Dim options = Find(Of CheckedListBox)(opened.Wizard, "ExportOptionsCheckBoxes")
            options.SetItemChecked(0, True)
            ' The first two options are ticked, so a boundary file and a samples file are both
            ' expected.
            options.SetItemChecked(1, True)
            ExportThroughWizard(opened.Wizard, "Boundaries and samples", folder)
        End Using

        ' The CSV file names keep the spaces in the farm and field names and join them with
        ' hyphens.
        Dim boundary As String() = File.ReadAllLines(Path.Combine(folder, "Home Farm-North Field-Boundary.csv"))
        ' A header line, then one longitude,latitude row per boundary point; only the first two
        ' points are checked.
        Assert.Equal({"Longitude,Latitude", "-1,52", "-0.9971,52"}, boundary.Take(3).ToArray())
        Dim samples As String() = File.ReadAllLines(Path.Combine(folder, "Home Farm-North Field-Samples.csv"))
        Assert.Equal("Sample,Longitude,Latitude", samples(0))
        ' Sample rows are numbered from 1.
        Assert.StartsWith("1,", samples(1))
    End Sub

End Class
