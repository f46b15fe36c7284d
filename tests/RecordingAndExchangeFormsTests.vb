Imports System.Windows.Forms
Imports Boxed.Mapping
Imports BlackBoxCore.RecordingWS

''' <summary>
''' The recording dialogs and forms and the data-exchange wizard pages, driven through their own
''' handlers (shown without a modal loop) against the WebTrack stand-in.
''' </summary>
<Collection("WebTrack")>
Public Class RecordingAndExchangeFormsTests

    Private ReadOnly recording As Recording = EndPoints.GetRecordingService()

    Public Sub New(webTrack As WebTrackFixture)
        webTrack.SignIn()
    End Sub

    Private Shared Function UserGuid() As String
        Return BBCoreWSHelper.UserGuidCheck().ToString()
    End Function

    ''' <summary>
    ''' A control of a form or view, by its designer name.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(parent As Control, name As String) As T
        Return CType(parent.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>
    ''' Shows a view on a form of its own, so its controls are live.
    ''' </summary>
    Private Shared Function Host(view As Control) As Form
        Dim form As New Form With {.Width = 1700, .Height = 1000}
        form.Controls.Add(view)
        form.Show()
        Return form
    End Function

    ''' <summary>
    ''' A new field with a cropping field of 12.5 ha in a new season.
    ''' </summary>
    Private Function AddCroppingField() As CroppingField
        Dim externalId = Guid.NewGuid().ToString("N")
        Dim customerGuid = CustomerInfoWS.AddCustomerWithExternalId("Hill Farms Ltd", "C-" & externalId).data.CustomerGuid
        Dim farmGuid = FarmInfoWS.AddFarmWithExternalId(customerGuid, "Top Farm", "F-" & externalId).data.FarmGuid
        Dim fieldGuid = recording.AddFieldUsingExternalId(BBCoreWSHelper.APIKey, BBCoreWSHelper.UserGuid, farmGuid, "North Field", externalId).data.FieldGuid
        Dim season = CropSeasonWS.AddCropSeason("Season " & externalId, New Date(2024, 9, 1), New Date(2025, 8, 31))
        Dim crop = recording.GetCropListByUserGUID(BBCoreWSHelper.APIKey, UserGuid()).data.First()
        Dim added = recording.AddCroppingField(BBCoreWSHelper.APIKey, UserGuid(), fieldGuid, crop.CropGuid, 12.5, season.Guid.ToString(), False, New Date(2025, 3, 1), Date.MinValue, "A")
        Dim mapper As IMapper(Of CroppingFieldWithCrop, CroppingField) = New CroppingFieldMapper()
        Return mapper.Map(added.data)
    End Function

    ''' <summary>
    ''' A new field of a new farm and customer, selected in the tree as the views see it.
    ''' </summary>
    Private Function AddAndSelectField() As Field
        Dim externalId = Guid.NewGuid().ToString("N")
        Dim customer As New Customer With {.CompanyName = "Hill Farms Ltd"}
        customer.Guid = CustomerInfoWS.AddCustomerWithExternalId(customer.CompanyName, "C-" & externalId).data.CustomerGuid
        Dim farm As New Farm With {.Name = "Top Farm"}
        farm.Guid = FarmInfoWS.AddFarmWithExternalId(customer.Guid, farm.Name, "F-" & externalId).data.FarmGuid
        Dim field As New Field With {.Name = "North Field"}
        field.Guid = FieldInfoWS.AddFieldWithExternalId(farm.Guid, field.Name, externalId).data.FieldGuid
        CustomerStore.SetState(New CustomerAction(CustomerActionType.UPDATE_SELECTED_FIELD, New CustomerPayload(customer, farm, field)))
        Return field
    End Function

    <Fact>
    Public Sub FieldInfoIsAddedThroughFieldInfoDialogThenEditedAndABadGridReferenceIsRefused()
        SoilStore.SetSoilStates(SoilWS.GetSoilTypes(), SoilWS.GetSoilTextures())
        Dim field = AddAndSelectField()
        Dim updated As New List(Of FieldInfo)
        Dim handler As FieldInfoDialog.fieldInfoUpdatedEventHandler = Sub(fieldInfo) updated.Add(fieldInfo)
        AddHandler FieldInfoDialog.fieldInfoUpdated, handler
        Try
            ' The view's starting info, before the service has answered: the field has none yet.
            Dim dialog As New FieldInfoDialog With {.fieldInfo = New FieldInfo}
            dialog.Show()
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
            Assert.Equal(51.21, added.fieldReference.Latitude, 2)
            Assert.Equal(SoilStore.GetSoilTypesState()(0).type, added.soilType.type)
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

        Assert.Equal(2, updated.Count)
        Dim stored = FieldInfoWS.GetFieldInfoByFieldGuid(field.Guid).data
        Assert.Equal("SU 123 456", stored.FieldRef)
        Assert.Equal(8.0, FieldInfoWS.GetFieldSizeByGuid(field.Guid).data.SizeCustomer)
    End Sub

    <Fact>
    Public Sub CroppingFieldIsAddedThroughCropFieldDialogAndEditedInIt()
        Dim field = AddAndSelectField()
        Dim season = CropSeasonWS.AddCropSeason("Season " & Guid.NewGuid().ToString("N"), New Date(2024, 9, 1), New Date(2025, 8, 31))
        CropSeasonStore.SetCropSeasonStateForForm("Recording", season)
        Dim saved As New List(Of CroppingField)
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

        Dim cropping = FieldInfoWS.GetCroppingFieldsByCropSeason(field.Guid, season.Guid).Single()
        Assert.Equal(saved(0).guid, cropping.guid)
        Assert.Equal(7.0F, cropping.cropArea)
        Assert.Equal("B", cropping.getSuffix())
        Assert.Equal(New Date(2025, 3, 10), cropping.plannedDate)
        Assert.Equal("-", cropping.getActualDate())
    End Sub

    <Fact>
    Public Sub JobRecordWithASprayProductIsAddedThroughJobInfoFormAndEditedWithItsProductsKept()
        Dim croppingField = AddCroppingField()
        Dim productName = "Spray " & Guid.NewGuid().ToString("N")
        Dim product As Product = ProductWS.AddProduct(New NewProductDTO With {.ProductName = productName, .ProductType = ProductTypes.SPRAY, .ProductUnit = ProductUnits.LTRS})

        Dim form As New JobInfoForm(croppingField)
        Using hostForm = Host(form)
            Find(Of ComboBox)(form, "JobTypeComboBox").SelectedIndex = 1
            Find(Of TextBox)(form, "OperatorInput").Text = "Sam"
            Find(Of ComboBox)(form, "StatusComboBox").SelectedIndex = 1
            Find(Of TextBox)(form, "AreaCoveredInput").Text = "12.5"
            Find(Of TextBox)(form, "WaterRateInput").Text = "200"
            Find(Of ComboBox)(form, "SprayQualityComboBox").SelectedIndex = 3
            Dim products = Find(Of ComboBox)(form, "ProductComboBox")
            products.SelectedIndex = CType(products.DataSource, List(Of KeyValuePair(Of Product, String))).FindIndex(Function(entry) entry.Value = productName)
            ' The total follows the rate over the cropping field's 12.5 ha.
            Find(Of TextBox)(form, "TargetRateInput").Text = "1.5"
            Find(Of TextBox)(form, "ReasonInput").Text = "Blackgrass"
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
        Assert.Equal(job.id, edited.id)
        Assert.Equal(200.0, edited.waterRate)
        Assert.Equal("Medium", edited.sprayQualityValue)
        Assert.Equal(product.id, edited.jobProducts.Single().product.id)
    End Sub

End Class
