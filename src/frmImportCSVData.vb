' Lets the user attach CSV data already loaded into ImportHelper.CsvPWXML to a customer, farm and
' field, previews its points, then writes it as an XML file and uploads it. Three cascading
' drop-downs each hold a prompt item at index 0, so each Selected* index is the drop-down index
' minus one, and -1 means nothing is chosen. Choosing a customer refreshes its farms through the
' web service and rebuilds the farm list; choosing a farm does the same for fields. The add
' buttons open other dialogs, then update the tree in frmMain and rebuild the affected lists.
Imports System.Math
Imports System.IO
Public Class frmImportCSVData
    ''' <summary>
    ''' Indices into CustomerData.Customers, its Farms and their Fields; -1 lines up with the prompt
    ''' item, so SelectedIndex = Selected* + 1 restores a choice.
    ''' </summary>
    Public SelectedCustomer As Int16 = -1
    Public SelectedFarm As Int16 = -1
    Public SelectedField As Int16 = -1
    Public SelectedDataType As Int16
    Public SelectedColumn As Int16
    ''' <summary>
    ''' Anchored to frmMain; UpdateSizeAndPosition runs last in Load, after the labels and lists are
    ''' filled.
    ''' </summary>
    Public dialog As ModalHelper = New ModalHelper(Me) With {.anchorScope = frmMain}
    Private Sub frmImportCSVData_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        lblFilename.Text = ImportHelper.SelectedFilename
        PopulateDropDowns()
        DrawMap()
        dialog.UpdateSizeAndPosition()
    End Sub
    ''' <summary>
    ''' Only invalidates the panel; all drawing happens in pnlMap_Paint, which also runs on every
    ''' later repaint.
    ''' </summary>
    Private Sub DrawMap()
        pnlMap.Invalidate()
    End Sub
    Private Sub pnlMap_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlMap.Paint
        Dim x As Integer
        Dim y As Integer
        Dim lastX As Integer
        Dim lastY As Integer
        e.Graphics.Clear(Color.White)

        Dim mapUtils As New ImportMapUtils
        mapUtils.ScreenHeight = pnlMap.Height
        mapUtils.ScreenWidth = pnlMap.Width

        ' Midpoint of the header extents, e.g. MinX 10 and MaxX 20 give a centre of 15; the grid
        ' is built around it before any conversion.
        Dim xCenter As Double = ImportHelper.CsvPWXML.PWXMLHeader.MinX + ((ImportHelper.CsvPWXML.PWXMLHeader.MaxX - ImportHelper.CsvPWXML.PWXMLHeader.MinX) / 2)
        Dim yCenter As Double = ImportHelper.CsvPWXML.PWXMLHeader.MinY + ((ImportHelper.CsvPWXML.PWXMLHeader.MaxY - ImportHelper.CsvPWXML.PWXMLHeader.MinY) / 2)
        mapUtils.BuildGridWithCenterPos(xCenter, yCenter)

        Dim mapX As Double
        Dim mapY As Double
        Dim minX As Double
        Dim minY As Double
        Dim maxX As Double
        Dim maxY As Double

        ' Both corners of the extents go to map coordinates, so ZoomToExtents can scale the whole
        ' point set to fit the panel.
        mapUtils.ConvertGPSToMap(ImportHelper.CsvPWXML.PWXMLHeader.MinX, ImportHelper.CsvPWXML.PWXMLHeader.MinY, minX, minY)

        mapUtils.ConvertGPSToMap(ImportHelper.CsvPWXML.PWXMLHeader.MaxX, ImportHelper.CsvPWXML.PWXMLHeader.MaxY, maxX, maxY)
        mapUtils.ZoomToExtents(minX, minY, maxX, maxY)

        ' Each branch tests a different op type. Harvest points are joined in order as one line; i
        ' = 0 has no previous point, so drawing starts with the second point.
        If ImportHelper.CsvPWXML.PWXMLHeader.OptypeId = PWXMLWrapper.PWXMLv4.PWT_OPTYPES.HARVEST Then
            For i As Long = 0 To ImportHelper.CsvPWXML.PWXMLPointCount - 1
                mapUtils.ConvertGPSToMap(ImportHelper.CsvPWXML.PWXMLPoints(i).Longitude, ImportHelper.CsvPWXML.PWXMLPoints(i).Latitude, mapX, mapY)
                mapUtils.ConvertMapToScreen(mapX, mapY, x, y)
                If i <> 0 Then
                    e.Graphics.DrawLine(Pens.Black, x, y, lastX, lastY)
                End If
                lastX = x
                lastY = y
            Next

        End If

        ' Each applied-rate point is a 20-pixel circle centred on it, so its corner sits 10 pixels
        ' up and left.
        If ImportHelper.CsvPWXML.PWXMLHeader.OptypeId = PWXMLWrapper.PWXMLv4.PWT_OPTYPES.APPLIEDRATE Then
            For i As Long = 0 To ImportHelper.CsvPWXML.PWXMLPointCount - 1
                mapUtils.ConvertGPSToMap(ImportHelper.CsvPWXML.PWXMLPoints(i).Longitude, ImportHelper.CsvPWXML.PWXMLPoints(i).Latitude, mapX, mapY)
                mapUtils.ConvertMapToScreen(mapX, mapY, x, y)
                Dim r As Rectangle
                r.X = x - 10
                r.Y = y - 10
                r.Height = 20
                r.Width = 20
                e.Graphics.DrawEllipse(Pens.Black, r)
            Next
        End If

        ' Sampling data reads PWXMLPointValues rather than PWXMLPoints, drawn as 4-pixel circles
        ' offset by 2.
        If ImportHelper.CsvPWXML.PWXMLHeader.OptypeId = PWXMLWrapper.PWXMLv4.PWT_OPTYPES.SAMPLING Then
            For i As Long = 0 To ImportHelper.CsvPWXML.PWXMLPointValues.PointValuesCount - 1
                mapUtils.ConvertGPSToMap(ImportHelper.CsvPWXML.PWXMLPointValues.PointValues(i).Point.Longitude, ImportHelper.CsvPWXML.PWXMLPointValues.PointValues(i).Point.Latitude, mapX, mapY)
                mapUtils.ConvertMapToScreen(mapX, mapY, x, y)
                Dim r As Rectangle
                r.X = x - 2
                r.Y = y - 2
                r.Height = 4
                r.Width = 4
                e.Graphics.DrawEllipse(Pens.Black, r)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex after the clear raises SelectedIndexChanged, which cascades into
    ''' rebuilding the farm and field lists.
    ''' </summary>
    Private Sub PopulateDropDowns()
        drpCustomers.Items.Clear()
        drpFarms.Items.Clear()
        drpFields.Items.Clear()

        drpCustomers.Items.Add("Please select a customer")
        For i As Int32 = 0 To CustomerData.Customers.Count - 1
            drpCustomers.Items.Add(CustomerData.Customers(i).CompanyName)
        Next
        drpCustomers.SelectedIndex = SelectedCustomer + 1

    End Sub

    Private Sub PopulateFarmDropDown()

        ' A new customer invalidates any field choice. With no customer, both lower lists stay
        ' empty.
        SelectedField = -1
        drpFarms.Items.Clear()
        drpFields.Items.Clear()

        If (SelectedCustomer <> -1) Then
            drpFarms.Items.Add("Please select a Farm")
            For i As Int32 = 0 To CustomerData.Customers(SelectedCustomer).Farms.Count - 1
                drpFarms.Items.Add(CustomerData.Customers(SelectedCustomer).Farms(i).Name)
            Next
            ' Restores SelectedFarm; this raises the farm drop-down's change event, which sets
            ' SelectedFarm and fills the fields.
            drpFarms.SelectedIndex = SelectedFarm + 1
        End If

    End Sub

    Private Sub PopulateFieldDropDown()

        drpFields.Items.Clear()
        ' Reset before SelectedIndex is set, so the field list always reopens on its prompt item.
        SelectedField = -1

        If (SelectedFarm <> -1) Then
            drpFields.Items.Add("Please select a Field")
            For i As Int32 = 0 To CustomerData.Customers(SelectedCustomer).Farms(SelectedFarm).Fields.Count - 1
                drpFields.Items.Add(CustomerData.Customers(SelectedCustomer).Farms(SelectedFarm).Fields(i).Name)
            Next
            drpFields.SelectedIndex = SelectedField + 1
        End If

    End Sub

    Private Sub drpCustomers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles drpCustomers.SelectedIndexChanged
        ' The prompt item gives -1. The web service refresh runs before PopulateFarmDropDown, so
        ' the list is read after the farms are updated.
        SelectedCustomer = drpCustomers.SelectedIndex - 1
        If SelectedCustomer <> -1 Then
            BBCoreWSHelper.UpdateListOfFarmsFaster(CustomerData.Customers(SelectedCustomer).Guid)
        End If

        PopulateFarmDropDown()
    End Sub

    Private Sub drpFarms_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles drpFarms.SelectedIndexChanged
        SelectedFarm = drpFarms.SelectedIndex - 1
        ' The farm is only looked up when both indices are real; PopulateFieldDropDown still runs
        ' to clear the field list.
        If SelectedCustomer <> -1 And SelectedFarm <> -1 Then
            BBCoreWSHelper.UpdateListOfFieldsFaster(CustomerData.Customers(SelectedCustomer).Guid, CustomerData.Customers(SelectedCustomer).Farms(SelectedFarm).Guid)
        End If
        PopulateFieldDropDown()
    End Sub

    Private Sub drpFields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles drpFields.SelectedIndexChanged
        SelectedField = drpFields.SelectedIndex - 1
    End Sub

    Private Sub btnConvertAndUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConvertAndUpload.Click
        Dim xmlFilename As String = ""
        Dim fullFilename As String = ""


        ' A field can only be chosen once a farm list, and so a customer, exists, so this check
        ' also guards the customer and farm lookups below.
        If SelectedField = -1 Then
            MsgBox("Please select a field", , "Problem")
            Exit Sub
        End If


        ' Ids are set to -1 and only names are filled, so the written file names its customer,
        ' farm and field rather than giving their ids.
        ImportHelper.CsvPWXML.PWXMLHeader.CustomerId = -1
        ImportHelper.CsvPWXML.PWXMLHeader.CustomerName() = CustomerData.Customers(SelectedCustomer).CompanyName
        ImportHelper.CsvPWXML.PWXMLHeader.FarmId = -1
        ImportHelper.CsvPWXML.PWXMLHeader.FarmName() = CustomerData.Customers(SelectedCustomer).Farms(SelectedFarm).Name
        ImportHelper.CsvPWXML.PWXMLHeader.FieldId = -1
        ImportHelper.CsvPWXML.PWXMLHeader.FieldName = CustomerData.Customers(SelectedCustomer).Farms(SelectedFarm).Fields(SelectedField).Name
        ImportHelper.CsvPWXML.PWXMLHeader.PartFieldId = -1
        ImportHelper.CsvPWXML.PWXMLHeader.PartFieldName = ""


        ' The file name comes from the data itself, and the file is written into the temp folder
        ' under it.
        xmlFilename = ImportHelper.CsvPWXML.CreateXMLFileNameOnly()


        fullFilename = FileHelper.TempFolder & xmlFilename

        ImportHelper.CsvPWXML.WriteXMLDataToDisk(fullFilename, "converter program", True, "WT3")
        ' Upload, then inbox processing, then deletion of the local copy: the temp file must exist
        ' until the upload call returns.
        BBCoreWSHelper.UploadFileToInbox(fullFilename, xmlFilename)
        BBCoreWSHelper.ProcessInbox(True)
        'delete temp file
        FileHelper.DeleteFile(fullFilename)
        MsgBox("Import complete. The file has been uploaded to your inbox in WebTrack 3")

        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnAddCustomer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddCustomer.Click
        ' Whatever the dialog result, it is disposed, all selections are cleared and the whole
        ' chain is rebuilt from the customer list.
        If frmAddCustomer.ShowDialog = Windows.Forms.DialogResult.OK Then
            frmMain.CustomerTree.ResetFarmFieldTree()
        End If
        frmAddCustomer.Dispose()
        SelectedCustomer = -1
        SelectedFarm = -1
        SelectedField = -1
        PopulateDropDowns()
    End Sub

    Private Sub btnAddFarm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFarm.Click
        Dim oldCustomerGuid As String
        Dim theSelectedCustomerGuid As String


        ' Without a customer the button does nothing. The customer Guid is kept before the dialog
        ' so the same customer can be found afterwards by Guid instead of by index.
        If SelectedCustomer <> -1 Then
            theSelectedCustomerGuid = CustomerData.Customers(SelectedCustomer).Guid
            oldCustomerGuid = theSelectedCustomerGuid

            frmAddFarm.SelectedCustomerGuid = theSelectedCustomerGuid
            If frmAddFarm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim cust As Customer
                cust = CustomerData.GetCustomerFromGuid(oldCustomerGuid)
                If SelectedCustomer <> -1 Then
                    frmMain.CustomerTree.UpdateTreeForCustomer(cust)
                    ' A new farm resets the farm and field choices, and the farm list is rebuilt
                    ' on its prompt item.
                    SelectedFarm = -1
                    SelectedField = -1
                    PopulateFarmDropDown()
                End If
            End If
            frmAddFarm.Dispose()
        End If

    End Sub

    Private Sub btnAddField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddField.Click
        Dim selectedFarmGuid As String
        Dim selectedcustomerGuid As String

        ' Works only once a farm is chosen; the customer index is then valid too, since the farm
        ' list exists only under a chosen customer.
        If SelectedFarm <> -1 Then
            selectedFarmGuid = CustomerData.Customers(SelectedCustomer).Farms(SelectedFarm).Guid
            selectedcustomerGuid = CustomerData.Customers(SelectedCustomer).Guid

            If frmAddField.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim cust As Customer
                cust = CustomerData.GetCustomerFromGuid(selectedcustomerGuid)
                frmMain.CustomerTree.UpdateTreeForCustomer(cust)
                ' Only the field list is rebuilt; the customer and farm choices are kept.
                SelectedField = -1
                PopulateFieldDropDown()
            End If
            frmAddField.Dispose()
        End If


    End Sub

End Class
