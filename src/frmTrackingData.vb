' A dialog anchored to the top right of the main map that lists details of one device in a
' two-column grid. Callers set SelectedDeviceIndex and SelectedDeviceGuid, then call
' UpdateDeviceInfoGrid, which refills the grid from CustomerData.Devices. The columns are built on
' load, so an update called before load does nothing.
Imports System.Windows.Forms

Public Class frmTrackingData
    Public SelectedDeviceGuid As String = ""
    ''' <summary>
    ''' -1 means no device is selected; while it holds, UpdateDeviceInfoGrid leaves the grid as it
    ''' is.
    ''' </summary>
    Public SelectedDeviceIndex As Long = -1
    ''' <summary>
    ''' Places the dialog at the map's top right corner, 6 pixels down from the top.
    ''' </summary>
    Public dialog As DialogHelper = New DialogHelper(Me) With {.anchorScope = MapHelper.MainMap, .anchorPoint = AnchorPoint.RIGHT_TOP, .padding = New Padding(0, 6, 0, 0)}

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Private Sub frmTrackingData_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetupDeviceInfoGrid()
        ' Positioning runs after the grid is built, once the layout is known.
        dialog.UpdateSizeAndPosition()
    End Sub


    Private Sub SetupDeviceInfoGrid()
        ' Clearing first keeps columns from doubling if the form loads again; a non-zero column
        ' count later means the grid is ready.
        grdInfo.Columns.Clear()
        grdInfo.Columns.Add("Item", "")
        grdInfo.Columns.Add("Value", "")
        grdInfo.Columns(0).Width = 100
        grdInfo.Columns(1).Width = 130
        grdInfo.Font = New System.Drawing.Font("Arial", 9.0F, System.Drawing.FontStyle.Regular)
        grdInfo.ColumnHeadersVisible = False
        grdInfo.RowHeadersVisible = False
        grdInfo.DefaultCellStyle.WrapMode = DataGridViewTriState.True
    End Sub

    Public Sub UpdateDeviceInfoGrid()
        ' Columns exist only after SetupDeviceInfoGrid has run on load.
        If grdInfo.Columns.Count > 0 Then
            ' Any exception while filling the grid is shown in an added row, after the rows added so far.
            Try
                ' Find slected device
                If SelectedDeviceIndex <> -1 Then

                    ' Each update replaces every row instead of adding to the earlier ones.
                    grdInfo.Rows.Clear()
                    grdInfo.Rows.Add(New String() {"Device Name", CustomerData.Devices(SelectedDeviceIndex).Name})
                    grdInfo.Rows.Add(New String() {"Last Update", CustomerData.Devices(SelectedDeviceIndex).LastUpdated.ToString})
                    grdInfo.Rows.Add(New String() {"Other", CustomerData.Devices(SelectedDeviceIndex).Other})
                    ' Row 2 is the "Other" row, made taller so its wrapped text can show.
                    grdInfo.Rows(2).Height = 60
                    grdInfo.Rows.Add(New String() {"Target Rate", CustomerData.Devices(SelectedDeviceIndex).TargetRate.ToString})
                    grdInfo.Rows.Add(New String() {"Actual Rate", CustomerData.Devices(SelectedDeviceIndex).ActualRate.ToString})
                    grdInfo.Rows.Add(New String() {"Speed", CustomerData.Devices(SelectedDeviceIndex).Speed.ToString})
                    grdInfo.Rows.Add(New String() {"Heading", CustomerData.Devices(SelectedDeviceIndex).Heading.ToString})
                    ' The rows above use the device values from before this call, while the farm
                    ' rows below are read after it.
                    BBCoreWSHelper.UpdateDeviceInfo(SelectedDeviceGuid)
                    ' The farm, field, vehicle, operator, implement, width and job rows appear
                    ' only when the device has a farm name.
                    If CustomerData.Devices(SelectedDeviceIndex).Farm <> "" Then
                        grdInfo.Rows.Add(New String() {"Farm", CustomerData.Devices(SelectedDeviceIndex).Farm})
                        grdInfo.Rows.Add(New String() {"Field", CustomerData.Devices(SelectedDeviceIndex).Field})
                        grdInfo.Rows.Add(New String() {"Vehicle", CustomerData.Devices(SelectedDeviceIndex).Vehicle})
                        grdInfo.Rows.Add(New String() {"Operator", CustomerData.Devices(SelectedDeviceIndex).OperatorName})
                        grdInfo.Rows.Add(New String() {"Implement", CustomerData.Devices(SelectedDeviceIndex).Implement})
                        grdInfo.Rows.Add(New String() {"Width", CStr(CustomerData.Devices(SelectedDeviceIndex).ImplementWidth)})
                        grdInfo.Rows.Add(New String() {"Job file", CustomerData.Devices(SelectedDeviceIndex).JobFilename})
                    End If

                End If
            Catch ex As Exception
                grdInfo.Rows.Add(New String() {"Error", ex.Message})
            End Try
        End If
    End Sub
End Class
