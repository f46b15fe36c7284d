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
