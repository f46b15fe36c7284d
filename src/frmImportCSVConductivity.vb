' Lets the user attach a conductivity CSV to a customer, farm and field, map its columns, preview
' the points and upload the result as Patchwork XML. On load the CSV is read into the shared
' CSVData module, its header names fill five column lists, and a 23-column layout starting with
' "DATE" gets its columns preset. The customer, farm and field lists cascade: each starts with a
' prompt item, so a list index minus one is the position in CustomerData and -1 means nothing
' chosen. Choosing a customer refills farms and choosing a farm refills fields, because setting
' SelectedIndex in code raises the same change handlers. The Selected* fields hold that shared
' state, and the upload and the map read from it.
Imports Patchwork.Libraries.PWXML.Win32

Public Class frmImportCSVConductivity
  ''' <summary>
  ''' Customer, farm and field are positions in CustomerData lists, with -1 for none; the drop-downs
  ''' show them shifted by one because of the prompt item.
  ''' </summary>
  Public SelectedCustomer As Int16 = -1
  Public SelectedFarm As Int16 = -1
  Public SelectedField As Int16 = -1
  Public SelectedDataType As Int16
  Public SelectedFilename As String

  ''' <summary>
  ''' Zero-based CSV column positions, with -1 for none; they equal the column lists' SelectedIndex
  ''' directly because those lists have no prompt item.
  ''' </summary>
  Public SelectedLongitideColumn As Int16
  Public SelectedLatitudeColumn As Int16
  Public SelectedAltitudeColumn As Int16
  Public SelectedShallowColumn As Int16
  Public SelectedDeepColumn As Int16

  Public dialog As New ModalHelper(Me) With {.anchorScope = frmMain}

  Private Sub frmImportCSVConductivity_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    lblFilename.Text = ImportHelper.SelectedFilename

    PopulateDropDowns()
    ' The column lists are filled but have nothing selected yet, so every column starts as unset
    ' until CheckSOYLHeaders or the user picks one.
    SelectedLongitideColumn = -1
    SelectedLatitudeColumn = -1
    SelectedAltitudeColumn = -1
    SelectedShallowColumn = -1
    SelectedDeepColumn = -1

    CheckSOYLHeaders()

    dialog.UpdateSizeAndPosition()
  End Sub

  Private Sub PopulateDropDowns()
    drpCustomers.Items.Clear()
    drpFarms.Items.Clear()
    drpFields.Items.Clear()

    drpCustomers.Items.Add("Please select a customer")
    For CustomerLoop As Integer = 0 To (CustomerData.Customers.Count - 1)
      drpCustomers.Items.Add(CustomerData.Customers(CustomerLoop).CompanyName)
    Next
    ' Assigning the index raises drpCustomers_SelectedIndexChanged, which builds the farm list;
    ' for example, SelectedCustomer -1 selects item 0, the prompt.
    drpCustomers.SelectedIndex = SelectedCustomer + 1

    ' This must run before PopulateCSVDropdowns, which reads CSVData.CSVHeaderRow.
    ReadCSVHeaderNames()
    PopulateCSVDropdowns()
  End Sub

  ''' <summary>
  ''' Reads the file named by this form's public SelectedFilename field, so the caller sets it
  ''' before the form loads; PopulateDropDowns ignores the returned value.
  ''' </summary>
  Private Function ReadCSVHeaderNames()

    Return CSVData.ImportCSVData(SelectedFilename)

  End Function

  Private Sub PopulateCSVDropdowns()
    drpLongitude.Items.Clear()
    drpLatitude.Items.Clear()
    drpAltitude.Items.Clear()
    drpShallow.Items.Clear()
    drpDeep.Items.Clear()

    ' Every header goes into all five lists in the same order, so a list index is also a column
    ' index in each row's Values.
    For HeaderCounter As Integer = 0 To CSVData.CSVHeaderRow.Header.Count - 1
      drpLongitude.Items.Add(CSVData.CSVHeaderRow.Header(HeaderCounter))
      drpLatitude.Items.Add(CSVData.CSVHeaderRow.Header(HeaderCounter))
      drpAltitude.Items.Add(CSVData.CSVHeaderRow.Header(HeaderCounter))
      drpShallow.Items.Add(CSVData.CSVHeaderRow.Header(HeaderCounter))
      drpDeep.Items.Add(CSVData.CSVHeaderRow.Header(HeaderCounter))
    Next

  End Sub

  Private Sub CheckSOYLHeaders()

    ' This header shape is treated as a known layout, and fixed columns 3, 4, 5, 12 and 14 are
    ' chosen; setting SelectedIndex also raises the column handlers, which store the same numbers.
    If CSVData.CSVHeaderRow.Header.Count = 23 And CSVData.CSVHeaderRow.Header(0) = "DATE" Then
      SelectedLongitideColumn = 3
      SelectedLatitudeColumn = 4
      SelectedAltitudeColumn = 5
      SelectedShallowColumn = 12
      SelectedDeepColumn = 14

      drpLongitude.SelectedIndex = 3
      drpLatitude.SelectedIndex = 4
      drpAltitude.SelectedIndex = 5
      drpShallow.SelectedIndex = 12
      drpDeep.SelectedIndex = 14

    End If

  End Sub

  Private Sub PopulateFarmDropDown()
    ' A new farm list means any field chosen under the old farm no longer applies.
    SelectedField = -1

    drpFarms.Items.Clear()
    drpFields.Items.Clear()

    If SelectedCustomer <> -1 Then
      drpFarms.Items.Add("Please select a Farm")
      For FarmLoop As Integer = 0 To (CustomerData.Customers(SelectedCustomer).Farms.Count - 1)
        drpFarms.Items.Add(CustomerData.Customers(SelectedCustomer).Farms(FarmLoop).Name)
      Next

      ' Raises drpFarms_SelectedIndexChanged, which builds the field list; with no customer
      ' chosen, both lists stay empty.
      drpFarms.SelectedIndex = SelectedFarm + 1
    End If

  End Sub

  Private Sub PopulateFieldDropDown()
    drpFields.Items.Clear()

    ' Relies on SelectedCustomer being valid whenever a farm is chosen, which the cascade keeps
    ' true.
    If SelectedFarm <> -1 Then
      drpFields.Items.Add("Please select a Field")
      For FieldLoop As Integer = 0 To (CustomerData.Customers(SelectedCustomer).Farms(SelectedFarm).Fields.Count - 1)
        drpFields.Items.Add(CustomerData.Customers(SelectedCustomer).Farms(SelectedFarm).Fields(FieldLoop).Name)
      Next

      drpFields.SelectedIndex = SelectedField + 1
    End If

  End Sub

  Private Sub drpCustomers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpCustomers.SelectedIndexChanged
    ' Compared below so that choosing the same customer again keeps its farm selection.
    Dim PreviousCustomer As Int16 = SelectedCustomer
    SelectedCustomer = drpCustomers.SelectedIndex - 1

    ' A farm index picked under another customer does not apply to this one.
    If SelectedCustomer <> PreviousCustomer Then
      SelectedFarm = -1
    End If

    If SelectedCustomer <> -1 Then
      ' Prepopulate the farm list so it displays instantly
      Call BBCoreWSHelper.UpdateListOfFarmsFaster(CustomerData.Customers(SelectedCustomer).Guid)
    End If

    PopulateFarmDropDown()

  End Sub

  Private Sub drpFarms_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpFarms.SelectedIndexChanged
    ' The prompt item gives -1, which leaves the field list empty in PopulateFieldDropDown.
    SelectedFarm = drpFarms.SelectedIndex - 1

    If SelectedCustomer <> -1 And SelectedFarm <> -1 Then
      ' Prepopulate the field list so it displays instantly
      Call BBCoreWSHelper.UpdateListOfFieldsFaster(CustomerData.Customers(SelectedCustomer).Guid, CustomerData.Customers(SelectedCustomer).Farms(SelectedFarm).Guid)
    End If

    PopulateFieldDropDown()

  End Sub

  Private Sub drpFields_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpFields.SelectedIndexChanged
    ' Selecting the prompt gives -1, which blocks the upload below.
    SelectedField = drpFields.SelectedIndex - 1

  End Sub

  Private Sub btnConvertAndUpload_Click(sender As Object, e As EventArgs) Handles btnConvertAndUpload.Click

    Dim DestinationFilename As String = ""
    Dim DestinationPath As String = ""

    ' Only the field is checked, because the cascade can give a field only after a farm and a
    ' customer are chosen.
    If SelectedField = -1 Then
      ' Make sure they have selected a field
      MsgBox("Please select a field", MsgBoxStyle.OkOnly, "Problem")
      Exit Sub
    End If

    ' Convert to Patchwork XML

    Dim NewPWXML As PWXML = CSVData.ConvertCSVDataToPointDataConductivityPwxml(SelectedLongitideColumn, SelectedLatitudeColumn, SelectedShallowColumn, SelectedDeepColumn, SelectedAltitudeColumn)

    ' Populate the customer fields
    NewPWXML.PWXMLHeader.CustomerId = -1
    ' Only names are sent; every id in the header is set to -1.
    NewPWXML.PWXMLHeader.CustomerName = CustomerData.Customers(SelectedCustomer).CompanyName

    NewPWXML.PWXMLHeader.FarmId = -1
    NewPWXML.PWXMLHeader.FarmName = CustomerData.Customers(SelectedCustomer).Farms(SelectedFarm).Name

    NewPWXML.PWXMLHeader.FieldId = -1
    NewPWXML.PWXMLHeader.FieldName = CustomerData.Customers(SelectedCustomer).Farms(SelectedFarm).Fields(SelectedField).Name

    NewPWXML.PWXMLHeader.PartFieldId = -1
    NewPWXML.PWXMLHeader.PartFieldName = ""

    ' Generate the XML filename
    DestinationFilename = NewPWXML.CreateXMLFileNameOnly()

    ' Write XML to disk
    DestinationPath = FileHelper.TempFolder & DestinationFilename
    ' The file goes to the temp folder first because the upload works from a file path; it is
    ' deleted only after both web calls return.
    NewPWXML.WriteXMLDataToDisk(DestinationPath, "converter program", True, "WT3")

    ' Upload XML to inbox
    BBCoreWSHelper.UploadFileToInbox(DestinationPath, DestinationFilename)

    ' Process inbox
    BBCoreWSHelper.ProcessInbox(True)

    ' Remove temp file
    FileHelper.DeleteFile(DestinationPath)
    MsgBox("Import complete. The file has been uploaded to your inbox in WebTrack 3")
    Me.Close()
  End Sub

  Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
    Me.Close()
  End Sub

  Private Sub btnAddCustomer_Click(sender As Object, e As EventArgs) Handles btnAddCustomer.Click
    ' ShowDialog on the default instance, then Dispose, means the next use of frmAddCustomer
    ' starts with a fresh form.
    If frmAddCustomer.ShowDialog() = Windows.Forms.DialogResult.OK Then
      ' Refresh the tree to show the new customer
      frmMain.CustomerTree.ResetFarmFieldTree()
    Else
      ' Don't refresh the tree
    End If
    frmAddCustomer.Dispose()

    ' Need to reset the selected customer, farm and field
    SelectedCustomer = -1
    ' PopulateDropDowns rebuilds every list, including reading the CSV again and refilling the
    ' column lists.
    SelectedFarm = -1
    SelectedField = -1

    ' Reload the dropdowns
    PopulateDropDowns()
  End Sub

  Private Sub btnAddFarm_Click(sender As Object, e As EventArgs) Handles btnAddFarm.Click
    ' Add a new farm

    If SelectedCustomer <> -1 Then
      Dim TempCustomerGuid As String
      ' The GUID is kept so that the customer can be found again after the dialog, instead of
      ' relying on the list position.
      TempCustomerGuid = CustomerData.Customers(SelectedCustomer).Guid

      ' Show the add farm form
      frmAddFarm.SelectedCustomerGuid = TempCustomerGuid
      If frmAddFarm.ShowDialog() = Windows.Forms.DialogResult.OK Then
        ' Update the tree for this customer

        Dim UpdatedCustomer As Customer
        ' The refreshed customer object is fetched by GUID so that the main tree shows the new
        ' farm.
        UpdatedCustomer = CustomerData.GetCustomerFromGuid(TempCustomerGuid)

        frmMain.CustomerTree.UpdateTreeForCustomer(UpdatedCustomer)

        ' Need to reset the selected farm and clear the selected field
        SelectedFarm = -1
        SelectedField = -1

        ' With SelectedFarm reset, the rebuilt farm list selects its prompt item.
        PopulateFarmDropDown()
      Else
        ' Don't refresh the tree
      End If

      frmAddFarm.Dispose()

    End If

  End Sub

  Private Sub btnAddField_Click(sender As Object, e As EventArgs) Handles btnAddField.Click
    ' Add a field

    If SelectedFarm <> -1 Then
      Dim TempFarmGuid As String
      Dim TempCustomerGuid As String

      ' Both GUIDs are read before the dialog so that the customer can be looked up again
      ' afterwards.
      TempFarmGuid = CustomerData.Customers(SelectedCustomer).Farms(SelectedFarm).Guid
      TempCustomerGuid = CustomerData.Customers(SelectedCustomer).Guid

      ' Show the add field form
      If frmAddField.ShowDialog() = Windows.Forms.DialogResult.OK Then
        ' Update the tree for this customer

        Dim UpdatedCustomer As Customer
        UpdatedCustomer = CustomerData.GetCustomerFromGuid(TempCustomerGuid)

        frmMain.CustomerTree.UpdateTreeForCustomer(UpdatedCustomer)

        ' Need to reset the selected field
        SelectedField = -1

        ' Rebuilds the field list under the current farm with the prompt item selected.
        PopulateFieldDropDown()
      Else
        ' Don't refresh the tree
      End If

      frmAddField.Dispose()

    End If
  End Sub

  Private Sub btnUpdatePreview_Click(sender As Object, e As EventArgs) Handles btnUpdatePreview.Click
    ' Check all columns have been selected

    If SelectedLongitideColumn = -1 Or SelectedLatitudeColumn = -1 Or SelectedAltitudeColumn = -1 Or SelectedShallowColumn = -1 Or SelectedDeepColumn = -1 Then
      MsgBox("Please select the correct columns before continuing")
      Exit Sub
    End If

    DrawMap()

  End Sub

  Private Sub DrawMap()
    ' The drawing itself happens in pnlMap_Paint, so the panel only needs to be marked for
    ' repainting.
    pnlMap.Invalidate()
  End Sub

  ''' <summary>
  ''' Windows raises Paint on every repaint as well as after Update Preview, so the same column
  ''' check is repeated here.
  ''' </summary>
  Private Sub pnlMap_Paint(sender As Object, e As PaintEventArgs) Handles pnlMap.Paint
    ' Clear the panel (need to do this otherwise the recorded route remains on top)
    e.Graphics.Clear(Color.White)

    ' Work out the gps extents of the points
    If Not (SelectedLongitideColumn = -1 Or SelectedLatitudeColumn = -1 Or SelectedAltitudeColumn = -1 Or SelectedShallowColumn = -1 Or SelectedDeepColumn = -1) Then
      Dim MinX, MinY, MaxX, MaxY As Object
      Dim X As Double, Y As Double
      Dim FirstPoint As Boolean

      FirstPoint = True
      ' The first pass finds the bounding box of all rows; the first row seeds the minimum and
      ' maximum values.
      For CSVDataLoop As Integer = 0 To CSVData.hf.Count - 1
        X = CSVData.hf(CSVDataLoop).Values(SelectedLongitideColumn)
        Y = CSVData.hf(CSVDataLoop).Values(SelectedLatitudeColumn)

        If FirstPoint = True Then
          MinX = X
          MaxX = X
          MinY = Y
          MaxY = Y
          FirstPoint = False
        Else
          MinX = System.Math.Min(X, MinX)
          MaxX = System.Math.Max(X, MaxX)
          MinY = System.Math.Min(Y, MinY)
          MaxY = System.Math.Max(Y, MaxY)
        End If
      Next

      ' Work out the centre of the gps points, build the map grid around it and zoom to the points extents
      Dim CentreX As Double, CentreY As Double

      Dim MyImportMapUtils = New ImportMapUtils
      MyImportMapUtils.ScreenHeight = pnlMap.Height
      MyImportMapUtils.ScreenWidth = pnlMap.Width

      ' The centre is the midpoint of the box; for example, longitudes from -1.2 to -1.0 give -1.2
      ' + 0.2 / 2 = -1.1.
      CentreX = MinX + (MaxX - MinX) / 2
      CentreY = MinY + (MaxY - MinY) / 2

      ' The grid must be built around the centre before any ConvertGPSToMap call, because both
      ' corners and points are projected with it.
      MyImportMapUtils.BuildGridWithCenterPos(CentreX, CentreY)

      Dim XMin As Double, YMin As Double
      Dim XMax As Double, YMax As Double

      MyImportMapUtils.ConvertGPSToMap(MinX, MinY, XMin, YMin)
      MyImportMapUtils.ConvertGPSToMap(MaxX, MaxY, XMax, YMax)

      ' The two projected corners set the zoom so that every point fits the panel, whose size was
      ' given above.
      MyImportMapUtils.ZoomToExtents(XMin, YMin, XMax, YMax)

      ' Loop through all points and draw them onto the map
      Dim XIn As Double, YIn As Double
      Dim XOut As Double, YOut As Double
      Dim XIntOut As Integer, YIntOut As Integer
      Dim BlobRect As Rectangle

      ' The second pass projects each row from GPS to map to screen pixels using the grid and zoom
      ' set above.
      For CSVDataLoop As Integer = 0 To CSVData.hf.Count - 1
        XIn = CSVData.hf(CSVDataLoop).Values(SelectedLongitideColumn)
        YIn = CSVData.hf(CSVDataLoop).Values(SelectedLatitudeColumn)

        MyImportMapUtils.ConvertGPSToMap(XIn, YIn, XOut, YOut)
        MyImportMapUtils.ConvertMapToScreen(XOut, YOut, XIntOut, YIntOut)

        ' Draw point       
        BlobRect.X = XIntOut - 2
        BlobRect.Y = YIntOut - 2
        BlobRect.Height = 4
        BlobRect.Width = 4

        e.Graphics.DrawEllipse(Pens.Black, BlobRect)
      Next
    End If
  End Sub

  Private Sub drpLongitude_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpLongitude.SelectedIndexChanged
    ' No prompt item is in these lists, so the index is stored as the column with no offset.
    SelectedLongitideColumn = drpLongitude.SelectedIndex
  End Sub

  Private Sub drpLatitude_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpLatitude.SelectedIndexChanged
    SelectedLatitudeColumn = drpLatitude.SelectedIndex
  End Sub

  Private Sub drpAltitude_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpAltitude.SelectedIndexChanged
    SelectedAltitudeColumn = drpAltitude.SelectedIndex
  End Sub

  Private Sub drpShallow_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpShallow.SelectedIndexChanged
    SelectedShallowColumn = drpShallow.SelectedIndex
  End Sub

  Private Sub drpDeep_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drpDeep.SelectedIndexChanged
    SelectedDeepColumn = drpDeep.SelectedIndex
  End Sub

End Class
