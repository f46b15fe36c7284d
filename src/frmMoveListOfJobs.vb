''' <summary>
''' Lets the user pick a customer, then a farm, then a field, and moves every job in ListOfJobGuids
''' to that choice. Each level keeps a list index and a Guid. Picking at one level clears the levels
''' below and refills their lists, so a lower list always belongs to the current upper pick.
''' ListOfJobGuids is public and is never filled here, so the caller supplies it. On Move, each
''' job's local XML file is deleted and the web service is asked to move the job to the picked
''' Guids.
''' </summary>
Public Class frmMoveListOfJobs
    Private SelectedCustomerIndex As Long = -1
    Private SelectedCustomerGuid As String
    Private SelectedFarmIndex As Long = -1
    Private SelectedFarmGuid As String
    Private SelectedFieldIndex As Long = -1
    Private SelectedFieldGuid As String

    Public ListOfJobGuids As New List(Of String)

    Public dialog As New ModalHelper(Me) With {.anchorScope = frmMain}

    Private Sub frmMoveListOfJobs_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Selections are reset on each load so that a reused form starts with nothing picked.
        SelectedCustomerGuid = ""
        SelectedCustomerIndex = -1

        SelectedFarmGuid = ""
        SelectedFarmIndex = -1

        SelectedFieldGuid = ""
        SelectedFieldIndex = -1

        FillCustomerList()
        FillFarmList()
        FillFieldList()

        dialog.UpdateSizeAndPosition()

    End Sub

    Private Sub FillCustomerList()

        ' The DataSource is cleared because a bound ComboBox does not allow its Items to be
        ' changed directly; DisplayMember and ValueMember name the properties read from each added
        ' object.
        drpCustomer.DataSource = Nothing
        drpCustomer.DisplayMember = "DeviceDisplayName"
        drpCustomer.ValueMember = "Value"

        drpCustomer.Items.Clear()

        For loop1 As Integer = 0 To CustomerData.Customers.Count - 1
            drpCustomer.Items.Add(CustomerData.Customers(loop1))
        Next

        ' Setting SelectedIndex raises SelectedIndexChanged, so a lone customer is picked
        ' automatically and its farms are filled through the handler.
        If drpCustomer.Items.Count = 1 Then
            drpCustomer.SelectedIndex = 0
        End If

        If SelectedCustomerIndex <> -1 Then
            drpCustomer.SelectedIndex = SelectedCustomerIndex
        End If

    End Sub

    Private Sub FillFarmList()
        drpFarm.DataSource = Nothing
        drpFarm.DisplayMember = "DeviceDisplayName"
        drpFarm.ValueMember = "Value"

        drpFarm.Items.Clear()

        If SelectedCustomerIndex <> -1 Then

            For loop1 As Integer = 0 To CustomerData.Customers.Item(SelectedCustomerIndex).Farms.Count - 1
                drpFarm.Items.Add(CustomerData.Customers(SelectedCustomerIndex).Farms(loop1))
            Next

            If drpFarm.Items.Count = 1 Then
                drpFarm.SelectedIndex = 0
            End If

            If SelectedFarmIndex <> -1 Then
                drpFarm.SelectedIndex = SelectedFarmIndex
            End If
        End If

    End Sub

    Private Sub FillFieldList()
        drpField.DataSource = Nothing
        drpField.DisplayMember = "DeviceDisplayName"
        drpField.ValueMember = "Value"

        drpField.Items.Clear()

        ' Fields are filled only after a farm is picked, and a farm can only be picked after a
        ' customer, so both indices are set here.
        If SelectedFarmIndex <> -1 Then

            For loop1 As Integer = 0 To CustomerData.Customers.Item(SelectedCustomerIndex).Farms.Item(SelectedFarmIndex).Fields.Count - 1
                drpField.Items.Add(CustomerData.Customers.Item(SelectedCustomerIndex).Farms(SelectedFarmIndex).Fields(loop1))
            Next

            If drpField.Items.Count = 1 Then
                drpField.SelectedIndex = 0
            End If

        End If

    End Sub


    Private Sub drpCustomer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpCustomer.SelectedIndexChanged
        Dim pickedCustomer As Customer = drpCustomer.SelectedItem()
        SelectedCustomerIndex = CustomerData.GetCustomerIndexFromGuid(pickedCustomer.Guid)
        SelectedCustomerGuid = pickedCustomer.Guid
        SelectedFarmGuid = ""
        SelectedFarmIndex = -1
        SelectedFieldGuid = ""
        SelectedFieldIndex = -1
        FillFarmList()
        FillFieldList()

    End Sub

    Private Sub drpFarm_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpFarm.SelectedIndexChanged
        Dim pickedFarm As Farm = drpFarm.SelectedItem()
        SelectedFarmIndex = CustomerData.GetFarmIndexFromGuid(SelectedCustomerGuid, pickedFarm.Guid)
        SelectedFarmGuid = pickedFarm.Guid
        SelectedFieldGuid = ""
        SelectedFieldIndex = -1
        FillFieldList()

    End Sub

    Private Sub drpField_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpField.SelectedIndexChanged
        Dim pickedField As Field = drpField.SelectedItem()
        ' The index is stored, but btnMove passes on only the Guid.
        SelectedFieldIndex = CustomerData.GetFieldIndexByGuid(SelectedCustomerIndex, SelectedFarmIndex, pickedField.Guid)
        SelectedFieldGuid = pickedField.Guid

    End Sub

    Private Sub btnMove_Click(sender As Object, e As EventArgs) Handles btnMove.Click

        If MsgBox("Are you sure", MsgBoxStyle.YesNo, "Warning") = MsgBoxResult.Yes Then
            frmPleaseWait.ShowForm("Moving jobs")
            For loop1 As Integer = 0 To ListOfJobGuids.Count - 1
                Dim tbsJobIndex As Long = CustomerData.FindJobIndexByGuid(ListOfJobGuids(loop1))

                ' The local copy of each job's XML file is deleted before the service call moves
                ' the job.
                If IO.File.Exists(FileHelper.LocalStorage & CustomerData.Jobs(tbsJobIndex).XMLFilename) Then
                    IO.File.Delete(FileHelper.LocalStorage & CustomerData.Jobs(tbsJobIndex).XMLFilename)
                End If

                ' Called once per job with the picked Guids; any level left unpicked is passed as
                ' an empty string.
                BBCoreWSHelper.MoveListOfJobs(ListOfJobGuids(loop1), SelectedCustomerGuid, SelectedFarmGuid, SelectedFieldGuid)
            Next
            frmPleaseWait.Hide()
        End If

        ' The form closes whether or not the move was confirmed.
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()

    End Sub

End Class
