' Renders farm report maps to PNG files in the temp folder by drawing field overlays on a
' MapFarmReport control, capturing the control as an image and writing text labels over it. Each
' builder clears the control's overlays, adds one overlay per field record, zooms to the combined
' extents, copies the control into a bitmap with DrawToBitmap, then draws labels at sample or
' field positions projected from latitude/longitude into control pixels. The nutrient and
' combined-application builders share the Shared bitmap NutrientMapBmp: the public entry point
' allocates it, calls the private per-map builders, and disposes it afterwards, so those private
' builders only work inside that bracket. A nutrient code string ("P", "K", "Mg" or "pH") picks
' which record member is mapped and which value is labelled, and it becomes part of the output
' filename.
Imports GMap.NET


Public Class FarmMapBuilder

   ''' <summary>
   ''' One bitmap is reused for every map made in a single entry-point call. DrawToBitmap repaints
   ''' the full rectangle each time, so the previous map's image and labels are overwritten before
   ''' new labels are drawn.
   ''' </summary>
   Private Shared NutrientMapBmp As Bitmap = Nothing

   ''' <summary>
   ''' Writes one PNG per enabled nutrient flag, in the order P, K, Mg, pH. Each PNG replaces any
   ''' earlier farmnutrient_&lt;code&gt;.png file in the temp folder.
   ''' </summary>
   Public Shared Sub BuildNutrientFarmMaps(ByVal mapDisplay As MapFarmReport, ByVal summaryRecords() As BlackBoxCore.ReportingWS.FarmPKReportDTO, ByVal template As FarmReportTemplate)
      ' Must be allocated before the per-nutrient calls, which draw into it. It is sized to the
      ' map control so the capture rectangle in BuildNutrientMap covers it exactly.
      NutrientMapBmp = New Bitmap(mapDisplay.Map.Width, mapDisplay.Map.Height)
      If template.NutrientP Then BuildNutrientMap(mapDisplay, summaryRecords, "P", template)
      If template.NutrientK Then BuildNutrientMap(mapDisplay, summaryRecords, "K", template)
      If template.NutrientMg Then BuildNutrientMap(mapDisplay, summaryRecords, "Mg", template)
      If template.NutrientpH Then BuildNutrientMap(mapDisplay, summaryRecords, "pH", template)
      ' After this line the field still refers to the disposed bitmap until the next entry point
      ' assigns a new one.
      NutrientMapBmp.Dispose()

   End Sub

   ''' <summary>
   ''' Builds one nutrient contour map for every field, then captures it and labels it into
   ''' NutrientMapBmp.
   ''' </summary>
   Private Shared Sub BuildNutrientMap(ByVal mapDisplay As MapFarmReport, ByVal summaryRecords() As BlackBoxCore.ReportingWS.FarmPKReportDTO, ByVal nutrient As String, ByVal template As FarmReportTemplate)

      ' Clearing first removes the previous nutrient's contours, so the extents used for zooming
      ' cover only this nutrient's overlays.
      mapDisplay.ClearAllOverlays()
      Dim fieldNames As New List(Of FarmMapBuilderFieldNames)
      For Each summaryRecord In summaryRecords
         Dim fieldNamePositionData As New FarmMapBuilderFieldNames
         fieldNamePositionData.FieldName = summaryRecord.FieldName

         ' AddContourMap returns the extents of the overlay it loaded. These extents are stored as
         ' the anchor for the field-name label. Only the branch whose code equals the nutrient
         ' argument runs.
         If nutrient = "P" Then fieldNamePositionData.MapExtents = mapDisplay.AddContourMap(summaryRecord.P.Nutrient.Filename)
         If nutrient = "K" Then fieldNamePositionData.MapExtents = mapDisplay.AddContourMap(summaryRecord.K.Nutrient.Filename)
         If nutrient = "Mg" Then fieldNamePositionData.MapExtents = mapDisplay.AddContourMap(summaryRecord.Mg.Nutrient.Filename)
         If nutrient = "pH" Then fieldNamePositionData.MapExtents = mapDisplay.AddContourMap(summaryRecord.pH.Nutrient.Filename)

         fieldNames.Add(fieldNamePositionData)

      Next

      ' Zooming to the union of all overlays fits every field in view. Labels are positioned with
      ' FromLatLngToLocal, which depends on the current view, so they have to be drawn after this
      ' zoom.
      mapDisplay.ZoomToExtents(mapDisplay.getExtents)
      mapDisplay.Map.DrawToBitmap(NutrientMapBmp, New Rectangle(0, 0, mapDisplay.Map.Width, mapDisplay.Map.Height))
      Dim gr As Graphics = Graphics.FromImage(NutrientMapBmp)
      ' False passed here means only names are drawn, without the hectare line.
      If template.DisplayFieldNamesOnMaps Then DrawFieldNames(gr, mapDisplay, fieldNames, False)
      If template.DisplayPPMOnMaps Then DrawPPMOnMap(gr, mapDisplay, summaryRecords, nutrient)
      If template.DisplayIndexOnMaps Then DrawIndexOnMap(gr, mapDisplay, summaryRecords, nutrient)
      ' Example: nutrient "Mg" saves to TempFolder & "farmnutrient_Mg.png".
      NutrientMapBmp.Save(FileHelper.TempFolder & "farmnutrient_" & nutrient & ".png")
      gr.Dispose()

   End Sub

   ''' <summary>
   ''' Variant of BuildNutrientFarmMaps for pH-only report records. At most one map is produced, and
   ''' only when template.NutrientpH is set.
   ''' </summary>
   Public Shared Sub BuildpHOnlyFarmMaps(ByVal mapDisplay As MapFarmReport, ByVal summaryRecords() As BlackBoxCore.ReportingWS.FarmpHReportDTO, ByVal template As FarmReportpHOnlyTemplate)
      NutrientMapBmp = New Bitmap(mapDisplay.Map.Width, mapDisplay.Map.Height)
      If template.NutrientpH Then BuildNutrientMappHOnly(mapDisplay, summaryRecords, "pH", template)
      NutrientMapBmp.Dispose()
   End Sub

   ''' <summary>
   ''' Follows the same clear, add, zoom, capture, label and save order as BuildNutrientMap, but
   ''' maps only pH contours. It writes the same farmnutrient_pH.png name as the full nutrient
   ''' report.
   ''' </summary>
   Private Shared Sub BuildNutrientMappHOnly(ByVal mapDisplay As MapFarmReport, ByVal summaryRecords() As BlackBoxCore.ReportingWS.FarmpHReportDTO, ByVal nutrient As String, ByVal template As FarmReportpHOnlyTemplate)

      mapDisplay.ClearAllOverlays()
      Dim fieldNames As New List(Of FarmMapBuilderFieldNames)
      For Each summaryRecord In summaryRecords
         Dim fieldNamePositionData As New FarmMapBuilderFieldNames
         fieldNamePositionData.FieldName = summaryRecord.FieldName


         If nutrient = "pH" Then fieldNamePositionData.MapExtents = mapDisplay.AddContourMap(summaryRecord.pH.Nutrient.Filename)

         fieldNames.Add(fieldNamePositionData)

      Next

      mapDisplay.ZoomToExtents(mapDisplay.getExtents)
      mapDisplay.Map.DrawToBitmap(NutrientMapBmp, New Rectangle(0, 0, mapDisplay.Map.Width, mapDisplay.Map.Height))
      Dim gr As Graphics = Graphics.FromImage(NutrientMapBmp)
      If template.DisplayFieldNamesOnMaps Then DrawFieldNames(gr, mapDisplay, fieldNames, False)
      ' pH values are labelled under DisplaypHOnMaps. This template has no PPM or index options.
      If template.DisplaypHOnMaps Then DrawpHOnMap(gr, mapDisplay, summaryRecords, nutrient)

      NutrientMapBmp.Save(FileHelper.TempFolder & "farmnutrient_" & nutrient & ".png")
      gr.Dispose()

   End Sub

   ''' <summary>
   ''' Projects each sample's latitude and longitude into pixel coordinates of the current map view
   ''' and draws the pH result centred at that point. The text is size 9, black. PointLatLng takes
   ''' latitude first.
   ''' </summary>
   Private Shared Sub DrawpHOnMap(ByRef gr As Graphics, ByVal mapDisplay As MapFarmReport, ByVal summaryRecords() As ReportingWS.FarmpHReportDTO, ByVal nutrient As String)
      For Each reportrecord In summaryRecords
         For Each sample In reportrecord.Samples
            Dim gp As GMap.NET.GPoint = mapDisplay.Map.FromLatLngToLocal(New GMap.NET.PointLatLng(sample.Latitude, sample.Longitude))
            If nutrient = "pH" Then ReportHelper.DrawCenterText(gr, CStr(sample.pHResult), 9, CInt(gp.X), CInt(gp.Y), False, Color.Black)
         Next
      Next
   End Sub

   ''' <summary>
   ''' Each label is centred on the middle of the field's stored extents, with CenterY passed as
   ''' latitude and CenterX as longitude. When displayFieldSize is set, a second line is drawn 12
   ''' pixels lower: a size of 3.456 gives "3.46Ha".
   ''' </summary>
   Private Shared Sub DrawFieldNames(ByRef gr As Graphics, ByVal mapDisplay As MapFarmReport, ByVal fieldnames As List(Of FarmMapBuilderFieldNames), displayFieldSize As Boolean)
      For Each fieldname In fieldnames
         Dim gp As GMap.NET.GPoint = mapDisplay.Map.FromLatLngToLocal(New GMap.NET.PointLatLng(fieldname.MapExtents.CenterY, fieldname.MapExtents.CenterX))
         ReportHelper.DrawCenterText(gr, fieldname.FieldName, 9, CInt(gp.X), CInt(gp.Y), False, Color.Black)
         If displayFieldSize = True Then ReportHelper.DrawCenterText(gr, fieldname.FieldSize.ToString("0.00") & "Ha", 9, CInt(gp.X), CInt(gp.Y + 12), False, Color.Black)
      Next
   End Sub

   ''' <summary>
   ''' Draws the raw laboratory result of the selected nutrient at each sample point across all
   ''' records. CStr converts the value with the current culture's formatting.
   ''' </summary>
   Private Shared Sub DrawPPMOnMap(ByRef gr As Graphics, ByVal mapDisplay As MapFarmReport, ByVal summaryRecords() As ReportingWS.FarmPKReportDTO, ByVal nutrient As String)
      For Each reportrecord In summaryRecords
         For Each sample In reportrecord.Samples
            Dim gp As GMap.NET.GPoint = mapDisplay.Map.FromLatLngToLocal(New GMap.NET.PointLatLng(sample.Latitude, sample.Longitude))
            If nutrient = "P" Then ReportHelper.DrawCenterText(gr, CStr(sample.PResult), 9, CInt(gp.X), CInt(gp.Y), False, Color.Black)
            If nutrient = "K" Then ReportHelper.DrawCenterText(gr, CStr(sample.KResult), 9, CInt(gp.X), CInt(gp.Y), False, Color.Black)
            If nutrient = "Mg" Then ReportHelper.DrawCenterText(gr, CStr(sample.MgResult), 9, CInt(gp.X), CInt(gp.Y), False, Color.Black)
            If nutrient = "pH" Then ReportHelper.DrawCenterText(gr, CStr(sample.pHResult), 9, CInt(gp.X), CInt(gp.Y), False, Color.Black)
         Next

      Next
   End Sub

   ''' <summary>
   ''' For P, K and Mg the drawn text is the sample's index passed through
   ''' FarmReportBuilder.CalculateIndexString. For pH the raw pH result is drawn instead. When both
   ''' PPM and index display are enabled, both texts land on the same pixel.
   ''' </summary>
   Private Shared Sub DrawIndexOnMap(ByRef gr As Graphics, ByVal mapDisplay As MapFarmReport, ByVal summaryRecords() As ReportingWS.FarmPKReportDTO, ByVal nutrient As String)
      For Each reportrecord In summaryRecords
         For Each sample In reportrecord.Samples
            Dim gp As GMap.NET.GPoint = mapDisplay.Map.FromLatLngToLocal(New GMap.NET.PointLatLng(sample.Latitude, sample.Longitude))
            If nutrient = "P" Then ReportHelper.DrawCenterText(gr, FarmReportBuilder.CalculateIndexString(sample.PIndex), 9, CInt(gp.X), CInt(gp.Y), False, Color.Black)
            If nutrient = "K" Then ReportHelper.DrawCenterText(gr, FarmReportBuilder.CalculateIndexString(sample.KIndex), 9, CInt(gp.X), CInt(gp.Y), False, Color.Black)
            If nutrient = "Mg" Then ReportHelper.DrawCenterText(gr, FarmReportBuilder.CalculateIndexString(sample.MgIndex), 9, CInt(gp.X), CInt(gp.Y), False, Color.Black)
            If nutrient = "pH" Then ReportHelper.DrawCenterText(gr, CStr(sample.pHResult), 9, CInt(gp.X), CInt(gp.Y), False, Color.Black)
         Next
      Next
   End Sub

   ''' <summary>
   ''' Draws the boundary of every field with name and size labels into its own local bitmap, not
   ''' the shared one, and saves it as boundary.png.
   ''' </summary>
   Public Shared Sub BuildFarmBoundaryMap(ByVal mapDisplay As MapFarmReport, ByVal summaryRecords() As BlackBoxCore.ReportingWS.FarmPKReportDTO)

      Dim bmp As New Bitmap(mapDisplay.Map.Width, mapDisplay.Map.Height)
      mapDisplay.ClearAllOverlays()
      Dim fieldNames As New List(Of FarmMapBuilderFieldNames)
      For Each summaryRecord In summaryRecords
         Dim fieldNamePositionData As New FarmMapBuilderFieldNames
         fieldNamePositionData.FieldName = summaryRecord.FieldName
         ' Field size is kept only here, for the hectare label drawn by DrawFieldNames.
         fieldNamePositionData.FieldSize = CSng(summaryRecord.FieldSize)
         ' The extents returned by AddBoundaryMap anchor the field label.
         fieldNamePositionData.MapExtents = mapDisplay.AddBoundaryMap(summaryRecord.FieldBoundaryFilename, False)
         fieldNames.Add(fieldNamePositionData)

      Next

      mapDisplay.ZoomToExtents(mapDisplay.getExtents)
      mapDisplay.Map.DrawToBitmap(bmp, New Rectangle(0, 0, mapDisplay.Map.Width, mapDisplay.Map.Height))
      Dim gr As Graphics = Graphics.FromImage(bmp)
      DrawFieldNames(gr, mapDisplay, fieldNames, True)
      ' Both boundary builders write the same boundary.png, so whichever runs later replaces the
      ' file.
      bmp.Save(FileHelper.TempFolder & "boundary.png")
      gr.Dispose()
      ' This bitmap is local, so it is disposed here, unlike the shared nutrient bitmap.
      bmp.Dispose()

   End Sub

   ''' <summary>
   ''' Same as BuildFarmBoundaryMap but reads pH-only report records.
   ''' </summary>
   Public Shared Sub BuildFarmBoundaryMappHOnly(ByVal mapDisplay As MapFarmReport, ByVal summaryRecords() As BlackBoxCore.ReportingWS.FarmpHReportDTO)
      Dim bmp As New Bitmap(mapDisplay.Map.Width, mapDisplay.Map.Height)
      mapDisplay.ClearAllOverlays()
      Dim fieldNames As New List(Of FarmMapBuilderFieldNames)
      For Each summaryRecord In summaryRecords
         Dim fieldNamePositionData As New FarmMapBuilderFieldNames
         fieldNamePositionData.FieldName = summaryRecord.FieldName
         fieldNamePositionData.FieldSize = CSng(summaryRecord.FieldSize)
         fieldNamePositionData.MapExtents = mapDisplay.AddBoundaryMap(summaryRecord.FieldBoundaryFilename, False)
         fieldNames.Add(fieldNamePositionData)
      Next
      mapDisplay.ZoomToExtents(mapDisplay.getExtents)
      mapDisplay.Map.DrawToBitmap(bmp, New Rectangle(0, 0, mapDisplay.Map.Width, mapDisplay.Map.Height))
      Dim gr As Graphics = Graphics.FromImage(bmp)
      DrawFieldNames(gr, mapDisplay, fieldNames, True)
      bmp.Save(FileHelper.TempFolder & "boundary.png")
      gr.Dispose()
      bmp.Dispose()
   End Sub

   ''' <summary>
   ''' Produces one PNG for each enabled product and year pair. For example, ProductK with Year2 and
   ''' Year4 set gives combinedvrt_K_2.png and combinedvrt_K_4.png. Lime maps are passed the
   ''' nutrient code "pH", so they label pH values and use "pH" in the filename.
   ''' </summary>
   Public Shared Sub BuildCombinedApplicationFarmMaps(ByVal mapDisplay As MapFarmReport, ByVal summaryRecords() As BlackBoxCore.ReportingWS.FarmPKReportDTO, ByVal template As FarmReportTemplate)
      NutrientMapBmp = New Bitmap(mapDisplay.Map.Width, mapDisplay.Map.Height)
      If template.ProductP Then
         If template.Year1 Then BuildCombinedApplicationMap(mapDisplay, summaryRecords, "P", template, 1)
         If template.Year2 Then BuildCombinedApplicationMap(mapDisplay, summaryRecords, "P", template, 2)
         If template.Year3 Then BuildCombinedApplicationMap(mapDisplay, summaryRecords, "P", template, 3)
         If template.Year4 Then BuildCombinedApplicationMap(mapDisplay, summaryRecords, "P", template, 4)
      End If
      If template.ProductK Then
         If template.Year1 Then BuildCombinedApplicationMap(mapDisplay, summaryRecords, "K", template, 1)
         If template.Year2 Then BuildCombinedApplicationMap(mapDisplay, summaryRecords, "K", template, 2)
         If template.Year3 Then BuildCombinedApplicationMap(mapDisplay, summaryRecords, "K", template, 3)
         If template.Year4 Then BuildCombinedApplicationMap(mapDisplay, summaryRecords, "K", template, 4)
      End If
      If template.ProductMg Then
         If template.Year1 Then BuildCombinedApplicationMap(mapDisplay, summaryRecords, "Mg", template, 1)
         If template.Year2 Then BuildCombinedApplicationMap(mapDisplay, summaryRecords, "Mg", template, 2)
         If template.Year3 Then BuildCombinedApplicationMap(mapDisplay, summaryRecords, "Mg", template, 3)
         If template.Year4 Then BuildCombinedApplicationMap(mapDisplay, summaryRecords, "Mg", template, 4)
      End If
      If template.ProductLime Then
         If template.Year1 Then BuildCombinedApplicationMap(mapDisplay, summaryRecords, "pH", template, 1)
         If template.Year2 Then BuildCombinedApplicationMap(mapDisplay, summaryRecords, "pH", template, 2)
         If template.Year3 Then BuildCombinedApplicationMap(mapDisplay, summaryRecords, "pH", template, 3)
         If template.Year4 Then BuildCombinedApplicationMap(mapDisplay, summaryRecords, "pH", template, 4)
      End If
      NutrientMapBmp.Dispose()
   End Sub

   ''' <summary>
   ''' Builds the application map for one product and one year, overlaying each field's VRT map on
   ''' its boundary. The result is then captured and labelled into NutrientMapBmp.
   ''' </summary>
   Private Shared Sub BuildCombinedApplicationMap(ByVal mapDisplay As MapFarmReport, ByVal summaryRecords() As BlackBoxCore.ReportingWS.FarmPKReportDTO, ByVal nutrient As String, ByVal template As FarmReportTemplate, ByVal Year As Int16)
      mapDisplay.ClearAllOverlays()
      Dim fieldNames As New List(Of FarmMapBuilderFieldNames)
      For Each summaryRecord In summaryRecords
         Dim fieldNamePositionData As New FarmMapBuilderFieldNames
         fieldNamePositionData.FieldName = summaryRecord.FieldName

         If nutrient = "P" Then
            ' The boundary is added for every field, even when it has no application that year, so
            ' every field still appears. The extents this call returns are not kept.
            mapDisplay.AddBoundaryMap(summaryRecord.FieldBoundaryFilename, True)
            ' A VRT overlay is added only when the template year flag is set, Year matches, and
            ' the total product is nonzero. Otherwise MapExtents stays unset for that field. VB's
            ' And evaluates every operand, so all four VRTYear totals are read on each pass.
            If template.Year1 And Year = 1 And summaryRecord.P.VRTYear1.TotalProduct <> 0 Then fieldNamePositionData.MapExtents = mapDisplay.AddVRTMap(summaryRecord.P.VRTYear1.Filename, False)
            If template.Year2 And Year = 2 And summaryRecord.P.VRTYear2.TotalProduct <> 0 Then fieldNamePositionData.MapExtents = mapDisplay.AddVRTMap(summaryRecord.P.VRTYear2.Filename, False)
            If template.Year3 And Year = 3 And summaryRecord.P.VRTYear3.TotalProduct <> 0 Then fieldNamePositionData.MapExtents = mapDisplay.AddVRTMap(summaryRecord.P.VRTYear3.Filename, False)
            If template.Year4 And Year = 4 And summaryRecord.P.VRTYear4.TotalProduct <> 0 Then fieldNamePositionData.MapExtents = mapDisplay.AddVRTMap(summaryRecord.P.VRTYear4.Filename, False)
         End If

         If nutrient = "K" Then
            mapDisplay.AddBoundaryMap(summaryRecord.FieldBoundaryFilename, True)
            If template.Year1 And Year = 1 And summaryRecord.K.VRTYear1.TotalProduct <> 0 Then fieldNamePositionData.MapExtents = mapDisplay.AddVRTMap(summaryRecord.K.VRTYear1.Filename, False)
            If template.Year2 And Year = 2 And summaryRecord.K.VRTYear2.TotalProduct <> 0 Then fieldNamePositionData.MapExtents = mapDisplay.AddVRTMap(summaryRecord.K.VRTYear2.Filename, False)
            If template.Year3 And Year = 3 And summaryRecord.K.VRTYear3.TotalProduct <> 0 Then fieldNamePositionData.MapExtents = mapDisplay.AddVRTMap(summaryRecord.K.VRTYear3.Filename, False)
            If template.Year4 And Year = 4 And summaryRecord.K.VRTYear4.TotalProduct <> 0 Then fieldNamePositionData.MapExtents = mapDisplay.AddVRTMap(summaryRecord.K.VRTYear4.Filename, False)
         End If

         If nutrient = "Mg" Then
            mapDisplay.AddBoundaryMap(summaryRecord.FieldBoundaryFilename, True)
            If template.Year1 And Year = 1 And summaryRecord.Mg.VRTYear1.TotalProduct <> 0 Then fieldNamePositionData.MapExtents = mapDisplay.AddVRTMap(summaryRecord.Mg.VRTYear1.Filename, False)
            If template.Year2 And Year = 2 And summaryRecord.Mg.VRTYear2.TotalProduct <> 0 Then fieldNamePositionData.MapExtents = mapDisplay.AddVRTMap(summaryRecord.Mg.VRTYear2.Filename, False)
            If template.Year3 And Year = 3 And summaryRecord.Mg.VRTYear3.TotalProduct <> 0 Then fieldNamePositionData.MapExtents = mapDisplay.AddVRTMap(summaryRecord.Mg.VRTYear3.Filename, False)
            If template.Year4 And Year = 4 And summaryRecord.Mg.VRTYear4.TotalProduct <> 0 Then fieldNamePositionData.MapExtents = mapDisplay.AddVRTMap(summaryRecord.Mg.VRTYear4.Filename, False)
         End If

         If nutrient = "pH" Then
            mapDisplay.AddBoundaryMap(summaryRecord.FieldBoundaryFilename, True)
            If template.Year1 And Year = 1 And summaryRecord.pH.VRTYear1.TotalProduct <> 0 Then fieldNamePositionData.MapExtents = mapDisplay.AddVRTMap(summaryRecord.pH.VRTYear1.Filename, False)
            If template.Year2 And Year = 2 And summaryRecord.pH.VRTYear2.TotalProduct <> 0 Then fieldNamePositionData.MapExtents = mapDisplay.AddVRTMap(summaryRecord.pH.VRTYear2.Filename, False)
            If template.Year3 And Year = 3 And summaryRecord.pH.VRTYear3.TotalProduct <> 0 Then fieldNamePositionData.MapExtents = mapDisplay.AddVRTMap(summaryRecord.pH.VRTYear3.Filename, False)
            If template.Year4 And Year = 4 And summaryRecord.pH.VRTYear4.TotalProduct <> 0 Then fieldNamePositionData.MapExtents = mapDisplay.AddVRTMap(summaryRecord.pH.VRTYear4.Filename, False)
         End If
         fieldNames.Add(fieldNamePositionData)

      Next

      mapDisplay.ZoomToExtents(mapDisplay.getExtents)
      mapDisplay.Map.DrawToBitmap(NutrientMapBmp, New Rectangle(0, 0, mapDisplay.Map.Width, mapDisplay.Map.Height))
      Dim gr As Graphics = Graphics.FromImage(NutrientMapBmp)
      ' Only sample values are labelled on application maps; field names are not drawn here.
      If template.DisplayPPMOnMaps Then DrawPPMOnMap(gr, mapDisplay, summaryRecords, nutrient)
      If template.DisplayIndexOnMaps Then DrawIndexOnMap(gr, mapDisplay, summaryRecords, nutrient)
      ' Example: nutrient "pH" and Year 3 save to TempFolder & "combinedvrt_pH_3.png".
      NutrientMapBmp.Save(FileHelper.TempFolder & "combinedvrt_" & nutrient & "_" & Year.ToString & ".png")
      gr.Dispose()

   End Sub


End Class

''' <summary>
''' Holds per-field label data. MapExtents comes from the overlay-adding call and anchors the name
''' label. FieldSize is filled only by the boundary builders.
''' </summary>
Public Class FarmMapBuilderFieldNames
   Public FieldName As String
   Public FieldSize As Single
   Public MapExtents As MapExtents
End Class
