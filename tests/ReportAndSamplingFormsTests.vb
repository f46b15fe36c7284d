Imports System.Diagnostics
Imports System.IO
Imports System.Windows.Forms
Imports Patchwork.Libraries.PWXML.Win32

''' <summary>
''' The report and sampling forms driven through their callers' buttons against the WebTrack
''' stand-in, on a customer, farm and field of each test's own with a 300 m square boundary. A modal
''' dialog the code opens is answered by WhenShown, from a timer that runs in the dialog's own loop;
''' what it sees is checked once the dialog has closed.
''' </summary>
<Collection("WebTrack")>
Public Class ReportAndSamplingFormsTests

    ''' <summary>
    ''' The field this instance's constructor creates; BuildPlan and ShowPKMgResults work on it, and
    ''' the tests read its Guid back when they reload plans, jobs and summary records.
    ''' </summary>
    Private ReadOnly field As Field

    ''' <summary>
    ''' Each instance gets a new temp data folder and a uniquely named customer, so files and server
    ''' records from one test do not reach another. The three list refreshes run before the field is
    ''' looked up by its guids.
    ''' </summary>
    Public Sub New(webTrack As WebTrackFixture)
        ' The "N" format gives the Guid as 32 hex digits with no hyphens, which keeps the folder
        ' name free of separators.
        FileHelper.DataFolder = Path.Combine(Path.GetTempPath(), "ReportAndSamplingFormsTest" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        SetupProgramDirectories()
        webTrack.SignIn()

        Dim customerGuid As String = CustomerInfoWS.AddCustomerWithExternalId("Sampling Test " & Guid.NewGuid().ToString("N"), "").data.CustomerGuid
        Dim farmGuid As String = FarmInfoWS.AddFarmWithExternalId(customerGuid, "Home Farm", "").data.FarmGuid
        Dim fieldGuid As String = FieldInfoWS.AddFieldWithExternalId(farmGuid, "North Field", "").data.FieldGuid
        BBCoreWSHelper.UpdateListOfCustomersFaster()
        BBCoreWSHelper.UpdateListOfFarmsFaster(customerGuid)
        BBCoreWSHelper.UpdateListOfFieldsFaster(customerGuid, farmGuid)
        field = CustomerData.GetFieldFromGuid(customerGuid, farmGuid, fieldGuid)
        ' The new field becomes the selected one in CustomerStore, and later tests read
        ' selectedCustomer and selectedFarm back from that state.
        CustomerStore.SetState(New CustomerAction(CustomerActionType.UPDATE_SELECTED_FIELD,
                                                  New CustomerPayload(CustomerData.GetCustomerFromGuid(customerGuid), CustomerData.GetFarmFromGuid(customerGuid, farmGuid), field)))

        ' The field's local boundary, as the map keeps it once the field is opened.
        Dim boundary As New PWXML
        ' Operation type 0 with the name Boundary marks this PWXML as a boundary rather than an
        ' operation's data.
        boundary.PWXMLHeader.OptypeId = 0
        boundary.PWXMLHeader.OpTypeName = "Boundary"
        ' Each row is longitude, then latitude. 0.0027° of latitude is about 111.2 km × 0.0027 ≈
        ' 300 m, and at 52° N, 0.0044° of longitude is about 68.5 km × 0.0044 ≈ 301 m. That gives
        ' roughly 9.04 ha, the area the boundary report test records.
        Dim corners As Double(,) = {{-1.0, 52.0}, {-0.9956, 52.0}, {-0.9956, 52.0027}, {-1.0, 52.0027}}
        For i = 0 To 3
            boundary.AddPointToJob(corners(i, 0), corners(i, 1), 0, 0, 0, 0, 0, 0, "")
        Next
        ' The file is named after the field's guid with ".bnd", the same name the boundary report
        ' test later hands to AddBoundaryJobToWT3DB.
        boundary.WriteXMLDataToDisk(FileHelper.LocalStorage & fieldGuid & ".bnd", "BBCore", True, "WT3")

        ' As the program's start does for the mapping features.
        ColorRanges.ColorRangeList.Clear()
        ColorRanges.BuildPRange()
        ColorRanges.BuildKRange()
        ColorRanges.BuildMgRange()
        ColorRanges.BuildpHRange()
        ColorRanges.SaveColorRanges("colors.txt")
        ' These lists fill the product and crop drop-downs that the tests pick from by index.
        BBCoreWSHelper.GetListOfLimeProducts()
        BBCoreWSHelper.GetListOfFertProducts()
        BBCoreWSHelper.GetListOfOrganicProducts()
        BBCoreWSHelper.GetListOfCrops()
    End Sub

    ''' <summary>
    ''' Runs answer on the next T shown (that isIt picks, when given), from a timer on this thread;
    ''' it fires inside the modal loop of the ShowDialog that shows it.
    ''' </summary>
    Private Shared Sub WhenShown(Of T As Form)(answer As Action(Of T), Optional isIt As Func(Of T, Boolean) = Nothing)
        ' This is the Windows Forms timer, so its Tick runs on this thread's message loop, which
        ' includes the loop of a modal ShowDialog. The 50 ms interval is how often it looks for
        ' the form.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   ' Only a visible form counts, and isIt narrows the choice
                                   ' further, for example to a modal form other than the report
                                   ' already open.
                                   Dim shown As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(form) form.Visible AndAlso (isIt Is Nothing OrElse isIt(form)))
                                   If shown Is Nothing Then Return
                                   ' The timer is disposed before answer runs. If answer opens a
                                   ' modal dialog of its own, as the print step does, the timer
                                   ' cannot tick inside that nested loop and run answer a second
                                   ' time.
                                   timer.Dispose()
                                   answer(shown)
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Ticks every field of a farm report dialog and runs the report; answer gets its PDF viewer.
    ''' </summary>
    Private Shared Sub RunForEveryField(form As Form, answer As Action(Of PDFViewer))
        ' The dialog is shown so its controls exist before the buttons are clicked. Every field is
        ' ticked before the report is run.
        form.Show()
        Find(Of Button)(form, "SelectAllButton").PerformClick()
        ' The watch is armed before the click so its timer is already running when the viewer
        ' appears.
        WhenShown(answer)
        Find(Of Button)(form, "RunReportButton").PerformClick()
    End Sub

    Private Shared Function Output(program As String, arguments As String) As String
        ' Standard output can only be redirected with UseShellExecute off. Standard error is not
        ' captured.
        Using run As Process = Process.Start(New ProcessStartInfo(program, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            ' ReadToEnd returns only once the program has closed its output, so the caller gets
            ' the complete text.
            Return run.StandardOutput.ReadToEnd()
        End Using
    End Function

    ''' <summary>
    ''' The jobs CUPS holds, completed ones included.
    ''' </summary>
    Private Shared Function CupsJobs() As Integer
        ' Each job is one line of lpstat's output, so the line count is the number of jobs. Taking
        ' the count before and after a print gives the jobs that print sent, for example 4 − 3 =
        ' 1.
        Return Output("lpstat", "-W all -o").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Length
    End Function

    Private Shared Function PdfText(filename As String) As String
        ' The quotes keep a path with spaces as one argument, and "-" makes pdftotext write the
        ' text to standard output, where Output reads it.
        Return Output("pdftotext", """" & filename & """ -")
    End Function

    ''' <summary>
    ''' A 100 m grid plan over the field through frmBuildPlanFromField; returns it as the plan list
    ''' holds it.
    ''' </summary>
    Private Function BuildPlan() As SamplePlan
        ' Using disposes the build dialog once its plan is made.
        Using form As New frmBuildPlanFromField
            form.Show()
            Find(Of TextBox)(form, "txtGridSize").Text = "100"
            Find(Of Button)(form, "btnBuild").PerformClick()
        End Using
        ' Single expects exactly one plan on the field, which holds because each test has a new
        ' field. A test that has already built a plan before calling BuildPlan would make it
        ' throw.
        BBCoreWSHelper.GetListOfSamplePlans(field.Guid)
        Return CustomerData.SamplePlans.Single()
    End Function

    <Fact>
    Public Sub PlanBuiltFromTheFieldTakesItspHResultsAndShowsThepHReport()
        Using form As New frmEnterpHResults
            form.Show()
            ' btnNew opens the build dialog modally, so the answer is armed before the click. It
            ' builds a 100 m grid plan, which then appears in drpSamplePlan.
            WhenShown(Of frmBuildPlanFromField)(Sub(dialog)
                                                    Find(Of TextBox)(dialog, "txtGridSize").Text = "100"
                                                    Find(Of Button)(dialog, "btnBuild").PerformClick()
                                                End Sub)
            Find(Of Button)(form, "btnNew").PerformClick()

            ' Nine 100 m cells' centres lie inside the 300 m square.
            Dim drpSamplePlan As ComboBox = Find(Of ComboBox)(form, "drpSamplePlan")
            Dim plan As SamplePlan = drpSamplePlan.Items.Cast(Of SamplePlan)().Single()
            Assert.Equal(9, plan.NumSamples)
            ' Picking the plan is what fills the results grid with one row per sample, as the row
            ' count checked next shows.
            drpSamplePlan.SelectedIndex = 0
            Dim grid As DataGridView = Find(Of DataGridView)(form, "gridResults")
            Assert.Equal(9, grid.Rows.Count)
            For i = 0 To grid.Rows.Count - 1
                ' Column 1 takes pH values from 5.6 (row 0) up to 6.4 (row 8). These are the
                ' minimum and maximum checked against the summary record. The precision of 3 in
                ' those checks absorbs the floating-point error of 5.6 + i × 0.1.
                grid.Rows(i).Cells(1).Value = (5.6 + i * 0.1).ToString()
            Next
            ' Entry 0 is no lime: the pH map alone, on the report without lime.
            Find(Of ComboBox)(form, "drpLimeProduct").SelectedIndex = 0
            ' These are set inside the dialog's answer and asserted only after btnProcess returns,
            ' once the dialog has closed.
            Dim reportedMap As String = Nothing
            Dim previewPages As Integer = 0
            Dim printedJobs As Integer = 0
            WhenShown(Of frmSingleReportNoLime)(Sub(report)
                                                    reportedMap = report.phFilename
                                                    ' The preview draws the report's page as it paints; with no printer in CUPS,
                                                    ' Mono's preview draws none and blocks in a "No printers are installed." box.
                                                    Dim preview As PrintPreviewControl = Find(Of PrintPreviewControl)(report, "PrintPreviewControl1")
                                                    Dim pages As Integer = 0
                                                    ' Each PrintPage raised while the preview is built
                                                    ' counts one page.
                                                    AddHandler preview.Document.PrintPage, Sub() pages += 1
                                                    preview.InvalidatePreview()
                                                    If preview.Document.PrinterSettings.IsValid Then preview.Refresh()
                                                    ' When the printer settings are not valid, Refresh
                                                    ' is skipped and pages stays 0, so the page check
                                                    ' below reports it instead of the run blocking.
                                                    previewPages = pages

                                                    ' Print, with OK in the print dialog, sends a job to the default printer.
                                                    Dim jobs As Integer = CupsJobs()
                                                    ' The nested answer picks the modal form that is not
                                                    ' the report, which is the print dialog, and clicks
                                                    ' its AcceptButton.
                                                    WhenShown(Of Form)(Sub(dialog) CType(dialog.AcceptButton, Button).PerformClick(), Function(open) open.Modal AndAlso open IsNot report)
                                                    Find(Of Button)(report, "btnPrint").PerformClick()
                                                    ' The job count is read again after btnPrint
                                                    ' returns, so the difference is the jobs that one
                                                    ' print sent.
                                                    printedJobs = CupsJobs() - jobs
                                                End Sub)
            Find(Of Button)(form, "btnProcess").PerformClick()
            Assert.True(File.Exists(reportedMap))
            Assert.Equal(1, previewPages)
            Assert.Equal(1, printedJobs)
        End Using

        ' The summary records are reloaded from the server. Single requires that processing saved
        ' exactly one pH record for the field.
        BBCoreWSHelper.GetListOfPHSummaryRecordsForField(field.Guid)
        Dim record As ReportpHHistoryRecord = ReportHistoryHelper.ReportpHList.Single()
        Assert.Equal(5.6, record.MinpH, 3)
        Assert.Equal(6.4, record.MaxpH, 3)
        ' A non-empty filename shows that the record's pH job points to a stored map.
        Assert.NotEqual("", BBCoreWSHelper.GetFilenameForJob(record.phJobId))
    End Sub

    <Fact>
    Public Sub SummaryReportListsTheFarmsRecordsOfThePeriodInAPdf()
        Dim plan As SamplePlan = BuildPlan()
        ' A pH record dated today whose two lime amounts (2500 and 1250) make up the total the
        ' report must show.
        BBCoreWSHelper.AddPHSummaryRecord(plan.JobId, "", "", 9.0, Today, "Summary Lime", 6.5, 5.5, 6.5, 6.0, 2500, "", 1250)
        ' A P record dated two years back, which the chosen period must leave out.
        BBCoreWSHelper.AddPKMgSummaryRecord(plan.JobId, "", "", "", "", "", 9.0, Today.AddYears(-2), "Old TSP", 10, 30, 20, 100, 0, 0, 0, "", "P")

        Using form As New frmPKSummaryReportSelectPeriod
            form.Show()
            ' Index 3 is the period the comment below calls Last Year.
            Find(Of ComboBox)(form, "drpSamplePlan").SelectedIndex = 3
            ' The report is closed as soon as it appears. The PDF is read only after the select
            ' form has been disposed.
            WhenShown(Of frmPKSummaryReport)(Sub(report) report.Close())
            Find(Of Button)(form, "btnShowReport").PerformClick()
        End Using

        ' Last Year holds the pH record (lime 2500 + 1250 kg) and not the two-year-old P record.
        Dim text As String = PdfText(FileHelper.TempFolder & "SummaryReport.pdf")
        Assert.Contains("Summary Lime", text)
        ' 2500 + 1250 = 3750 kg, which the report shows as 3.75, that is, 3750 / 1000.
        Assert.Contains("3.75", text)
        Assert.DoesNotContain("Old TSP", text)
    End Sub

    <Fact>
    Public Sub LimeProductEditedThroughEditProductIsKeptOnTheServer()
        ' A unique name keeps this product apart from products left on the server by other runs.
        Dim name As String = "Test Lime " & Guid.NewGuid().ToString("N")
        BBCoreWSHelper.AddLimeProduct(name, 0.5, 6.5, 0, 5, New List(Of LimeProductsRange))
        BBCoreWSHelper.GetListOfLimeProducts()

        Using form As New frmLimeProducts
            form.Show()
            ' The list box index comes from LimeProductList, so this relies on lstProducts listing
            ' products in that list's order.
            Find(Of ListBox)(form, "lstProducts").SelectedIndex = LimeProducts.LimeProductList.FindIndex(Function(listed) listed.Name = name)
            Dim shownName As String = Nothing
            Dim shownTargetpH As Decimal
            WhenShown(Of frmEditProduct)(Sub(dialog)
                                             ' The name and target pH are read before they are
                                             ' edited, to check that the dialog opens on the
                                             ' selected product's saved values.
                                             shownName = Find(Of TextBox)(dialog, "txtName").Text
                                             shownTargetpH = Find(Of NumericUpDown)(dialog, "numTargetpH").Value
                                             Find(Of TextBox)(dialog, "txtName").Text = name & " edited"
                                             Find(Of NumericUpDown)(dialog, "numTargetpH").Value = 6.8D
                                             Find(Of RadioButton)(dialog, "radRanges").Checked = True
                                             Dim ranges As DataGridView = Find(Of DataGridView)(dialog, "gridRanges")
                                             ' Two ranges, 6.5–14 at rate 0 and 5.5–6.5 at rate
                                             ' 2.5. The second becomes RangeList(1) in the checks
                                             ' below.
                                             ranges.Rows.Add("6.5", "14", "0", "#00FF00")
                                             ranges.Rows.Add("5.5", "6.5", "2.5", "#FF0000")
                                             Find(Of CheckBox)(dialog, "chkCustomColours").Checked = True
                                             Find(Of Button)(dialog, "btnOK").PerformClick()
                                         End Sub)
            Find(Of Button)(form, "btnEdit").PerformClick()
            Assert.Equal(name, shownName)
            Assert.Equal(6.5D, shownTargetpH)
        End Using

        ' The list is reloaded so the checks read what the server kept rather than the edited
        ' object.
        BBCoreWSHelper.GetListOfLimeProducts()
        Dim product As LimeProduct = LimeProducts.LimeProductList.Single(Function(found) found.Name = name & " edited")
        Assert.Equal(6.8F, product.TargetPh)
        ' RangeMethod 1 is what ticking radRanges saves.
        Assert.Equal(1S, product.RangeMethod)
        Assert.True(product.CustomColours)
        Assert.Equal(2, product.RangeList.Count)
        Assert.Equal(2.5, product.RangeList(1).Rate)
        Assert.Equal("#FF0000", product.RangeList(1).Colour)
    End Sub

    <Fact>
    Public Sub DetailReportShowsTheFieldsNewestpHRecordInAPdf()
        ' Eight hex digits keep the name unique and short enough to find in the PDF text.
        Dim limeName As String = "Lime " & Guid.NewGuid().ToString("N").Substring(0, 8)
        BBCoreWSHelper.AddLimeProduct(limeName, 0.5, 6.5, 0, 5, New List(Of LimeProductsRange))
        BBCoreWSHelper.GetListOfLimeProducts()
        BuildPlan()
        Using form As New frmEnterpHResults
            form.Show()
            Find(Of ComboBox)(form, "drpSamplePlan").SelectedIndex = 0
            Dim grid As DataGridView = Find(Of DataGridView)(form, "gridResults")
            For i = 0 To grid.Rows.Count - 1
                grid.Rows(i).Cells(1).Value = (5.6 + i * 0.1).ToString()
            Next
            ' Picking a real lime product makes processing open frmSingleReport, the report with
            ' lime, rather than the no-lime one.
            Find(Of ComboBox)(form, "drpLimeProduct").SelectedIndex = LimeProducts.LimeProductList.FindIndex(Function(listed) listed.Name = limeName)
            WhenShown(Of frmSingleReport)(Sub(report) report.Close())
            Find(Of Button)(form, "btnProcess").PerformClick()
        End Using

        Using form As New FarmpHDetailReportDialog
            ' The point (52.001, −0.998) lies inside the boundary square (52.0–52.0027 N, −1.0 to
            ' −0.9956 E).
            form.Init(New GMap.NET.PointLatLng(52.001, -0.998), 15)
            RunForEveryField(form, Sub(viewer) viewer.Close())
        End Using

        Dim text As String = PdfText(FileHelper.TempFolder & "FarmDetailReport.pdf")
        Assert.Contains("North Field", text)
        Assert.Contains(limeName, text)
        Assert.Contains("Lime Map Year 1", text)
        ' 6.4 is the highest pH entered, in row 8.
        Assert.Contains("6.4", text)
    End Sub

    <Fact>
    Public Sub FarmBoundaryReportListsTheFieldsBoundaryArea()
        Dim state As CustomerState = CustomerStore.GetState()
        ' As NewBoundary saves a boundary drawn on the map.
        BBCoreWSHelper.AddBoundaryJobToWT3DB(state.selectedCustomer.Guid, state.selectedFarm.Guid, field.Guid, field.Guid & ".bnd", 9.04)

        ' Print in the viewer hands the PDF to the desktop's opener, xdg-open: here a script that
        ' copies the file it is given to xdg-open.pdf, found first on the PATH.
        Dim opener As String = Path.Combine(FileHelper.DataFolder, "opener")
        Directory.CreateDirectory(opener)
        ' $0 is the script's own path, so the PDF lands beside the script as xdg-open.pdf. Copying
        ' to .part first and then renaming means the file exists only once it is complete, which
        ' is what the wait below checks for.
        File.WriteAllText(Path.Combine(opener, "xdg-open"), "#!/bin/sh" & vbLf & "cp ""$1"" ""$0.part"" && mv ""$0.part"" ""$0.pdf""" & vbLf)
        ' The script must be executable to be found and run through PATH.
        Output("chmod", "+x """ & Path.Combine(opener, "xdg-open") & """")
        Dim searchPath As String = Environment.GetEnvironmentVariable("PATH")
        ' The directory goes first, joined with ":", so this xdg-open is found before any other.
        Environment.SetEnvironmentVariable("PATH", opener & ":" & searchPath)
        Try
            Using form As New FarmBoundaryReportDialog
                form.Init(New GMap.NET.PointLatLng(52.001, -0.998), 15)
                RunForEveryField(form, Sub(viewer) Find(Of Button)(viewer, "PrintButton").PerformClick())
            End Using
            ' SpinUntil gives up after 10 000 ms and returns False, in which case the file read
            ' below finds no PDF.
            Threading.SpinWait.SpinUntil(Function() File.Exists(Path.Combine(opener, "xdg-open.pdf")), 10000)
        Finally
            ' PATH is restored in Finally, so later tests get the original search path even when
            ' the report step throws.
            Environment.SetEnvironmentVariable("PATH", searchPath)
        End Try

        Dim text As String = PdfText(Path.Combine(opener, "xdg-open.pdf"))
        Assert.Contains("North Field", text)
        Assert.Contains("Total Area (ha): 9.04", text)
    End Sub

    <Fact>
    Public Sub FarmReportFieldListShowsTheFieldsByName()
        Using form As New FarmpHDetailReportDialog
            form.Init(New GMap.NET.PointLatLng(52.001, -0.998), 15)
            ' Init runs before Show, as in RunForEveryField, and the field list is read once the
            ' form is shown.
            form.Show()
            Dim list = Find(Of CheckedListBox)(form, "CheckedListBoxOfFields")
            Assert.Equal("North Field", list.GetItemText(list.Items(0)))
        End Using
    End Sub

    ''' <summary>
    ''' frmEnterPKResults shown on a new 100 m plan of the field, each row filled with P from p(row),
    ''' K, Mg and a pH of 6.0.
    ''' </summary>
    Private Function ShowPKMgResults(p As Func(Of Integer, Integer)) As frmEnterPKResults
        ' Each call builds another 100 m plan on the field. The form is returned still open, and
        ' the caller disposes it through Using.
        BuildPlan()
        Dim form As New frmEnterPKResults
        form.Show()
        ' Index 0 is the first plan in the list.
        Find(Of ComboBox)(form, "drpSamplePlan").SelectedIndex = 0
        Dim grid As DataGridView = Find(Of DataGridView)(form, "gridResults")
        For i = 0 To grid.Rows.Count - 1
            ' Columns 1–4 take P, K, Mg and pH. For row 2, K is 90 + 20 = 110 and Mg is 40 + 10 =
            ' 50.
            grid.Rows(i).Cells(1).Value = p(i).ToString()
            grid.Rows(i).Cells(2).Value = (90 + i * 10).ToString()
            grid.Rows(i).Cells(3).Value = (40 + i * 5).ToString()
            grid.Rows(i).Cells(4).Value = "6.0"
        Next
        Return form
    End Function

    <Fact>
    Public Sub PKMgResultsWithAPOfZeroBuildTheMaps()
        ' With P = i × 2, row 0 has a P of 0, so the record's minimum P must be 0.
        Using form As frmEnterPKResults = ShowPKMgResults(Function(i) i * 2)
            ' Closes the report, or the message that refuses the results.
            WhenShown(Of Form)(Sub(dialog) dialog.Close(), Function(open) open.Modal)
            Find(Of Button)(form, "btnBuildMapsOnly").PerformClick()
        End Using

        Dim pRecord As ReportPKMgHistoryRecord = BBCoreWSHelper.GetListOfPKMgSummaryRecordsForFarm(CustomerStore.GetState().selectedFarm.Guid).Single(Function(record) record.Nutrient = "P")
        Assert.Equal(0, pRecord.MinNutrient)
    End Sub

    <Fact>
    Public Sub PKMgResultsWithAnEmptypHOrOfAPlanLeftForANewOneAreRefused()
        Dim refusals As New List(Of String)
        Using form As frmEnterPKResults = ShowPKMgResults(Function(i) 20)
            ' Each build arms its own answer, which records the refusing message's title and
            ' closes it, before clicking btnBuildMapsOnly.
            Dim build = Sub()
                            WhenShown(Of Form)(Sub(message)
                                                   refusals.Add(message.Text)
                                                   message.Close()
                                               End Sub, Function(open) open.Modal)
                            Find(Of Button)(form, "btnBuildMapsOnly").PerformClick()
                        End Sub
            ' The grid empties a pH of 0 typed in, after its range message.
            Find(Of DataGridView)(form, "gridResults").Rows(0).Cells(4).Value = ""
            build()

            ' A new plan built from the form empties the grid, and no plan is picked.
            WhenShown(Of frmBuildPlanFromField)(Sub(dialog)
                                                    Find(Of TextBox)(dialog, "txtGridSize").Text = "50"
                                                    Find(Of Button)(dialog, "btnBuild").PerformClick()
                                                End Sub)
            Find(Of Button)(form, "btnNew").PerformClick()
            Assert.Equal(2, Find(Of ComboBox)(form, "drpSamplePlan").Items.Count)
            build()
        End Using

        ' Both attempts must be refused with a window titled Problem.
        Assert.Equal({"Problem", "Problem"}, refusals)
        ' Neither refused attempt may leave a P, K or Mg summary record on the farm.
        Assert.Empty(BBCoreWSHelper.GetListOfPKMgSummaryRecordsForFarm(CustomerStore.GetState().selectedFarm.Guid))
    End Sub

    <Fact>
    Public Sub RecommendationRunBuildsTheVRTsOfTheYearsChosen()
        Dim reportedVRT As String = Nothing
        ' P runs from 8 in row 0 up by 1 per row.
        Using form As frmEnterPKResults = ShowPKMgResults(Function(i) 8 + i)
            ' Years 1 and 2 of the first crop, with no manure; TSP, MOP and CalMag.
            WhenShown(Of frmBuildRecommendation)(Sub(dialog)
                                                     Find(Of CheckBox)(dialog, "chkYear2").Checked = True
                                                     Find(Of ComboBox)(dialog, "drpKProduct").SelectedIndex = 1
                                                     Find(Of ComboBox)(dialog, "drpMgProduct").SelectedIndex = 2
                                                     Find(Of Button)(dialog, "btnOK").PerformClick()
                                                 End Sub)
            WhenShown(Of frmPKReportFull)(Sub(report)
                                              reportedVRT = report.PVRT2Filename
                                              report.Close()
                                          End Sub)
            Find(Of Button)(form, "btnBuildMapsAndRecs").PerformClick()
        End Using

        Assert.True(File.Exists(reportedVRT))
        BBCoreWSHelper.GetListOfJobs(field.Guid)
        ' Only jobs of operation type 7 are collected, by layer name.
        Dim vrtLayers As List(Of String) = CustomerData.Jobs.Where(Function(job) job.OperationTypeId = 7).Select(Function(job) job.LayerName).ToList()
        ' Sorting makes the check independent of the order the server returns. Four products over
        ' two years give eight layers.
        Assert.Equal({"CalMag-yr1", "CalMag-yr2", "Lime-yr1", "Lime-yr2", "MOP-yr1", "MOP-yr2", "TSP-yr1", "TSP-yr2"}, vrtLayers.OrderBy(Function(layer) layer))
        Dim pRecord As ReportPKMgHistoryRecord = BBCoreWSHelper.GetListOfPKMgSummaryRecordsForFarm(CustomerStore.GetState().selectedFarm.Guid).Single(Function(record) record.Nutrient = "P")
        Assert.Equal("TSP", pRecord.ProductName)
        Assert.True(pRecord.Total1 > 0)
        Assert.Equal(0, pRecord.Total3)
    End Sub

End Class
