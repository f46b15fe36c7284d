Imports System.IO
Imports System.Windows.Forms
Imports System.Xml.Linq
Imports Patchwork.Libraries.PWXML.Win32

''' <summary>
''' The card, USB, job and local-data forms, driven through their own buttons against the WebTrack
''' stand-in on a field of their own. A card or USB drive is a temp folder.
''' </summary>
<Collection("WebTrack")>
Public Class DataFormsTests

    ''' <summary>
    ''' Each instance creates its own customer, farm and field on the service in the constructor, so
    ''' Single() over this field's farms, fields and jobs sees only this test's data.
    ''' </summary>
    Private ReadOnly customer As Customer
    Private ReadOnly farm As Farm
    Private ReadOnly field As Field
    ''' <summary>
    ''' The card path is only named here, never created; WriteJob creates the Jobs folder under it,
    ''' and the forms write the rest.
    ''' </summary>
    Private ReadOnly card As String = Path.Combine(Path.GetTempPath(), "DataFormsCard" & Guid.NewGuid().ToString("N"))

    Public Sub New(webTrack As WebTrackFixture)
        webTrack.SignIn()
        ' DataFolder must be set before SetupProgramDirectories so the program's folders are made
        ' under this instance's own temp folder and not shared with other tests.
        FileHelper.DataFolder = Path.Combine(Path.GetTempPath(), "DataFormsTest" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        SetupProgramDirectories()

        ' Eight hex characters of a fresh GUID keep the customer name distinct from customers
        ' earlier runs left on the service.
        Dim name As String = "Data " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim customerGuid As String = CustomerInfoWS.AddCustomerWithExternalId(name, "").data.CustomerGuid
        Dim fieldGuid As String = BBCoreWSHelper.AddField(BBCoreWSHelper.AddFarm(customerGuid, "Home Farm"), "Long Acre")
        ' Each list is refreshed before it is read: customers before GetCustomerFromGuid, farms
        ' before customer.Farms, fields before farm.Fields; Single() throws if a refresh brought
        ' back none or several.
        BBCoreWSHelper.UpdateListOfCustomersFaster()
        customer = CustomerData.GetCustomerFromGuid(customerGuid)
        BBCoreWSHelper.UpdateListOfFarmsFaster(customerGuid)
        farm = customer.Farms.Single()
        BBCoreWSHelper.UpdateListOfFieldsFaster(customerGuid, farm.Guid)
        field = farm.Fields.Single()
    End Sub

    ''' <summary>
    ''' Writes a job file of the field as a device records one: a header naming the field and a
    ''' square of points.
    ''' </summary>
    Private Function WriteJob(folder As String, opTypeId As Integer, opTypeName As String) As String
        Dim job As New PWXML
        job.PWXMLHeader.CustomerId = customer.Guid
        job.PWXMLHeader.FarmId = farm.Guid
        job.PWXMLHeader.FieldId = field.Guid
        job.PWXMLHeader.FieldName = field.Name
        job.PWXMLHeader.OptypeId = opTypeId
        job.PWXMLHeader.OpTypeName = opTypeName
        job.PWXMLHeader.EndOfJob = job.ConvertNowToISODateandTime()
        ' Three corners of a 0.01° square, enough points for the job to have an area.
        job.AddPointToJob(-1.5, 52.0, 0, 0, 0, 0, 0, 0, "")
        job.AddPointToJob(-1.49, 52.0, 0, 0, 0, 0, 0, 0, "")
        job.AddPointToJob(-1.49, 52.01, 0, 0, 0, 0, 0, 0, "")
        ' The file name is taken only after the header is filled in. The folder is created just
        ' before the write, so a card's Jobs folder need not exist beforehand.
        Dim filename As String = Path.Combine(folder, job.CreateXMLFileNameOnly())
        Directory.CreateDirectory(folder)
        job.WriteXMLDataToDisk(filename, "BBCore", True, "WT3")
        Return filename
    End Function

    ''' <summary>
    ''' Gives the field a boundary job through the inbox, as an import does, and returns its file.
    ''' </summary>
    Private Function AddBoundary() As String
        ' Operation type 0 is the boundary type, the type the boundary lookups elsewhere filter
        ' on.
        Dim filename As String = WriteJob(FileHelper.TempFolder, 0, "Boundary")
        BBCoreWSHelper.UploadFileToInbox(filename, Path.GetFileName(filename))
        ' The inbox is processed straight away so the job exists on the field before the caller
        ' lists it.
        BBCoreWSHelper.ProcessInbox(True)
        ' Only the bare file name is returned, because the card listing and the job list record
        ' jobs by file name.
        Return Path.GetFileName(filename)
    End Function

    Private Shared Sub Click(form As Form, buttonName As String)
        ' The form is shown first: PerformClick does nothing on a button that cannot be selected,
        ' and a button on a form that was never shown is not visible.
        form.Show()
        Find(Of Button)(form, buttonName).PerformClick()
    End Sub

    <Fact>
    Public Sub PrepareCardListsTheSyncedFieldWithItsBoundary()
        Dim boundary As String = AddBoundary()
        ' The field is marked for sync before the card is prepared; the assertions below expect it
        ' among the card's listed fields.
        BBCoreWSHelper.SyncField(field.Guid, 1)

        Using form As New frmPrepareCard
            Find(Of TextBox)(form, "txtCardFolder").Text = card
            Click(form, "btnPrepare")
        End Using

        ' Single with a predicate also fails if the field is listed twice or not at all.
        Dim listed As XElement = XDocument.Load(Path.Combine(card, "Customers.xml")).Descendants("Field").Single(Function(found) found.@Guid = field.Guid)
        Assert.Equal(boundary, listed.@Boundary)
        Assert.True(File.Exists(Path.Combine(card, "Boundaries", boundary)))
    End Sub

    <Fact>
    Public Sub SyncBlackBoxSendsTheRecordedJobToItsFieldOnce()
        ' The job is written straight into the card's Jobs folder, as a device would leave it,
        ' with operation type 7.
        Dim recorded As String = Path.GetFileName(WriteJob(Path.Combine(card, "Jobs"), 7, "VRT"))

        Using form As New frmSyncBB
            Find(Of TextBox)(form, "txtCardFolder").Text = card
            Click(form, "btnSync")
        End Using

        ' The field's jobs are reloaded from the service. Assert.Single then checks that the sync
        ' uploaded the file exactly once.
        BBCoreWSHelper.GetListOfJobs(field.Guid)
        Assert.Single(CustomerData.Jobs, Function(job) job.XMLFilename = recorded)
        ' The recorded file is moved rather than copied: it is gone from Jobs and found under
        ' Jobs\Uploaded.
        Assert.False(File.Exists(Path.Combine(card, "Jobs", recorded)))
        Assert.True(File.Exists(Path.Combine(card, "Jobs", "Uploaded", recorded)))
        Assert.True(File.Exists(Path.Combine(card, "Customers.xml")))
    End Sub

    <Fact>
    Public Sub ConvertUSBWritesEachBoundaryOfThePreparedDriveAsKML()
        Dim boundary As String = AddBoundary()
        BBCoreWSHelper.SyncField(field.Guid, 1)
        ' The card is prepared through the shared PrepareCard call, without the form, so this test
        ' drives only the convert form.
        frmPrepareCard.PrepareCard(card)

        Using form As New frmConvertUSBToAirMarine
            Find(Of TextBox)(form, "txtUSBFolder").Text = card
            Click(form, "btnConvert")
        End Using

        ' Each KML is named after its boundary job file with a .kml extension, in the AirMarine
        ' folder, and carries the field's name.
        Assert.Contains("<name>" & field.Name & "</name>", File.ReadAllText(Path.Combine(card, "AirMarine", Path.ChangeExtension(boundary, "kml"))))
    End Sub

    <Fact>
    Public Sub EditJobRenamesTheJobsLayer()
        Dim boundary As String = AddBoundary()
        BBCoreWSHelper.GetListOfJobs(field.Guid)

        ' The boundary is the field's only job, so Jobs(0) is the job whose file name is passed
        ' in.
        Using form As New frmEditJob With {.SelectedJobGuid = CustomerData.Jobs(0).Guid, .SelectedJobIndex = 0, .SelectedJobFileName = boundary}
            form.Show()
            Find(Of TextBox)(form, "txtLayerName").Text = "North edge"
            Click(form, "btnEdit")
            ' DialogResult is read before the Using block disposes the form.
            Assert.Equal(DialogResult.OK, form.DialogResult)
        End Using

        BBCoreWSHelper.GetListOfJobs(field.Guid)
        ' Single() also shows that the rename changed the existing job rather than adding one.
        Assert.Equal("North edge", CustomerData.Jobs.Single().LayerName)
    End Sub

    <Fact>
    Public Sub RestoreLocalDataReplacesADamagedLocalJobFile()
        Dim boundary As String = AddBoundary()
        BBCoreWSHelper.GetListOfJobs(field.Guid)
        ' LocalStorage is joined to the file name by plain concatenation, so it must end with a
        ' separator.
        Dim local As String = FileHelper.LocalStorage & boundary
        File.WriteAllText(local, "damaged")

        Using form As New frmRestoreData
            Click(form, "btnRestore")
        End Using

        ' The file AddBoundary wrote in TempFolder is the job as uploaded; after the restore, the
        ' local copy must match it.
        Assert.Equal(File.ReadAllText(FileHelper.TempFolder & boundary), File.ReadAllText(local))
    End Sub

End Class
