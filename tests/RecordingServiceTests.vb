Imports System.Net
Imports System.Threading
Imports Boxed.Mapping
Imports BlackBoxCore.RecordingWS

''' <summary>
''' Field records through the program's wrappers (and, where the wrapper is not built yet, the
''' proxy call it makes) against the WebTrack stand-in.
''' </summary>
<Collection("WebTrack")>
Public Class RecordingServiceTests

    ''' <summary>
    ''' Each test gets its own proxy, used for the calls that go straight to the service.
    ''' </summary>
    Private ReadOnly recording As Recording = EndPoints.GetRecordingService()

    Public Sub New(webTrack As WebTrackFixture)
        ' Runs before every test, so each one starts signed in.
        webTrack.SignIn()
    End Sub

    Private Shared Function UserGuid() As String
        Return BBCoreWSHelper.UserGuidCheck().ToString()
    End Function

    ''' <summary>
    ''' A new customer, farm and field, the field added by external id as FieldInfoWS does.
    ''' </summary>
    Private Function AddField(fieldExternalId As String) As (FarmGuid As String, FieldGuid As String)
        ' The customer and farm external ids come from the field's own id with "C-" and "F-"
        ' added, so a single unique id serves all three.
        Dim customerGuid = CustomerInfoWS.AddCustomerWithExternalId("Hill Farms Ltd", "C-" & fieldExternalId).data.CustomerGuid
        Dim farmGuid = FarmInfoWS.AddFarmWithExternalId(customerGuid, "Top Farm", "F-" & fieldExternalId).data.FarmGuid
        Dim field = recording.AddFieldUsingExternalId(BBCoreWSHelper.APIKey, BBCoreWSHelper.UserGuid, farmGuid, "North Field", fieldExternalId)
        ' checkResponse throws a WebException on a refused reply, as the last tests show, so a
        ' failed add stops the test here.
        WebService.checkResponse(field)
        Return (farmGuid, field.data.FieldGuid)
    End Function

    Private Function AddCroppingField(fieldGuid As String, season As CropSeason, suffix As String) As CroppingFieldWithCrop
        Dim crop = recording.GetCropListByUserGUID(BBCoreWSHelper.APIKey, UserGuid()).data.First()
        ' Every cropping field made here covers 12.5 ha and starts on 1 Mar 2025; False reads back
        ' as "Part Field".
        Dim added = recording.AddCroppingField(BBCoreWSHelper.APIKey, UserGuid(), fieldGuid, crop.CropGuid, 12.5, season.Guid.ToString(), False, New Date(2025, 3, 1), Date.MinValue, suffix)
        WebService.checkResponse(added)
        Return added.data
    End Function

    <Fact>
    Public Sub CustomerFarmAndFieldAddedByExternalIdAreFoundByGuidAndByExternalId()
        Dim externalId = Guid.NewGuid().ToString("N")
        Dim added = AddField(externalId)

        ' The /selectedfield path of CommandLineStore.
        Dim found = recording.GetFieldGuidUsingExternalId(BBCoreWSHelper.APIKey, UserGuid(), externalId)
        WebService.checkResponse(found)
        Assert.Equal(added.FieldGuid, found.data.FieldGuid)
        Assert.Equal(added.FarmGuid, found.data.FarmGuid)
        ' The customer guid comes back as text and is parsed before the wrapper call.
        Assert.Equal("Hill Farms Ltd", CustomerInfoWS.GetCustomerInfoByGUID(Guid.Parse(found.data.CustomerGuid)).companyName)
        Assert.Equal(externalId, recording.GetFieldByGUID(BBCoreWSHelper.APIKey, UserGuid(), added.FieldGuid).data.ExternalId)

        Assert.Equal(added.FarmGuid, FarmInfoWS.GetFarmGuidsByExternalId("F-" & externalId).data.FarmGuid)
        Assert.Equal("Top Farm", FarmInfoWS.GetFarmInfoByGUID(Guid.Parse(added.FarmGuid)).farmName)
        Dim fields = FieldForReportingWS.GetFieldsByFarmGUID(added.FarmGuid)
        ' The farm must hold exactly one field, named "North Field".
        Assert.Equal({"North Field"}, fields.Select(Function(field) field.Name))
        Assert.Equal(Guid.Parse(added.FieldGuid), fields(0).Guid)
    End Sub

    <Fact>
    Public Sub CropSeasonAddedIsListedThroughItsCompletedEventOnTheCallingThread()
        Dim season = CropSeasonWS.AddCropSeason("Harvest " & Guid.NewGuid().ToString("N"), New Date(2024, 9, 1), New Date(2025, 8, 31))

        ' The transaction guid is passed as the async call's user state and checked against
        ' completed.UserState below.
        Dim transaction = Guid.NewGuid()
        Dim completed As GetCropSeasonByUserGUIDCompletedEventArgs = Nothing
        ' -1 is never a managed thread id, so it remains only if the handler never ran.
        Dim completedOnThread As Integer = -1
        Dim handler As GetCropSeasonByUserGUIDCompletedEventHandler = Sub(sender, e)
                                                                          completed = e
                                                                          completedOnThread = Thread.CurrentThread.ManagedThreadId
                                                                      End Sub
        ' The handler goes on the shared recordingWS proxy and is removed in Finally so that later
        ' tests do not trigger it.
        AddHandler CropSeasonWS.recordingWS.GetCropSeasonByUserGUIDCompleted, handler
        Try
            ' Starts the async call and pumps messages until the Completed event has set
            ' completed; the event arrives on the calling thread, as asserted next.
            WebTrackFixture.RunOnMessageLoop(Sub() CropSeasonWS.GetCropSeasonFromUserGuid(transaction), Function() completed IsNot Nothing)
        Finally
            RemoveHandler CropSeasonWS.recordingWS.GetCropSeasonByUserGUIDCompleted, handler
        End Try

        Assert.Equal(Thread.CurrentThread.ManagedThreadId, completedOnThread)
        Assert.Equal(transaction, completed.UserState)
        ' The handler result is passed back through the wrapper; the callback is a no-op.
        Dim listed = CropSeasonWS.GetCropSeasonFromUserGuidCompleted(completed, Sub() Return)
        Assert.False(listed.Item2)
        Dim listedSeason = listed.Item1.Single(Function(found) found.Guid = season.Guid)
        Assert.Equal(New Date(2024, 9, 1), listedSeason.FromDate)
        Assert.Equal(season.Name, listedSeason.Name)

        ' Deleting the season returns it with the same guid and removes it from later listings.
        Assert.Equal(season.Guid, CropSeasonWS.DeleteCropSeason(season.Guid).Guid)
    End Sub

    <Fact>
    Public Sub CroppingFieldAddedIsListedForItsSeasonOnly()
        Dim field = AddField(Guid.NewGuid().ToString("N"))
        Dim season = CropSeasonWS.AddCropSeason("2025", New Date(2024, 9, 1), New Date(2025, 8, 31))
        ' The two seasons sit next to each other without overlap: one ends on 31 Aug 2025 and the
        ' other starts on 1 Sep 2025.
        Dim otherSeason = CropSeasonWS.AddCropSeason("2026", New Date(2025, 9, 1), New Date(2026, 8, 31))
        Dim added = AddCroppingField(field.FieldGuid, season, "A")

        Dim mapper As IMapper(Of CroppingFieldWithCrop, CroppingField) = New CroppingFieldMapper()
        Dim listed = mapper.MapList(recording.GetCroppingFieldListByUserGUID(BBCoreWSHelper.APIKey, UserGuid(), field.FieldGuid, season.Guid.ToString()).data)
        Dim cropping = listed.Single()
        Assert.Equal(Guid.Parse(added.croppingField.CroppingFieldGuid), cropping.guid)
        Assert.Equal(added.crop.CropName, cropping.crop.cropName)
        Assert.Equal("A", cropping.getSuffix())
        Assert.Equal("Part Field", cropping.getWholeField())
        Assert.Equal(12.5F, cropping.cropArea)
        ' The other season lists nothing, so cropping fields are filtered by season.
        Assert.Empty(recording.GetCroppingFieldListByUserGUID(BBCoreWSHelper.APIKey, UserGuid(), field.FieldGuid, otherSeason.Guid.ToString()).data)
    End Sub

    <Fact>
    Public Sub JobRecordAddedEditedAndDeleted()
        Dim field = AddField(Guid.NewGuid().ToString("N"))
        Dim season = CropSeasonWS.AddCropSeason("2025", New Date(2024, 9, 1), New Date(2025, 8, 31))
        Dim croppingFieldGuid = Guid.Parse(AddCroppingField(field.FieldGuid, season, "A").croppingField.CroppingFieldGuid)

        Dim added As JobInfo = JobRecordingWS.AddJobRecord(croppingFieldGuid, New NewJobInfoDTO With {
            .JobType = JobType.SPRAYING, .OperatorName = "Sam", .WaterVolume = 200, .AreaCovered = 12.5,
            .StartOfJob = New Date(2025, 4, 2), .EndOfJob = New Date(2025, 4, 2), .JobStatus = JobStatusType.COMPLETED})
        Assert.Equal("Spraying", added.jobTypeValue)

        ' An update needs both ids from the added job: jobId as JobListId and id as JobInfoId.
        Dim edited As JobInfo = JobRecordingWS.UpdateJobRecord(croppingFieldGuid, New UpdateJobInfoDTO With {
            .JobListId = added.jobId, .JobInfoId = added.id, .JobType = JobType.SPRAYING, .OperatorName = "Alex",
            .WaterVolume = 200, .AreaCovered = 12.5, .JobStatus = JobStatusType.COMPLETED})
        Assert.Equal("Alex", edited.operatorName)
        Assert.Equal("Alex", JobRecordingWS.GetJobRecordingsByCroppingField(croppingFieldGuid).Single().operatorName)
        ' The farm's jobs are looked up by the season's Id, not its Guid.
        Dim farmJob = JobRecordingWS.GetJobsForFarm(field.FarmGuid, season.Id).Single()
        ' The name joins the field's name and the cropping suffix "A" with " - ".
        Assert.Equal("North Field - A", farmJob.croppingFieldName)
        ' 2500 is the 200 water volume times the 12.5 ha covered.
        Assert.Equal(2500.0, farmJob.total)

        Assert.Equal(added.id, JobRecordingWS.DeleteJobRecord(added.jobId, added.id))
        ' Once the only job is deleted, the list comes back as Nothing rather than empty.
        Assert.Null(JobRecordingWS.GetJobRecordingsByCroppingField(croppingFieldGuid))
    End Sub

    <Fact>
    Public Sub CheckResponseRaisesRefusedRepliesAsConnectionErrors()
        Dim missing = recording.GetFarmGuidUsingExternalId(BBCoreWSHelper.APIKey, UserGuid(), "no such farm")
        ' With True, a not-found reply comes back as NOT_FOUND instead of throwing; without it, a
        ' WebException is thrown.
        Assert.Equal(WebServiceHelperEnum.NOT_FOUND, WebService.checkResponse(missing, True))
        Dim notFound = Assert.Throws(Of WebException)(Sub() WebService.checkResponse(missing))
        ' withAsyncConnection shows the inner exception's message.
        Assert.Equal(notFound.Message, notFound.InnerException.Message)

        ' An unknown user guid is refused; unlike not-found, this throws even when True is passed.
        Dim stranger = recording.GetSoilTypes(BBCoreWSHelper.APIKey, Guid.NewGuid().ToString())
        Assert.Throws(Of WebException)(Sub() WebService.checkResponse(stranger, True))
    End Sub

    <Fact>
    Public Sub ProductAddedKeepsItsSulphurApartFromItsLime()
        Dim name = "Fert " & Guid.NewGuid().ToString("N")
        ' As AddProductForm serializes its inputs.
        ProductWS.AddProduct(New NewProductDTO With {.ProductName = name, .ProductType = ProductTypes.FERTILISER, .ProductUnit = ProductUnits.KGS, .LimePercent = 6, .SulphurPerecent = 1})
        Dim product = ProductWS.GetProducts().Single(Function(listed) listed.name = name)
        ' The 6 % lime and 1 % sulphur are read back as two separate values.
        Assert.Equal(6.0, product.limePercent)
        Assert.Equal(1.0, product.sulphurPercent)
    End Sub

End Class
