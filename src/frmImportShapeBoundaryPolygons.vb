' Shows a preview of the loaded shape file's polygons and lets the user choose a customer, farm,
' field and import type. On confirm it turns the polygons into a PWXML job, writes the job to the
' temp folder, uploads it to the inbox and deletes the local copy. The Selected* fields hold
' zero-based positions into CustomerData, with -1 meaning none, and stay in step with dropdowns
' whose first row is a prompt. Choosing a customer rebuilds the farm list, and choosing a farm
' rebuilds the field list. ImportHelper.ShapeObject, and for yield potential DBaseObject, must
' already be loaded.
Imports System.Drawing.Drawing2D
Imports System.IO
Imports Patchwork.Libraries.DBML.Win32
Imports Patchwork.Libraries.PWXML.Win32
Public Class frmImportShapeBoundaryPolygons
	''' <summary>
	''' Each dropdown index equals the stored value plus one, because row 0 is the prompt, so -1
	''' maps back to the prompt row.
	''' </summary>
	Public SelectedCustomer As Short = -1
	Public SelectedFarm As Short = -1
	Public SelectedField As Short = -1
	''' <summary>
	''' Values are -1 for the prompt, 0 for Field Boundary, 1 for Zone Map and 2 for Isaria Yield
	''' Potential Map, taken from the data type dropdown index minus one.
	''' </summary>
	Public SelectedDataType As Short
	''' <summary>
	''' Holds the raw drpColumn1 index, since that list has no prompt row, and is used directly as
	''' the DBF field index.
	''' </summary>
	Public SelectedColumn As Short

	Public dialog As New ModalHelper(Me) With {.anchorScope = frmMain}

	''' <summary>
	''' The dropdowns are filled before the map is drawn; setting their SelectedIndex values here
	''' runs the change handlers, which fill the farm list and the column picker.
	''' </summary>
	Private Sub frmImportShapeBoundaryPolygons_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		lblFilename.Text = ImportHelper.SelectedFilename
		PopulateDropDowns()
		DrawMap()

		dialog.UpdateSizeAndPosition()
	End Sub

	Private Sub DrawMap()
		pnlMap.Invalidate()
	End Sub

	''' <summary>
	''' Each repaint builds a new ImportMapUtils sized to the panel. It centres it on the midpoint
	''' of the shape header's bounding box, for example MinX 10 and MaxX 14 give 12, and zooms to
	''' that box before drawing each polygon as joined segments.
	''' </summary>
	Private Sub pnlMap_Paint(sender As Object, e As PaintEventArgs) Handles pnlMap.Paint
		Dim screenX As Integer
		Dim screenY As Integer
		Dim prevScreenX As Integer
		Dim prevScreenY As Integer
		Dim mapX As Double
		Dim prevmapX As Double
		Dim mapY As Double
		Dim prevmapY As Double

		e.Graphics.Clear(Color.White)

		Dim ImportMapUtilsObject As New ImportMapUtils
		ImportMapUtilsObject.ScreenHeight = pnlMap.Height
		ImportMapUtilsObject.ScreenWidth = pnlMap.Width

		Dim centerXPos As Double = ImportHelper.ShapeObject.PWShapeHeader.PWShapeMinX + ((ImportHelper.ShapeObject.PWShapeHeader.PWShapeMaxX - ImportHelper.ShapeObject.PWShapeHeader.PWShapeMinX) / 2)
		Dim centerYPos As Double = ImportHelper.ShapeObject.PWShapeHeader.PWShapeMinY + ((ImportHelper.ShapeObject.PWShapeHeader.PWShapeMaxY - ImportHelper.ShapeObject.PWShapeHeader.PWShapeMinY) / 2)

		ImportMapUtilsObject.BuildGridWithCenterPos(centerXPos, centerYPos)
		' The minimum corner is converted into prevmapX/prevmapY so that both corners can be
		' passed to ZoomToExtents.
		ImportMapUtilsObject.ConvertGPSToMap(ImportHelper.ShapeObject.PWShapeHeader.PWShapeMinX, ImportHelper.ShapeObject.PWShapeHeader.PWShapeMinY, prevmapX, prevmapY)

		Dim mapX2 As Double
		Dim mapY2 As Double
		ImportMapUtilsObject.ConvertGPSToMap(ImportHelper.ShapeObject.PWShapeHeader.PWShapeMaxX, ImportHelper.ShapeObject.PWShapeHeader.PWShapeMaxY, mapX2, mapY2)

		ImportMapUtilsObject.ZoomToExtents(prevmapX, prevmapY, mapX2, mapY2)

		For p As Integer = 0 To ImportHelper.ShapeObject.PWShapePolygons.Count - 1
			For pp As Integer = 0 To ImportHelper.ShapeObject.PWShapePolygons(p).PWShapePoints.Count - 1
				ImportMapUtilsObject.ConvertGPSToMap(ImportHelper.ShapeObject.PWShapePolygons(p).PWShapePoints(pp).PWShapeX, ImportHelper.ShapeObject.PWShapePolygons(p).PWShapePoints(pp).PWShapeY, mapX, mapY)
				ImportMapUtilsObject.ConvertMapToScreen(mapX, mapY, screenX, screenY)

				' Skipping the first point stops a stray line from the previous polygon's last
				' point. No segment joins the last point back to the first, so a ring only looks
				' closed if its point list repeats its start.
				If pp <> 0 Then
					e.Graphics.DrawLine(Pens.Black, screenX, screenY, prevScreenX, prevScreenY)
				End If

				prevScreenY = screenY
				prevScreenX = screenX
			Next
		Next
	End Sub

	''' <summary>
	''' The data type is preset from the polygon count: one polygon selects Field Boundary (index
	''' 1), several select Zone Map (index 2), and none leaves the prompt selected.
	''' </summary>
	Private Sub PopulateDropDowns()
		drpCustomers.Items.Clear()
		drpFarms.Items.Clear()
		drpFields.Items.Clear()
		drpDataTypes.Items.Clear()

		drpCustomers.Items.Add("Please select a customer")
		For item As Integer = 0 To CustomerData.Customers.Count - 1
			drpCustomers.Items.Add(CustomerData.Customers(item).CompanyName)
		Next
		' The Clear above left no selection, so this assignment is a real change and the customer
		' handler runs, which cascades into the farm list.
		drpCustomers.SelectedIndex = SelectedCustomer + 1

		drpDataTypes.Items.Add("Please select a data type")
		drpDataTypes.Items.Add("Field Boundary")
		drpDataTypes.Items.Add("Zone Map")
		drpDataTypes.Items.Add("Isaria Yield Potential Map")
		If ImportHelper.ShapeObject.PWShapePolygons.Count = 1 Then
			drpDataTypes.SelectedIndex = 1
		ElseIf ImportHelper.ShapeObject.PWShapePolygons.Count > 1 Then
			drpDataTypes.SelectedIndex = 2
		Else
			drpDataTypes.SelectedIndex = 0
		End If
	End Sub

	''' <summary>
	''' Only SelectedField is reset here; callers set SelectedFarm first, and that value picks the
	''' row selected at the end.
	''' </summary>
	Private Sub PopulateFarmDropDown()
		SelectedField = -1
		drpFarms.Items.Clear()
		drpFields.Items.Clear()

		If SelectedCustomer <> -1 Then
			drpFarms.Items.Add("Please select a Farm")
			For item As Integer = 0 To CustomerData.Customers(SelectedCustomer).Farms.Count - 1
				drpFarms.Items.Add(CustomerData.Customers(SelectedCustomer).Farms(item).Name)
			Next
			' Setting the index runs the farm handler, which resets the field and rebuilds the
			' field list.
			drpFarms.SelectedIndex = SelectedFarm + 1
		End If
	End Sub

	Private Sub PopulateFieldDropDown()
		drpFields.Items.Clear()

		' Indexes CustomerData by SelectedCustomer, which is valid whenever a farm is selected,
		' because the farm list is only filled for a chosen customer.
		If SelectedFarm <> -1 Then
			drpFields.Items.Add("Please select a Field")
			For item As Integer = 0 To CustomerData.Customers(SelectedCustomer).Farms(SelectedFarm).Fields.Count - 1
				drpFields.Items.Add(CustomerData.Customers(SelectedCustomer).Farms(SelectedFarm).Fields(item).Name)
			Next
			drpFields.SelectedIndex = SelectedField + 1
		End If
	End Sub

	''' <summary>
	''' The customer's farms are refreshed through BBCoreWSHelper by Guid before the dropdown is
	''' rebuilt from CustomerData.
	''' </summary>
	Private Sub drpCustomers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpCustomers.SelectedIndexChanged
		SelectedCustomer = drpCustomers.SelectedIndex - 1

		If SelectedCustomer <> -1 Then
			BBCoreWSHelper.UpdateListOfFarmsFaster(CustomerData.Customers(SelectedCustomer).Guid)
		End If

		SelectedFarm = -1
		PopulateFarmDropDown()
	End Sub

	Private Sub drpFarms_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpFarms.SelectedIndexChanged
		SelectedFarm = drpFarms.SelectedIndex - 1
		If SelectedCustomer <> -1 And SelectedFarm <> -1 Then
			BBCoreWSHelper.UpdateListOfFieldsFaster(CustomerData.Customers(SelectedCustomer).Guid, CustomerData.Customers(SelectedCustomer).Farms(SelectedFarm).Guid)
		End If
		SelectedField = -1
		PopulateFieldDropDown()
	End Sub

	Private Sub drpFields_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpFields.SelectedIndexChanged
		SelectedField = drpFields.SelectedIndex - 1
	End Sub

	''' <summary>
	''' The column picker is shown only for the yield potential type (2) and is filled with the DBF
	''' field names.
	''' </summary>
	Private Sub drpDataTypes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpDataTypes.SelectedIndexChanged
		SelectedDataType = drpDataTypes.SelectedIndex - 1
		If SelectedDataType <> 2 Then
			lblColumn1.Visible = False
			drpColumn1.Visible = False
		End If
		If SelectedDataType = 2 Then
			lblColumn1.Visible = True
			drpColumn1.Visible = True
			drpColumn1.Items.Clear()
			For fld As Integer = 0 To ImportHelper.DBaseObject.DBFFieldCount - 1
				drpColumn1.Items.Add(ImportHelper.DBaseObject.DBFFields(fld).FieldName)
			Next
		End If
	End Sub

	Private Sub drpColumn1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpColumn1.SelectedIndexChanged
		SelectedColumn = drpColumn1.SelectedIndex
	End Sub

	''' <summary>
	''' Field, data type and, for boundaries, a non-empty polygon list are checked before any
	''' indexing. A chosen field implies that a customer and farm are chosen. All header ids are set
	''' to -1, and only the names come from CustomerData.
	''' </summary>
	Private Sub btnConvertAndUpload_Click(sender As Object, e As EventArgs) Handles btnConvertAndUpload.Click
		Dim NewFilename As String = ""
		Dim FolderAndFilename As String = ""

		If SelectedField = -1 Then
			MsgBox("Please select a field", MsgBoxStyle.OkOnly, "Problem")
			Return
		End If

		If SelectedDataType < 0 Then
			MsgBox("Please select a data type", MsgBoxStyle.OkOnly, "Problem")
			Return
		End If

		If SelectedDataType = 0 AndAlso ImportHelper.ShapeObject.PWShapePolygons.Count = 0 Then
			MsgBox("The shape file contains no polygons", MsgBoxStyle.OkOnly, "Problem")
			Return
		End If

		Dim PWXMLObject As New PWXML

		PWXMLObject.PWXMLHeader.CustomerId = -1
		PWXMLObject.PWXMLHeader.CustomerName = CustomerData.Customers(SelectedCustomer).CompanyName
		PWXMLObject.PWXMLHeader.FarmId = -1
		PWXMLObject.PWXMLHeader.FarmName = CustomerData.Customers(SelectedCustomer).Farms(SelectedFarm).Name
		PWXMLObject.PWXMLHeader.FieldId = -1
		PWXMLObject.PWXMLHeader.FieldName = CustomerData.Customers(SelectedCustomer).Farms(SelectedFarm).Fields(SelectedField).Name
		PWXMLObject.PWXMLHeader.PartFieldId = -1
		PWXMLObject.PWXMLHeader.PartFieldName = ""
		PWXMLObject.PWXMLHeader.OperatorId = -1
		PWXMLObject.PWXMLHeader.OperatorName = "From Shape File"
		PWXMLObject.PWXMLHeader.ImplementId = -1
		PWXMLObject.PWXMLHeader.ImplementName = ""
		PWXMLObject.PWXMLHeader.VehicleId = -1
		PWXMLObject.PWXMLHeader.VehicleName = ""
		PWXMLObject.PWXMLHeader.Units = 1
		PWXMLObject.PWXMLHeader.Country = 0

		' Start and end are both set to the current time, so the job has no duration.
		PWXMLObject.PWXMLHeader.StartOfJob = PWXMLObject.ConvertNowToISODateandTime()
		PWXMLObject.PWXMLHeader.EndOfJob = PWXMLObject.ConvertNowToISODateandTime()

		If SelectedDataType = 0 Then
			PWXMLObject.PWXMLHeader.OptypeId = 0
			PWXMLObject.PWXMLHeader.OpTypeName = "Boundary"

			' A boundary job uses only the first polygon, and any further polygons are ignored.
			' The area is rounded to one decimal, so 12.345 becomes 12.3.
			For item As Integer = 0 To ImportHelper.ShapeObject.PWShapePolygons(0).PWShapePoints.Count - 1
				PWXMLObject.AddPointToJob(ImportHelper.ShapeObject.PWShapePolygons(0).PWShapePoints(item).PWShapeX, ImportHelper.ShapeObject.PWShapePolygons(0).PWShapePoints(item).PWShapeY, 0, 0, 0, 0, 0, 0, "")
			Next
			PWXMLObject.PWXMLHeader.JobSizeHa = Math.Round(PWXMLObject.CalcAreaOfPolygon, 1)
		End If

		If SelectedDataType = 1 Then
			PWXMLObject.PWXMLHeader.OptypeId = 6
			PWXMLObject.PWXMLHeader.OpTypeName = "Zone Map"
			' Each shape polygon becomes its own zone polygon with its points in the same order;
			' no area is recorded for zone maps.
			Dim ZonePolyNumber As Short = 0
			For item As Integer = 0 To ImportHelper.ShapeObject.PWShapePolygons.Count - 1
				ZonePolyNumber = PWXMLObject.AddNewZonePolygon
				For pp As Integer = 0 To ImportHelper.ShapeObject.PWShapePolygons(item).PWShapePoints.Count - 1
					PWXMLObject.AddPointToZonePolygonAsLatLng(ZonePolyNumber, ImportHelper.ShapeObject.PWShapePolygons(item).PWShapePoints(pp).PWShapeX, ImportHelper.ShapeObject.PWShapePolygons(item).PWShapePoints(pp).PWShapeY)
				Next
			Next
			PWXMLObject.PWXMLHeader.JobSizeHa = 0
		End If

		If SelectedDataType = 2 Then
			PWXMLObject.PWXMLHeader.OptypeId = 7
			PWXMLObject.PWXMLHeader.OpTypeName = "VRT- YieldPotential"
			PWXMLObject.PWXMLPolyVRTRateColumnNames(0) = "YieldPotential"

			' The colour list and the number of colours are computed from the selected column
			' before any rate is coloured.
			ImportShapeHelper.BuildColorList()
			ImportShapeHelper.CalcNumberOfColors(SelectedColumn)

			Dim ZonePolyNumber As Short = 0
			Dim Rate As Double = 0
			Dim Colour As String = ""

			For item As Integer = 0 To ImportHelper.ShapeObject.PWShapePolygons.Count - 1
				ZonePolyNumber = PWXMLObject.AddShapeVRTPolygon
				Rate = Convert.ToDouble(ImportHelper.DBaseObject.DBFRecords(ZonePolyNumber).DBFRecordField(SelectedColumn))
				PWXMLObject.AddRateToShapeVRTPolygon(ZonePolyNumber, Rate, -1, -1, -1, -1, -1)
				Colour = ImportShapeHelper.GetColorForRate(Rate)
				PWXMLObject.PWXMLPolyVRTPolygons(ZonePolyNumber).Colour = Colour
				For pp As Integer = 0 To ImportHelper.ShapeObject.PWShapePolygons(item).PWShapePoints.Count - 1
					PWXMLObject.AddShapeVRTPoint(ZonePolyNumber, ImportHelper.ShapeObject.PWShapePolygons(item).PWShapePoints(pp).PWShapeX, ImportHelper.ShapeObject.PWShapePolygons(item).PWShapePoints(pp).PWShapeY)
				Next
			Next

			PWXMLObject.PWXMLHeader.JobSizeHa = 0
		End If

		' The temp file must stay on disk until the upload and inbox processing have finished, and
		' it is deleted only after that.
		NewFilename = PWXMLObject.CreateXMLFileNameOnly
		FolderAndFilename = FileHelper.TempFolder & NewFilename
		PWXMLObject.WriteXMLDataToDisk(FolderAndFilename, "converter program", True, "WT3")
		BBCoreWSHelper.UploadFileToInbox(FolderAndFilename, NewFilename)
		BBCoreWSHelper.ProcessInbox(True)
		FileHelper.DeleteFile(FolderAndFilename)
		MsgBox("Import complete. The file has been uploaded to your inbox in WebTrack 3")
		Me.Close()
	End Sub

	Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
		Me.Close()
	End Sub

	''' <summary>
	''' After the add-customer dialog, all selections are cleared and every dropdown is rebuilt.
	''' This also resets the data type to its default from the polygon count.
	''' </summary>
	Private Sub btnAddCustomer_Click(sender As Object, e As EventArgs) Handles btnAddCustomer.Click
		If frmAddCustomer.ShowDialog = DialogResult.OK Then
			frmMain.CustomerTree.ResetFarmFieldTree()
		End If
		frmAddCustomer.Dispose()
		SelectedCustomer = -1
		SelectedFarm = -1
		SelectedField = -1
		PopulateDropDowns()
	End Sub

	''' <summary>
	''' The customer is looked up again by its saved Guid after the dialog, rather than by list
	''' position, to update the tree for that customer.
	''' </summary>
	Private Sub btnAddFarm_Click(sender As Object, e As EventArgs) Handles btnAddFarm.Click
		If SelectedCustomer <> -1 Then
			Dim selectedCustomerGuid As String = CustomerData.Customers(SelectedCustomer).Guid
			frmAddFarm.SelectedCustomerGuid = selectedCustomerGuid
			If frmAddFarm.ShowDialog = DialogResult.OK Then
				Dim cust = CustomerData.GetCustomerFromGuid(selectedCustomerGuid)
				If SelectedCustomer <> -1 Then
					frmMain.CustomerTree.UpdateTreeForCustomer(cust)
					SelectedFarm = -1
					SelectedField = -1
					PopulateFarmDropDown()
				End If
			End If
			frmAddFarm.Dispose()
		End If
	End Sub

	''' <summary>
	''' On OK, only the field list is rebuilt; the customer and farm selections are kept.
	''' </summary>
	Private Sub btnAddField_Click(sender As Object, e As EventArgs) Handles btnAddField.Click
		If SelectedFarm <> -1 Then
			Dim selectedFarmGuid As String = CustomerData.Customers(SelectedCustomer).Farms(SelectedFarm).Guid
			Dim selectedCustomerGuid As String = CustomerData.Customers(SelectedCustomer).Guid
			If frmAddField.ShowDialog = DialogResult.OK Then
				Dim cust = CustomerData.GetCustomerFromGuid(selectedCustomerGuid)
				frmMain.CustomerTree.UpdateTreeForCustomer(cust)
				SelectedField = -1
				PopulateFieldDropDown()
			End If
			frmAddField.Dispose()
		End If
	End Sub
End Class
