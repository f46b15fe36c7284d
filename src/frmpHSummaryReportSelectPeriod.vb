''' <summary>
''' Chooses the period of the farm pH summary report, which frmPKSummaryReport builds with its pH
''' table only.
''' </summary>
Public Class frmpHSummaryReportSelectPeriod
    Public dialog As ModalHelper = New ModalHelper(Me) With {.anchorScope = frmMain}

    ''' <summary>
    ''' Days for each entry of drpSamplePlan, in the designer's order; -1 is All Records.
    ''' </summary>
    Private ReadOnly periodsInDays As Integer() = {1, 7, 31, 365, 365 * 4, -1}

    Private Sub frmpHSummaryReportSelectPeriod_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        'Default selection is "Last Month"
        drpSamplePlan.SelectedIndex = 2
        dialog.UpdateSizeAndPosition()
    End Sub

    Private Sub btnShowReport_Click(sender As System.Object, e As System.EventArgs) Handles btnShowReport.Click
        Dim customer As Customer = CustomerStore.GetState().selectedCustomer
        Dim farm As Farm = CustomerStore.GetState().selectedFarm

        If customer Is Nothing Or farm Is Nothing Then
            MsgBox("Please select a customer and farm to build the report", MsgBoxStyle.OkOnly, "Problem")
            Exit Sub
        End If

        frmPKSummaryReport.CustomerName = customer.CompanyName
        frmPKSummaryReport.FarmName = farm.Name
        frmPKSummaryReport.DatePeriodInDays = periodsInDays(drpSamplePlan.SelectedIndex)
        frmPKSummaryReport.pHOnly = True
        frmPKSummaryReport.ShowDialog()
        frmPKSummaryReport.Dispose()
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
