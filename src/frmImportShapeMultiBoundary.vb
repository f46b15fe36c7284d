''' <summary>
''' Previews every polygon of a loaded shape file and, for a chosen customer and farm, turns each
''' polygon into an uploaded field boundary. On load it fills the customer list and four column
''' lists from CustomerData and ImportHelper.DBaseObject, then invalidates the map panel so the
''' paint handler draws the polygons scaled to the shape header's extent. Customer and farm choices
''' are held as zero-based indexes where -1 means none, one less than their list positions because
''' each list starts with a placeholder entry. The convert button walks the polygons in order,
''' pairing polygon N with DBF record N: it finds or creates the named field, optionally sends size
''' and position info, and uploads a boundary file built from that polygon's points.
''' </summary>
Public Class frmImportShapeMultiBoundary
    ''' <summary>
    ''' -1 means no customer; PopulateDropDowns selects list position SelectedCustomer + 1, so -1
    ''' shows the placeholder.
    ''' </summary>
    Public SelectedCustomer As Int16 = -1
    Public SelectedFarm As Int16 = -1
    ''' <summary>
    ''' In the shown code this is only ever reset to -1.
    ''' </summary>
    Public SelectedField As Int16 = -1
    Public SelectedDataType As Int16
    Public SelectedColumn As Int16
    Public dialog As New ModalHelper(Me) With {.anchorScope = frmMain} 'ensures that the dialog opens with the correct size and position

    Private Sub frmImportShapeMultiBoundary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblFilename.Text = ImportHelper.SelectedFilename
        Call PopulateDropDowns()
        Call DrawMap()
        dialog.UpdateSizeAndPosition()
    End Sub

    Private Sub DrawMap()
        ' Invalidate only queues a repaint; the drawing itself happens in pnlMap_Paint, so this
        ' call is all a redraw needs.
        Me.pnlMap.Invalidate()
    End Sub

    Private Sub pnlMap_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlMap.Paint
        ' The panel keeps nothing between paints, so every Paint clears it and redraws all
        ' polygons from the shape data.
        e.Graphics.Clear(Color.White)

        Dim MapUtils As New ImportMapUtils
        MapUtils.ScreenHeight = pnlMap.Height
        MapUtils.ScreenWidth = pnlMap.Width

        ' The centre is the midpoint of the header's bounding box; for example, MinX 100 and MaxX
        ' 300 give 100 + 200 / 2 = 200.
        Dim CenterX As Double = ImportHelper.ShapeObject.PWShapeHeader.PWShapeMinX + ((ImportHelper.ShapeObject.PWShapeHeader.PWShapeMaxX - ImportHelper.ShapeObject.PWShapeHeader.PWShapeMinX) / 2)
        Dim CenterY As Double = ImportHelper.ShapeObject.PWShapeHeader.PWShapeMinY + ((ImportHelper.ShapeObject.PWShapeHeader.PWShapeMaxY - ImportHelper.ShapeObject.PWShapeHeader.PWShapeMinY) / 2)
        MapUtils.BuildGridWithCenterPos(CenterX, CenterY)
        Dim ScreenX As Integer
        Dim ScreenY As Integer
        Dim PrevScreenY As Integer
        Dim PrevScreenX As Integer
        Dim MapX As Double
        Dim MapY As Double
        Dim MinMapX As Double
        Dim MinMapY As Double
        Dim MaxMapX As Double
        Dim MaxMapY As Double

        ' The two header corners are converted to map units so that ZoomToExtents can fit the
        ' whole file into the panel. This must happen before the loop's ConvertMapToScreen calls.
        MapUtils.ConvertGPSToMap(ImportHelper.ShapeObject.PWShapeHeader.PWShapeMinX, ImportHelper.ShapeObject.PWShapeHeader.PWShapeMinY, MinMapX, MinMapY)
        MapUtils.ConvertGPSToMap(ImportHelper.ShapeObject.PWShapeHeader.PWShapeMaxX, ImportHelper.ShapeObject.PWShapeHeader.PWShapeMaxY, MaxMapX, MaxMapY)

        MapUtils.ZoomToExtents(MinMapX, MinMapY, MaxMapX, MaxMapY)

        ' Each polygon is drawn as a polyline through its points in stored order. No segment is
        ' added from the last point back to the first.
        For Field As Integer = 0 To ImportHelper.ShapeObject.PWShapePolygons.Count - 1
            For PointNoCounts As Integer = 0 To ImportHelper.ShapeObject.PWShapePolygons(Field).PWShapePoints.Count - 1
                MapUtils.ConvertGPSToMap(ImportHelper.ShapeObject.PWShapePolygons(Field).PWShapePoints(PointNoCounts).PWShapeX, ImportHelper.ShapeObject.PWShapePolygons(Field).PWShapePoints(PointNoCounts).PWShapeY, MapX, MapY)
                MapUtils.ConvertMapToScreen(MapX, MapY, ScreenX, ScreenY)
                ' Point 0 of each polygon only seeds the previous position, so no line joins one
                ' polygon's end to the next one's start. A polygon with one point draws nothing.
                If PointNoCounts <> 0 Then
                    e.Graphics.DrawLine(Pens.Black, ScreenX, ScreenY, PrevScreenX, PrevScreenY)
                End If
                PrevScreenX = ScreenX
                PrevScreenY = ScreenY
            Next
        Next
    End Sub
    Private Sub PopulateDropDowns()
        Dim Counter As Int32

        ' The clear leaves the customer index at -1, so setting it at the end of this block raises
        ' drpCustomers_SelectedIndexChanged, which refills the farm list.
        drpCustomers.Items.Clear()
        drpFarms.Items.Clear()

        drpCustomers.Items.Add("Please select a customer")

        For Counter = 0 To CustomerData.Customers.Count - 1
            drpCustomers.Items.Add(CustomerData.Customers(Counter).CompanyName)
        Next
        drpCustomers.SelectedIndex = SelectedCustomer + 1

        drpFieldName.Items.Clear()
        ' All four column lists get every DBF column name in the same order, so a list index
        ' equals the column index used with DBFRecordField.
        For Counter = 0 To ImportHelper.DBaseObject.DBFFieldCount - 1
            drpFieldName.Items.Add(ImportHelper.DBaseObject.DBFFields(Counter).FieldName)
        Next
        ' FindString is a case-insensitive prefix match that returns -1 when nothing matches,
        ' leaving that column unselected. The later lists search drpFieldName, which holds the
        ' same items and so yields the same index.
        drpFieldName.SelectedIndex = drpFieldName.FindString("FieldName")

        drpFieldSize.Items.Clear()
        For Counter = 0 To ImportHelper.DBaseObject.DBFFieldCount - 1
            drpFieldSize.Items.Add(ImportHelper.DBaseObject.DBFFields(Counter).FieldName)
        Next
        drpFieldSize.SelectedIndex = drpFieldName.FindString("Size")

        drpEasting.Items.Clear()
        For Counter = 0 To ImportHelper.DBaseObject.DBFFieldCount - 1
            drpEasting.Items.Add(ImportHelper.DBaseObject.DBFFields(Counter).FieldName)
        Next
        drpEasting.SelectedIndex = drpFieldName.FindString("Easting")

        drpNorthing.Items.Clear()
        For Counter = 0 To ImportHelper.DBaseObject.DBFFieldCount - 1
            drpNorthing.Items.Add(ImportHelper.DBaseObject.DBFFields(Counter).FieldName)
        Next
        drpNorthing.SelectedIndex = drpFieldName.FindString("Northing")

    End Sub

    Private Sub PopulateFarmDropDown()
        Dim Counter As Int32

        SelectedField = -1

        drpFarms.Items.Clear()
        ' With no customer the farm list stays empty and only the customer handler's reset affects
        ' SelectedFarm.
        If SelectedCustomer <> -1 Then
            drpFarms.Items.Add("Please select a Farm")
            For Counter = 0 To CustomerData.Customers.Item(SelectedCustomer).Farms.Count - 1
                drpFarms.Items.Add(CustomerData.Customers.Item(SelectedCustomer).Farms.Item(Counter).Name)
            Next
            ' SelectedFarm + 1 restores the previous farm, or the placeholder when it is -1.
            drpFarms.SelectedIndex = SelectedFarm + 1
        End If
    End Sub

    Private Sub drpCustomers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles drpCustomers.SelectedIndexChanged
        ' Index 0 is the "Please select" entry, so list position 1 maps to customer 0 and the
        ' placeholder maps to -1. A farm chosen for another customer does not carry over.
        If drpCustomers.SelectedIndex - 1 <> SelectedCustomer Then
            SelectedFarm = -1
        End If
        SelectedCustomer = drpCustomers.SelectedIndex - 1
        If SelectedCustomer <> -1 Then
            ' This refreshes the customer's farms from the web service and must run before
            ' PopulateFarmDropDown reads Farms.
            BBCoreWSHelper.UpdateListOfFarmsFaster(CustomerData.Customers(SelectedCustomer).Guid)
        End If

        Call PopulateFarmDropDown()
    End Sub
    Private Sub drpFarms_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles drpFarms.SelectedIndexChanged
        ' The placeholder at position 0 maps to -1, matching the customer convention.
        SelectedFarm = drpFarms.SelectedIndex - 1
    End Sub


    Private Sub btnConvertAndUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConvertAndUpload.Click


        If SelectedCustomer = -1 Then
            MsgBox("Please Select a Customer")
            Exit Sub
        End If

        If SelectedFarm = -1 Then
            MsgBox("Please Select a Farm")
            Exit Sub
        End If

        ' Size, easting and northing columns are optional; they are only checked before
        ' AddFieldInfo.
        If drpFieldName.SelectedIndex = -1 Then
            MsgBox("Please Select the Field Name Column")
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        progStatus.Minimum = 0
        ' Maximum is count - 1 because Value is set to the zero-based loop index, so the last
        ' polygon fills the bar.
        progStatus.Maximum = ImportHelper.ShapeObject.PWShapePolygons.Count - 1
        For FieldCounter As Integer = 0 To ImportHelper.ShapeObject.PWShapePolygons.Count - 1
            Dim CustomerGuid As String = CustomerData.Customers(SelectedCustomer).Guid
            Dim FarmGuid As String = CustomerData.Customers(SelectedCustomer).Farms(SelectedFarm).Guid
            ' The name comes from the DBF record with the polygon's index. Null padding is
            ' stripped and the text trimmed before it is made XML-safe.
            Dim FieldName As String = (New Patchwork.Libraries.PWXML.Win32.PWXML).ValidateXMLString(ImportHelper.DBaseObject.DBFRecords(FieldCounter).DBFRecordField(drpFieldName.SelectedIndex).Replace(Chr(0), "").Trim)
            Dim FieldGuid As String = ""

            ' The field list is refreshed before the lookup so names added earlier, including by
            ' previous iterations, are found. A matching name reuses that field's Guid instead of
            ' adding a duplicate.
            BBCoreWSHelper.UpdateListOfFieldsFaster(CustomerGuid, FarmGuid)

            Dim CurrentFieldIndex As Int32 = CustomerData.GetFieldIndexByFieldName(SelectedCustomer, SelectedFarm, FieldName)
            If CurrentFieldIndex = -1 Then
                FieldGuid = BBCoreWSHelper.AddField(FarmGuid, FieldName)
            Else
                FieldGuid = CustomerData.Customers(SelectedCustomer).Farms(SelectedFarm).Fields(CurrentFieldIndex).Guid
            End If

            ' The second refresh puts a newly added field into CustomerData, which AddFieldInfo's
            ' lookup by Guid depends on.
            BBCoreWSHelper.UpdateListOfFieldsFaster(CustomerGuid, FarmGuid)


            ' Field info is sent only when all three columns are chosen, but the boundary file is
            ' always uploaded.
            If (drpFieldSize.SelectedIndex <> -1) And (drpEasting.SelectedIndex <> -1) And (drpNorthing.SelectedIndex <> -1) Then
                Call AddFieldInfo(FieldCounter, FieldGuid)
            End If
            Call AddPWXMLFile(FieldCounter, FieldName)
            progStatus.Value = FieldCounter
        Next
        frmMain.CustomerTree.ResetFarmFieldTree()

        ' The button pressed is not read; the form closes either way.
        MsgBox("Import complete", MsgBoxStyle.OkCancel, "Finished")

        Me.Cursor = Cursors.Default
        Close()

    End Sub

    Private Sub AddFieldInfo(ByVal recordIndex As Integer, ByVal fieldGuid As String)

        Dim Size As Double = Convert.ToDouble(Trim(ImportHelper.DBaseObject.DBFRecords(recordIndex).DBFRecordField(drpFieldSize.SelectedIndex)).Replace(Chr(0), ""))
        ' Every field gets the first soil type and the first texture from the store.
        Dim FieldSoils As List(Of SoilType) = SoilStore.GetSoilTypesState
        Dim TextureSoils As List(Of SoilTexture) = SoilStore.GetSoilTexturesState

        Dim Easting As Double = Convert.ToDouble(Trim(ImportHelper.DBaseObject.DBFRecords(recordIndex).DBFRecordField(drpEasting.SelectedIndex)).Replace(Chr(0), ""))
        Dim Northing As Double = Convert.ToDouble(Trim(ImportHelper.DBaseObject.DBFRecords(recordIndex).DBFRecordField(drpNorthing.SelectedIndex)).Replace(Chr(0), ""))
        ' Easting and northing become a grid reference at precision 5, and latitude and longitude
        ' are derived from that reference.
        Dim MapRef As String = GeoUKHelper.ConvertToOSMapReference(New GeoUK.Coordinates.EastingNorthing(Easting, Northing), 5)
        Dim LatLong As GeoUK.Coordinates.LatitudeLongitude = GeoUKHelper.ConvertToLatLong(MapRef)
        Dim FieldPosRef As New FieldInfoReference(MapRef, LatLong.Latitude, LatLong.Longitude)

        ' This lookup by Guid relies on the refresh the caller makes after adding the field.
        Dim SelectedFieldIndex As Int32 = CustomerData.GetFieldIndexFromGuid(fieldGuid)

        FieldInfoWS.AddFieldInfoWithoutAreaUpdate(CustomerData.Customers(SelectedCustomer).Farms(SelectedFarm).Fields(SelectedFieldIndex), FieldPosRef, Size, FieldSoils(0), TextureSoils(0))
    End Sub


    Private Sub AddPWXMLFile(ByVal recordIndex As Integer, ByVal fieldName As String)
        'add hectares
        'add # points
        Dim strFileName As String = ""
        Dim strFullFilePath As String = ""
        Dim PWXML As New Patchwork.Libraries.PWXML.Win32.PWXML
        ' All ids are -1; customer, farm and field are identified only by the names set here.
        PWXML.PWXMLHeader.CustomerId = -1
        PWXML.PWXMLHeader.CustomerName = CustomerData.Customers(SelectedCustomer).CompanyName
        PWXML.PWXMLHeader.FarmId = -1
        PWXML.PWXMLHeader.FarmName = CustomerData.Customers(SelectedCustomer).Farms(SelectedFarm).Name
        PWXML.PWXMLHeader.FieldId = -1
        PWXML.PWXMLHeader.FieldName = fieldName
        PWXML.PWXMLHeader.PartFieldId = -1
        PWXML.PWXMLHeader.PartFieldName = ""
        PWXML.PWXMLHeader.OperatorId = -1
        PWXML.PWXMLHeader.OperatorName = "From Shape File"
        PWXML.PWXMLHeader.ImplementId = -1
        PWXML.PWXMLHeader.ImplementName = ""
        PWXML.PWXMLHeader.VehicleId = -1
        PWXML.PWXMLHeader.VehicleName = ""
        PWXML.PWXMLHeader.Units = 1
        PWXML.PWXMLHeader.Country = 0
        ' Start and end are both the current time.
        PWXML.PWXMLHeader.StartOfJob = PWXML.ConvertNowToISODateandTime
        PWXML.PWXMLHeader.EndOfJob = PWXML.ConvertNowToISODateandTime
        PWXML.PWXMLHeader.OptypeId = 0
        PWXML.PWXMLHeader.OpTypeName = "Boundary"
        For Counter As Integer = 0 To ImportHelper.ShapeObject.PWShapePolygons(recordIndex).PWShapePoints.Count - 1
            ' Each shape point is added with its X and Y; every other value is zero or empty.
            PWXML.AddPointToJob(ImportHelper.ShapeObject.PWShapePolygons(recordIndex).PWShapePoints(Counter).PWShapeX, ImportHelper.ShapeObject.PWShapePolygons(recordIndex).PWShapePoints(Counter).PWShapeY, 0, 0, 0, 0, 0, 0, "")
        Next
        ' The area is computed from the points just added, so it must come after the loop. It is
        ' rounded to one decimal, for example 12.345 to 12.3.
        PWXML.PWXMLHeader.JobSizeHa = Math.Round(PWXML.CalcAreaOfPolygon, 1)

        strFileName = PWXML.CreateXMLFileNameOnly
        strFullFilePath = FileHelper.TempFolder & strFileName

        ' The file is written to the temp folder, uploaded, processed, then deleted. Deletion
        ' comes last because the upload reads the file.
        PWXML.WriteXMLDataToDisk(strFullFilePath, "converter program", True, "WT3")

        BBCoreWSHelper.UploadFileToInbox(strFullFilePath, strFileName)
        ' The inbox is processed once for each polygon.
        BBCoreWSHelper.ProcessInbox(False)

        FileHelper.DeleteFile(strFullFilePath)

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnAddCustomer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddCustomer.Click
        ' Dispose follows the dialog, so the next use of the default instance gets a fresh form.
        If frmAddCustomer.ShowDialog() = DialogResult.OK Then
            frmMain.CustomerTree.ResetFarmFieldTree()
        End If
        frmAddCustomer.Dispose()
        ' Selections are reset and the lists rebuilt so that a newly added customer appears; the
        ' customer list returns to its placeholder.
        SelectedCustomer = -1
        SelectedFarm = -1
        SelectedField = -1
        Call PopulateDropDowns()
    End Sub

    Private Sub btnAddFarm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFarm.Click
        ' Without a selected customer the button does nothing.
        If SelectedCustomer <> -1 Then
            Dim CustomerGuid As String = CustomerData.Customers(SelectedCustomer).Guid

            frmAddFarm.SelectedCustomerGuid = CustomerGuid
            If frmAddFarm.ShowDialog() = DialogResult.OK Then
                Dim Customer As Customer = CustomerData.GetCustomerFromGuid(CustomerGuid)
                frmMain.CustomerTree.UpdateTreeForCustomer(Customer)
                SelectedFarm = -1
                SelectedField = -1
                Call PopulateFarmDropDown()
                ' This selects the last list entry, so the farm that comes last in the refreshed
                ' farm list becomes the choice.
                drpFarms.SelectedIndex = drpFarms.Items.Count - 1
            End If
            frmAddFarm.Dispose()
        End If
    End Sub

End Class
