''' <summary>
''' Lets the user choose a time period for the PK summary report, then opens that report modally and
''' closes itself. On load it fetches the selected farm's summary record lists through
''' BBCoreWSHelper, presets the period choice to index 2 and sizes itself through its ModalHelper.
''' Showing the report needs both a selected customer and a selected farm in CustomerStore.
''' </summary>
Public Class frmPKSummaryReportSelectPeriod
    ''' <summary>
    ''' Anchored to frmMain; the load handler calls UpdateSizeAndPosition on it.
    ''' </summary>
    Public dialog As ModalHelper = New ModalHelper(Me) With {.anchorScope = frmMain}

    Private Sub frmPKSummaryReportSelectPeriod_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        Dim farm As Farm = CustomerStore.GetState().selectedFarm
        If farm IsNot Nothing Then
            Dim farm_id As String = farm.Guid
            Dim lstSamples = BBCoreWSHelper.GetListOfPHSummaryRecordsForFarm(farm_id)
            Dim lstPKMGSamples = BBCoreWSHelper.GetListOfPKMgSummaryRecordsForFarm(farm_id)
        End If

        'Default selection is "Last Month"
        drpSamplePlan.SelectedIndex = 2

        dialog.UpdateSizeAndPosition()

    End Sub
    Private Sub btnShowReport_Click(sender As System.Object, e As System.EventArgs) Handles btnShowReport.Click

        Dim customer As Customer = CustomerStore.GetState().selectedCustomer
        Dim farm As Farm = CustomerStore.GetState().selectedFarm

        ' Both values must be set, because their CompanyName and Name are read next.
        If customer Is Nothing Or farm Is Nothing Then
            MsgBox("Please select a customer and farm to build the report", MsgBoxStyle.OkOnly, "Problem")
            Exit Sub
        End If

        frmPKSummaryReport.CustomerName = customer.CompanyName
        frmPKSummaryReport.FarmName = farm.Name

        ' Index to days: 0→1, 1→7, 2→31, 3→365, 4→1460 (365*4), 5→-1. Any other index leaves
        ' DatePeriodInDays at its earlier value.
        If drpSamplePlan.SelectedIndex = 0 Then

            frmPKSummaryReport.DatePeriodInDays = 1

        End If
        If drpSamplePlan.SelectedIndex = 1 Then

            frmPKSummaryReport.DatePeriodInDays = 7

        End If
        If drpSamplePlan.SelectedIndex = 2 Then

            frmPKSummaryReport.DatePeriodInDays = 31

        End If

        If drpSamplePlan.SelectedIndex = 3 Then

            frmPKSummaryReport.DatePeriodInDays = 365

        End If
        If drpSamplePlan.SelectedIndex = 4 Then

            frmPKSummaryReport.DatePeriodInDays = (365 * 4)

        End If
        If drpSamplePlan.SelectedIndex = 5 Then

            frmPKSummaryReport.DatePeriodInDays = -1

        End If

        ' ShowDialog blocks until the report closes. The report form's default instance is then
        ' disposed and this dialog closed.
        frmPKSummaryReport.ShowDialog()
        frmPKSummaryReport.Dispose()
        Me.Close()

    End Sub
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
