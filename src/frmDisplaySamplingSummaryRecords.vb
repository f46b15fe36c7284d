''' <summary>
''' Lists the pH summary records of the currently selected field in a grid and lets the user delete
''' selected ones. On load, BuildGrid calls the web-service helper with the field's Guid and then
''' fills the grid from ReportHistoryHelper.ReportpHList, so the grid shows whatever that shared
''' list holds after the call. The delete handler reads each record's id back from the fifth column,
''' then closes the form.
''' </summary>
Public Class frmDisplaySamplingSummaryRecords
  Public dialog As New ModalHelper(Me) With {.anchorScope = frmMain}

  Private Sub frmDisplaySamplingSummaryRecords_Load(sender As Object, e As EventArgs) Handles Me.Load
    BuildGrid()

    dialog.UpdateSizeAndPosition()
  End Sub

  Private Sub BuildGrid()
    Dim currentField As Field
    currentField = CustomerStore.GetState.selectedField
    ' Rows are addressed by list index below, so the grid must start empty for row iList to match
    ' list entry iList.
    grdSummaryRecords.Rows.Clear()
    BBCoreWSHelper.GetListOfPHSummaryRecordsForField(currentField.Guid)
    Dim iList As Integer
    If ReportHistoryHelper.ReportpHList.Count > 0 Then
      For iList = 0 To ReportHistoryHelper.ReportpHList.Count - 1
        grdSummaryRecords.Rows.Add()
        grdSummaryRecords.Rows(iList).Cells(0).Value = ReportHistoryHelper.ReportpHList(iList).SamplePlanDate.ToShortDateString
        ' Sizes and lime totals are rounded to three decimals before display; for example,
        ' 12.34567 becomes "12.346".
        grdSummaryRecords.Rows(iList).Cells(1).Value = Math.Round(ReportHistoryHelper.ReportpHList(iList).FieldSize, 3).ToString
        grdSummaryRecords.Rows(iList).Cells(2).Value = Math.Round(ReportHistoryHelper.ReportpHList(iList).TotalLime, 3).ToString
        grdSummaryRecords.Rows(iList).Cells(3).Value = ReportHistoryHelper.ReportpHList(iList).LimeProductName
        ' This column carries the summary id that the delete handler converts back to an integer.
        grdSummaryRecords.Rows(iList).Cells(4).Value = ReportHistoryHelper.ReportpHList(iList).pkSummaryId.ToString
      Next
    End If
  End Sub

  Private Sub btnDeleteRecord_Click(sender As Object, e As EventArgs) Handles btnDeleteRecord.Click
    Dim rowSelected As Boolean = False
    Dim iRows As Integer
    Dim bResult As Boolean
    For iRows = 0 To grdSummaryRecords.Rows.Count - 1
      ' Each selected row gets its own prompt, and it counts as selected even when the user
      ' answers No, so the form still closes afterwards.
      If grdSummaryRecords.Rows(iRows).Selected Then
        Dim dialogResult As MsgBoxResult
        dialogResult = MsgBox("Are you sure you want to delete this record?", MsgBoxStyle.YesNo, "Delete?")
        If dialogResult = MsgBoxResult.Yes Then
          bResult = BBCoreWSHelper.DeletepHSummaryRecord(Convert.ToInt32(grdSummaryRecords.Rows(iRows).Cells(4).Value))
          ' A failed delete shows no message.
          If bResult Then
            MsgBox("The record was successfully deleted")
          End If
        End If
        rowSelected = True
      End If
    Next
    If Not rowSelected Then
      MsgBox("No record has been selected to delete")
    Else
      Me.Close()
    End If
  End Sub

  Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
    Me.Close()
  End Sub
End Class
