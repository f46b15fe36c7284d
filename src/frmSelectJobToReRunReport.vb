''' <summary>
''' Lets the user pick a past pH report for the selected customer, farm and field, and rebuilds it
''' for display. On load it asks BBCoreWSHelper for the field's pH summary records, then fills the
''' dropdown with the matching entries of ReportHistoryHelper.ReportpHList. Choosing an entry stores
''' that record's Index in SelectedReportRecord. Show Report then looks up the job filenames,
''' downloads the grids into local storage, renders snapshots, loads pH values and hands all of it
''' to frmSingleReport before closing. SelectedReportRecord is used as a position in ReportpHList,
''' so each record's Index must match its place in that list.
''' </summary>
Public Class frmSelectJobToReRunReport
    Public dialog As ModalHelper = New ModalHelper(Me) With {.anchorScope = frmMain}
    ''' <summary>
    ''' -1 means nothing chosen yet; Show Report does nothing until a dropdown selection sets it.
    ''' </summary>
    Private SelectedReportRecord As Integer = -1
    Private SelectedSampleJobIndex As Long = -1

    Private Sub frmSelectJobToReRunReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Fetched ahead of FillSamplePlanList, which reads ReportHistoryHelper.ReportpHList.
        BBCoreWSHelper.GetListOfPHSummaryRecordsForField(CustomerStore.GetState().selectedField.Guid)
        FillSamplePlanList()
        dialog.UpdateSizeAndPosition()
    End Sub

    Private Sub FillSamplePlanList()
        Dim selectedCustomer As Customer

        selectedCustomer = CustomerStore.GetState().selectedCustomer
        Dim selectedFarm As Farm
        selectedFarm = CustomerStore.GetState().selectedFarm
        Dim selectedField As Field
        selectedField = CustomerStore.GetState().selectedField

        drpSamplePlan.DataSource = Nothing
        drpSamplePlan.DisplayMember = "DisplayName"
        drpSamplePlan.ValueMember = "Value"

        drpSamplePlan.Items.Clear()
        For i = 0 To ReportHistoryHelper.ReportpHList.Count - 1
            ' A record is listed only when all three names equal the current selection's company,
            ' farm and field names; the match is by name, not Guid, and And evaluates all three
            ' comparisons.
            If ReportHistoryHelper.ReportpHList(i).CustomerName = selectedCustomer.CompanyName And ReportHistoryHelper.ReportpHList(i).FarmName = selectedFarm.Name And ReportHistoryHelper.ReportpHList(i).FieldName = selectedField.Name Then
                drpSamplePlan.Items.Add(ReportHistoryHelper.ReportpHList(i))
            End If
        Next

    End Sub
    Private Sub btnShowReport_Click(sender As Object, e As EventArgs) Handles btnShowReport.Click
        If SelectedReportRecord = -1 Then Exit Sub
        ' Filenames are looked up from each job id and written back into the shared record, so
        ' later readers of ReportpHList see them too.
        ReportHistoryHelper.ReportpHList(SelectedReportRecord).pHFilename = BBCoreWSHelper.GetFilenameForJob(ReportHistoryHelper.ReportpHList(SelectedReportRecord).phJobId)
        ReportHistoryHelper.ReportpHList(SelectedReportRecord).LimeFilename = BBCoreWSHelper.GetFilenameForJob(ReportHistoryHelper.ReportpHList(SelectedReportRecord).LimeJobId)
        ReportHistoryHelper.ReportpHList(SelectedReportRecord).LimeFilename2 = BBCoreWSHelper.GetFilenameForJob(ReportHistoryHelper.ReportpHList(SelectedReportRecord).LimeJobId2)
        Dim foundSoilSampleJobId As Long

        foundSoilSampleJobId = BBCoreWSHelper.GetSoilSampleJobIdFromSampleJobId(ReportHistoryHelper.ReportpHList(SelectedReportRecord).SampleJobId)
        ' A result of -1 means there is no soil sample job; SampleFilename becomes empty, and the
        ' path built from it below is just LocalStorage itself.
        If foundSoilSampleJobId <> -1 Then
            ReportHistoryHelper.ReportpHList(SelectedReportRecord).SampleFilename = BBCoreWSHelper.GetFilenameForJob(foundSoilSampleJobId)
        Else
            ReportHistoryHelper.ReportpHList(SelectedReportRecord).SampleFilename = ""
        End If


        Dim strBasePHGridLocalFileName As String
        ' Each local path is LocalStorage joined directly to the filename; no separator is
        ' inserted here.
        strBasePHGridLocalFileName = FileHelper.LocalStorage & ReportHistoryHelper.ReportpHList(SelectedReportRecord).pHFilename

        ' All four grids go through CheckLocalFileAndDownload, the second lime grid included even
        ' when LimeFilename2 is empty; only the snapshot step checks for that.
        WebSync.CheckLocalFileAndDownload(strBasePHGridLocalFileName, False)

        Dim strBaseLimeRequiredGridLocalFileName As String
        strBaseLimeRequiredGridLocalFileName = FileHelper.LocalStorage & ReportHistoryHelper.ReportpHList(SelectedReportRecord).LimeFilename
        WebSync.CheckLocalFileAndDownload(strBaseLimeRequiredGridLocalFileName, False)

        Dim strBaseLimeRequiredGridLocalFileName2 As String
        strBaseLimeRequiredGridLocalFileName2 = FileHelper.LocalStorage & ReportHistoryHelper.ReportpHList(SelectedReportRecord).LimeFilename2
        WebSync.CheckLocalFileAndDownload(strBaseLimeRequiredGridLocalFileName2, False)

        Dim strSoilSampleGridLocalFileName As String
        strSoilSampleGridLocalFileName = FileHelper.LocalStorage & ReportHistoryHelper.ReportpHList(SelectedReportRecord).SampleFilename
        WebSync.CheckLocalFileAndDownload(strSoilSampleGridLocalFileName, False)


        ' Only the pH snapshot is given the soil sample grid path.
        Snapshot.CreateSnapshotFromPWXMLUsingMercator(strBasePHGridLocalFileName, strSoilSampleGridLocalFileName, 1000, 1000, False, "pH", Color.AliceBlue, "", Nothing)
        'No soil sample gap filling is needed on the lime required maps
        Snapshot.CreateSnapshotFromPWXMLUsingMercator(strBaseLimeRequiredGridLocalFileName, "", 1000, 1000, False, "Lime", Color.AliceBlue, "", Nothing)
        ' The second lime map is rendered only when the record names a second lime file.
        If Not String.IsNullOrEmpty(ReportHistoryHelper.ReportpHList(SelectedReportRecord).LimeFilename2) Then
            Snapshot.CreateSnapshotFromPWXMLUsingMercator(strBaseLimeRequiredGridLocalFileName2, "", 1000, 1000, False, "Lime", Color.AliceBlue, "", Nothing)
        End If

        Dim strpHSnapShot As String
        strpHSnapShot = Snapshot.SnapShotFileNameFromFilename(strBasePHGridLocalFileName)

        Dim strLimeSnapShot As String
        strLimeSnapShot = Snapshot.SnapShotFileNameFromFilename(strBaseLimeRequiredGridLocalFileName)

        Dim strLimeSnapShot2 As String
        ' This name is derived even when no second lime map was rendered, and it is still passed
        ' to frmSingleReport as LimeFilename2.
        strLimeSnapShot2 = Snapshot.SnapShotFileNameFromFilename(strBaseLimeRequiredGridLocalFileName2)

        ' pH values for the record's sample job are fetched just before the report form is filled.
        BBCoreWSHelper.GetListOfpHValues(ReportHistoryHelper.ReportpHList(SelectedReportRecord).SampleJobId)
        frmSingleReport.phFilename = strpHSnapShot
        frmSingleReport.LimeFilename1 = strLimeSnapShot
        frmSingleReport.LimeFilename2 = strLimeSnapShot2
        frmSingleReport.CustomerName = ReportHistoryHelper.ReportpHList(SelectedReportRecord).CustomerName
        frmSingleReport.FarmName = ReportHistoryHelper.ReportpHList(SelectedReportRecord).FarmName
        frmSingleReport.FieldName = ReportHistoryHelper.ReportpHList(SelectedReportRecord).FieldName
        ' Field size is rounded to 3 decimals and target pH to 1, while min, max and average pH go
        ' through CStr unrounded.
        frmSingleReport.FieldSize = Math.Round(ReportHistoryHelper.ReportpHList(SelectedReportRecord).FieldSize, 3).ToString
        frmSingleReport.SamplePlanDate = ReportHistoryHelper.ReportpHList(SelectedReportRecord).SamplePlanDate.ToShortDateString
        frmSingleReport.LimeProduct = ReportHistoryHelper.ReportpHList(SelectedReportRecord).LimeProductName
        frmSingleReport.TargetpH = Math.Round(ReportHistoryHelper.ReportpHList(SelectedReportRecord).TargetpH, 1).ToString
        frmSingleReport.MinpH = CStr(ReportHistoryHelper.ReportpHList(SelectedReportRecord).MinpH)
        frmSingleReport.MaxpH = CStr(ReportHistoryHelper.ReportpHList(SelectedReportRecord).MaxpH)
        frmSingleReport.AveragepH = CStr(ReportHistoryHelper.ReportpHList(SelectedReportRecord).AvpH)
        ' Both lime totals are summed, divided by 1000 and rounded to 4 places with a T suffix;
        ' for example, 2500 + 1250 gives "3.75 T".
        frmSingleReport.TotalLime = Math.Round((ReportHistoryHelper.ReportpHList(SelectedReportRecord).TotalLime + ReportHistoryHelper.ReportpHList(SelectedReportRecord).TotalLime2) / 1000, 4).ToString + " T"
        ' The modal report is closed and disposed once it returns, then this selector closes as
        ' well.
        frmSingleReport.ShowDialog()
        frmSingleReport.Close()
        frmSingleReport.Dispose()
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub


    Private Sub drpSamplePlan_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpSamplePlan.SelectedIndexChanged
        ' The record's own Index is stored rather than the dropdown position, because the dropdown
        ' holds only the filtered subset of ReportpHList.
        SelectedReportRecord = CType(drpSamplePlan.SelectedItem, ReportpHHistoryRecord).Index
    End Sub
End Class
