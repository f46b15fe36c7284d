Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports Patchwork.Libraries.PWXML.Win32

''' <summary>
''' The map and tool dialogs that frmMain opens, driven through their buttons against the WebTrack
''' stand-in, on a field of their own selected in the tree. A timer closes each message box the
''' forms show, as the user would.
''' </summary>
<Collection("WebTrack")>
Public Class MapToolFormsTests
    Implements IDisposable

    ''' <summary>
    ''' The customer, farm and field that the constructor creates on the server and then reads back
    ''' from the refreshed local lists; every test in the class works on these three.
    ''' </summary>
    Private ReadOnly customer As Customer
    Private ReadOnly farm As Farm
    Private ReadOnly field As Field
    ''' <summary>
    ''' A Windows Forms timer ticks on the thread that pumps messages, so it still fires inside a
    ''' message box's own modal loop and can close that box there.
    ''' </summary>
    Private ReadOnly messageCloser As New Timer With {.Interval = 50}

    Public Sub New(webTrack As WebTrackFixture)
        ' xUnit builds a new instance for each test, so each test gets its own empty data folder
        ' under the temp path.
        FileHelper.DataFolder = Path.Combine(Path.GetTempPath(), "MapToolFormsTest" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        SetupProgramDirectories()
        webTrack.SignIn()

        ' The GUID suffix gives each test instance a customer name of its own on the shared
        ' server.
        Dim customerGuid As String = CustomerInfoWS.AddCustomerWithExternalId("Map Tools " & Guid.NewGuid().ToString("N"), "").data.CustomerGuid
        ' The lists are refreshed in this order (customers, then the new farm's list, then its
        ' fields) so that the lookups below find the objects just added; Farms(0) and Fields(0)
        ' hold because the new customer has exactly one farm with one field.
        BBCoreWSHelper.UpdateListOfCustomersFaster()
        Dim farmGuid As String = BBCoreWSHelper.AddFarm(customerGuid, "Tools Farm")
        BBCoreWSHelper.AddField(farmGuid, "Tools Field")
        BBCoreWSHelper.UpdateListOfFarmsFaster(customerGuid)
        BBCoreWSHelper.UpdateListOfFieldsFaster(customerGuid, farmGuid)
        customer = CustomerData.GetCustomerFromGuid(customerGuid)
        farm = customer.Farms(0)
        field = farm.Fields(0)
        ' Marks the new field as the selected one through the same store action a selection change
        ' uses, before any form opens.
        CustomerStore.SetState(New CustomerAction(CustomerActionType.UPDATE_SELECTED_FIELD, New CustomerPayload(customer, farm, field)))

        AddHandler messageCloser.Tick, Sub()
                                           ' ToList copies the open forms first, because closing a
                                           ' form removes it from Application.OpenForms while the
                                           ' loop runs over it.
                                           For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                               ' Only modal forms are closed, so forms a test opens
                                               ' with Show stay open while their message boxes go.
                                               If open.Modal Then open.Close()
                                           Next
                                       End Sub
        messageCloser.Start()
    End Sub

    ''' <summary>
    ''' Only the timer is released; forms a test opened stay as they are.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        messageCloser.Dispose()
    End Sub

    Private Shared Sub Click(form As Form, buttonName As String)
        ' PerformClick raises Click only when the button can be selected (visible and enabled),
        ' which is why the upload test enables its button by hand first.
        Find(Of Button)(form, buttonName).PerformClick()
    End Sub

    ''' <summary>
    ''' Draws a 100 m square boundary for the selected field near 52.5 N 1.25 W and saves it as
    ''' its boundary job, as frmNewBoundary's Finish does; CustomerData.Jobs then holds it.
    ''' </summary>
    Private Sub AddSquareBoundaryJob()
        Dim west, south As Double
        ' The corners are laid out in grid metres from this south-west point and then converted
        ' back, so the square is 100 m a side on the grid: 10000 m², or 1.00 ha.
        GPSHelper.ConvertGPSToMap(-1.25, 52.5, west, south)
        NewBoundary.ClearNewBoundaryPoints()
        For Each corner In {(0, 0), (100, 0), (100, 100), (0, 100)}
            Dim longitude, latitude As Double
            GPSHelper.ConvertMapToGPS(west + corner.Item1, south + corner.Item2, longitude, latitude)
            NewBoundary.AddNewBoundaryPoint(longitude, latitude)
        Next
        NewBoundary.BuildXML(customer.Guid, farm.Guid, field.Guid)
        BoundaryHelper.SaveBoundaryFromNewBoundary(field.Guid)
        ' Emptied after saving so that the next boundary drawn in the same process starts with no
        ' points.
        NewBoundary.ClearNewBoundaryPoints()
        ' Refreshes CustomerData.Jobs from the server, so the new boundary job is there for the
        ' forms to pick.
        BBCoreWSHelper.GetListOfJobs(field.Guid)
    End Sub

    <Fact>
    Public Sub AnOffsetBoundaryIsANewBoundaryJobMovedInByTheOffset()
        AddSquareBoundaryJob()

        ' As the job toolbar's Create Offset Boundary opens it for the ticked boundary job.
        Dim form As New frmAddOffsetBoundary With {.SelectedBoundaryJobIndex = 0}
        form.Show()
        ' A negative offset moves the outline inward: 100 − 2 × 10 = 80 m a side, or 6400 m²,
        ' which is 0.64 ha.
        Find(Of NumericUpDown)(form, "numOffset").Value = -10
        Click(form, "btnCreate")

        BBCoreWSHelper.GetListOfJobs(field.Guid)
        ' Sizes are rounded and sorted, so the order in which the server lists the jobs does not
        ' matter.
        Dim sizes = CustomerData.Jobs.Where(Function(job) job.OperationTypeId = 0).Select(Function(job) Math.Round(job.JobSize, 2)).OrderBy(Function(size) size).ToList()
        ' 100 m square, and 80 m square inside it.
        Assert.Equal({0.64, 1.0}, sizes)
    End Sub

    <Fact>
    Public Sub AContourMapIsBuiltWhenBuiltAgainAfterACancel()
        AddSquareBoundaryJob()
        ' Conductivity readings imported from CSV, as frmImportCSVConductivity's Convert and Upload does.
        Dim csv As String = FileHelper.TempFolder & "scan.csv"
        File.WriteAllLines(csv, {"Longitude,Latitude,Shallow,Deep,Altitude", "-1.2497,52.5002,10,20,100", "-1.2488,52.5002,20,30,101",
                                 "-1.2497,52.5007,30,40,102", "-1.2488,52.5007,40,50,103", "-1.2492,52.5004,25,35,104"})
        Assert.True(CSVData.ImportCSVData(csv))
        Dim scan As PWXML = CSVData.ConvertCSVDataToPointDataConductivityPwxml(0, 1, 2, 3, 4)
        scan.PWXMLHeader.CustomerName = customer.CompanyName
        scan.PWXMLHeader.FarmName = farm.Name
        scan.PWXMLHeader.FieldName = field.Name
        Dim scanFile As String = FileHelper.TempFolder & scan.CreateXMLFileNameOnly()
        scan.WriteXMLDataToDisk(scanFile, "converter program", True, "WT3")
        BBCoreWSHelper.UploadFileToInbox(scanFile, Path.GetFileName(scanFile))
        BBCoreWSHelper.ProcessInbox(True)
        BBCoreWSHelper.GetListOfJobs(field.Guid)
        ' Single fails the test unless exactly one job of type 8 came out of the inbox.
        Dim job As Job = CustomerData.Jobs.Single(Function(found) found.OperationTypeId = 8)
        ' The job file is made local before the form opens on the job.
        Assert.True(WebSync.CheckLocalFileAndDownload(job.XMLFilename, False))

        ' The job toolbar's Build Contour Map twice on one form: Cancel on the min/max dialog, then
        ' OK, first with a value that is not a number, which is refused. A form that never starts
        ' its work is closed after half a minute.
        messageCloser.Stop()
        ' One answer is used per tick while the dialog is visible: Cancel ends the first build,
        ' the text entry is the refused try, and OK finishes the second build.
        Dim answers As New Queue(Of String)({"btnCancel", "txtMinValueDeep", "btnOK"})
        Dim refusal As String = Nothing
        Dim giveUp As Date = Now.AddSeconds(30)
        Dim form As New frmBuildContourMap With {.SelectedJobGUID = job.Guid}
        Using clicker As New Timer With {.Interval = 100}, refusalCloser As New Timer With {.Interval = 100}
            AddHandler clicker.Tick, Sub()
                                         Dim histogram = Application.OpenForms.OfType(Of frmMinMaxHistogram)().FirstOrDefault(Function(open) open.Visible)
                                         If histogram IsNot Nothing AndAlso answers.Count > 0 Then
                                             Dim answer As String = answers.Dequeue()
                                             If answer.StartsWith("txt") Then
                                                 Dim box = Find(Of TextBox)(histogram, answer)
                                                 Dim value As String = box.Text
                                                 box.Text = "ten"
                                                 ' PerformClick blocks while the refusal box is open,
                                                 ' and refusalCloser closes it within that box's
                                                 ' loop; only then is the number put back for the
                                                 ' final OK.
                                                 Click(histogram, "btnOK")
                                                 box.Text = value
                                             Else
                                                 Click(histogram, answer)
                                             End If
                                         End If
                                         ' Closing the form ends the ShowDialog that is waiting,
                                         ' so a build that never shows the dialog cannot hang the
                                         ' test.
                                         If Now > giveUp Then form.Close()
                                     End Sub
            AddHandler refusalCloser.Tick, Sub()
                                               ' Any other modal form is taken as the refusal
                                               ' message, and its title is kept for the check
                                               ' below.
                                               Dim message = Application.OpenForms.OfType(Of Form)().FirstOrDefault(Function(open) open.Modal AndAlso Not TypeOf open Is frmMinMaxHistogram AndAlso Not TypeOf open Is frmBuildContourMap)
                                               If message Is Nothing Then Return
                                               refusal = message.Text
                                               message.Close()
                                           End Sub
            clicker.Start()
            refusalCloser.Start()
            form.ShowDialog()
            ' A form closed after ShowDialog is hidden, not disposed, so the same instance can be
            ' shown a second time.
            form.ShowDialog()
        End Using

        Assert.Equal("Problem", refusal)
        BBCoreWSHelper.GetListOfJobs(field.Guid)
        ' Only contour jobs (type 9) are compared, sorted by layer name.
        Assert.Equal({"Altitude", "Deep", "Shallow", "Shallow3"}, CustomerData.Jobs.Where(Function(found) found.OperationTypeId = 9).Select(Function(found) found.LayerName).OrderBy(Function(name) name))
    End Sub

    <Fact>
    Public Sub EditedColourRangesAreSavedToTheColoursFile()
        ColorRanges.ColorRangeList.Clear()
        ColorRanges.BuildPRange()
        ' Built P first and then pH, so the combo's index 0 is P and index 1 is pH.
        ColorRanges.BuildpHRange()
        ColorRanges.SaveColorRanges("colors.txt")

        Dim form As New frmConfigColorRange
        form.Show()
        Dim ranges = Find(Of ComboBox)(form, "drpColorRanges")
        Dim grid = Find(Of DataGridView)(form, "grdColours")
        ranges.SelectedIndex = 1
        ' Lime is 00FF00, the colour read back below for 4.6, which now falls above the band's new
        ' lower value of 4.5.
        grid.Rows(0).Cells(0).Style.BackColor = Color.Lime
        grid.Rows(0).Cells(1).Value = 4.5
        ' The pH edits are kept while the P range is edited.
        ranges.SelectedIndex = 0
        ' Column 3 holds the band's text; this edit goes to row 1 of the P range.
        grid.Rows(1).Cells(3).Value = "low"
        Click(form, "btnSave")

        ColorRanges.ColorRangeList.Clear()
        Assert.True(ColorRanges.LoadColorRanges("colors.txt"))
        Dim pH As IndicyType = ColorRanges.ColorRangeList(ColorRanges.FindColorRangeByName("pH")).IndicyValues(0)
        Assert.Equal(4.5, pH.LowerValue)
        Assert.Equal("00FF00", ColorRanges.GetColorForValue(ColorRanges.FindColorRangeByName("pH"), 4.6))
        Assert.Equal("low", ColorRanges.ColorRangeList(ColorRanges.FindColorRangeByName("P")).IndicyValues(1).Text)
    End Sub

    <Fact>
    Public Sub CancelledColourEditsAreDropped()
        ColorRanges.ColorRangeList.Clear()
        ColorRanges.BuildpHRange()
        ColorRanges.SaveColorRanges("colors.txt")

        Dim form As New frmConfigColorRange
        form.Show()
        Find(Of DataGridView)(form, "grdColours").Rows(0).Cells(1).Value = 4.5
        ' Moving to another range keeps the edit in the list until Cancel reads the file again.
        Find(Of ComboBox)(form, "drpColorRanges").SelectedIndex = 0
        Click(form, "btnCancel")

        ' Cancel reads the file again, so the lower value is the one saved before the form opened,
        ' not the 4.5 typed in.
        Assert.Equal(1.0, ColorRanges.ColorRangeList(0).IndicyValues(0).LowerValue)
    End Sub

    <Fact>
    Public Sub AMapSearchCentresTheMapOnTheFarmOfThePostcode()
        ' Places the field at 52.5 N 1.25 W, the position the search is expected to centre on.
        FieldInfoWS.AddFieldInfoWithoutCurrentFieldUpdate(field, New FieldInfoReference("SO 12345 67890", 52.5, -1.25), 4.2, New SoilType(), New SoilTexture())
        Dim info As FarmInfo = FarmInfoWS.GetFarmInfoByGUID(Guid.Parse(farm.Guid))
        FarmInfoWS.UpdateFarmInfo(New RecordingWS.EditFarmDTO With {.FarmId = info.farmId, .FarmName = info.farmName, .Postcode = "QX4 2MT"})

        Dim form As New frmSearchMap
        form.Show()
        ' Typed in lower case against the stored upper-case postcode, so the search has to match
        ' it regardless of case.
        Find(Of TextBox)(form, "txtSearch").Text = "qx4 2mt"
        Click(form, "btnSearch")

        ' As the toolbar's Search Map goes on once the dialog closes with OK.
        Assert.Equal(DialogResult.OK, form.DialogResult)
        MapHelper.centerMainMapBySearchString(form.SearchString)
        Assert.Equal(52.5, MapHelper.MainMap.Position.Lat, 4)
        Assert.Equal(-1.25, MapHelper.MainMap.Position.Lng, 4)
    End Sub

    <Fact>
    Public Sub AnUploadedBBAFileReachesTheInbox()
        Dim bba As String = FileHelper.TempFolder & "tractor.bba"
        File.WriteAllText(bba, "BBA")
        ' The inbox count is read before the upload, so the check below counts only this file.
        Dim before As Long = BBCoreWSHelper.GetNumFilesInInbox()

        Dim form As New frmUploadBBA
        form.Show()
        Find(Of TextBox)(form, "txtFilename").Text = bba
        Find(Of Button)(form, "btnUpload").Enabled = True
        Click(form, "btnUpload")

        Assert.Equal(before + 1, BBCoreWSHelper.GetNumFilesInInbox())
    End Sub

    <Fact>
    Public Sub TheSurfaceGridMarksWhichCellsLieInTheBoundary()
        AddSquareBoundaryJob()
        ' The runner loads a shadow copy of the program, without the spot images beside it.
        For Each spot In {"spot_small_green.png", "spot_small_red.png"}
            ' Copies each image only if it is missing, so a second run does not fail on a file
            ' that is already there.
            If Not File.Exists(FileHelper.ProgramFolder & spot) Then File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, spot), FileHelper.ProgramFolder & spot)
        Next

        Dim form As New frmSurfaceMap
        form.Show()
        Find(Of NumericUpDown)(form, "numGridSize").Value = 30
        Click(form, "btnShowGrid")

        ' Cells every 30 m from 15 m outside the 100 m square: five rows of five, the middle
        ' three of each inside.
        Assert.Equal(5, SurfaceMapHelper.NumRows)
        Assert.Equal(5, SurfaceMapHelper.NumCols)
        ' Cell centres on each axis fall at −15, 15, 45, 75 and 105 m from the square's corner;
        ' only 15, 45 and 75 are within 0 to 100 m, so 3 × 3 = 9 cells lie inside.
        Assert.Equal(9, SurfaceMapHelper.GridPoints.SelectMany(Function(row) row.Cell).Count(Function(cell) cell.InBoundary))
        ' One marker per cell, inside or not: 5 × 5 = 25.
        Assert.Equal(25, MapHelper.SurfaceMap.Overlays.Single(Function(overlay) overlay.Id = "SurfaceGrid").Markers.Count)
        form.Close()
        ' Closing the form takes the surface map control off it.
        Assert.Null(MapHelper.SurfaceMap.Parent)
    End Sub

End Class
