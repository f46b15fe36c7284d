' Turns the rows held in CSVData.CSVDataString into PWXML job files for the customer, farm and
' field selected in CustomerStore, then sends them to BBCore. Every builder fills the same header
' and adds one point for each row whose latitude and longitude indices fall inside the row. It
' then writes the XML to the temp folder, uploads it to the inbox, asks for the inbox to be
' processed and deletes the local file. Boundary and sample jobs add plain points, while EC,
' yield, pH and PK jobs first add point-value columns and then one value per column for each
' point. The pH and PK entry points run two builders in turn, so each produces a sample job
' followed by a separate point-value job.
Imports Patchwork.Libraries.PWXML.Win32

Public Class CSVImportHelper

    ''' <summary>
    ''' Builds a boundary job whose points follow CSV row order and whose size comes from the
    ''' polygon they form; the template name becomes the operation subtype name.
    ''' </summary>
    Public Shared Sub ImportBoundary(template As CSVImportTemplate)
        Dim JobID As String = ""
        Dim FileName As String = ""

        ' All three come from the current CustomerStore state and are dereferenced at once, so a
        ' customer, farm and field must be selected before any import starts.
        Dim customer As Customer = CustomerStore.GetState.selectedCustomer
        Dim farm As Farm = CustomerStore.GetState.selectedFarm
        Dim field As Field = CustomerStore.GetState.selectedField

        Dim lPWXML As New PWXML

        lPWXML.PWXMLHeader.CustomerId = customer.Guid.ToString
        lPWXML.PWXMLHeader.CustomerName = customer.CompanyName
        lPWXML.PWXMLHeader.FarmId = farm.Guid
        lPWXML.PWXMLHeader.FarmName = farm.Name
        lPWXML.PWXMLHeader.FieldId = field.Guid
        lPWXML.PWXMLHeader.FieldName = field.Name
        ' The part field, operator, implement and vehicle get -1 ids with empty or fixed names,
        ' since an import has none of them.
        lPWXML.PWXMLHeader.PartFieldId = CStr(-1)
        lPWXML.PWXMLHeader.PartFieldName = ""

        lPWXML.PWXMLHeader.OperatorId = -1
        lPWXML.PWXMLHeader.OperatorName = "Import"
        lPWXML.PWXMLHeader.OpSubtypeId = -1
        lPWXML.PWXMLHeader.OpSubtypename = template.TemplateName
        lPWXML.PWXMLHeader.ImplementId = -1
        lPWXML.PWXMLHeader.ImplementName = ""
        lPWXML.PWXMLHeader.VehicleId = CStr(-1)
        lPWXML.PWXMLHeader.VehicleName = ""

        lPWXML.PWXMLHeader.Units = 1
        lPWXML.PWXMLHeader.Country = 0
        ' Start and end are both taken at import time by two separate calls, so the job spans
        ' almost no time.
        lPWXML.PWXMLHeader.StartOfJob = lPWXML.ConvertNowToISODateandTime()
        lPWXML.PWXMLHeader.EndOfJob = lPWXML.ConvertNowToISODateandTime()
        ' Zeroed here and replaced after the points exist, since the area can only be computed
        ' from them.
        lPWXML.PWXMLHeader.JobSizeHa = 0.0

        lPWXML.PWXMLHeader.OptypeId = 0
        lPWXML.PWXMLHeader.OpTypeName = "Boundary"

        For Each Row In CSVData.CSVDataString
            If template.LatitudeColumn < Row.Values.Count And template.LongitudeColumn < Row.Values.Count Then
                ' Longitude goes first as x and latitude second as y; the trailing zeros and empty
                ' string fill the remaining point fields with zeros and an empty label.
                lPWXML.AddPointToJob(Convert.ToDouble(Row.Values(template.LongitudeColumn)), Convert.ToDouble(Row.Values(template.LatitudeColumn)), 0, 0, 0, 0, 0, 0, "")
            End If
        Next

        ' Area of the polygon through the added points, rounded to one decimal place, so 12.347
        ' becomes 12.3.
        lPWXML.PWXMLHeader.JobSizeHa = Math.Round(lPWXML.CalcAreaOfPolygon(), 1)

        FileName = lPWXML.CreateXMLFileNameOnly
        ' The local path is TempFolder and the generated name joined by plain concatenation, so it
        ' is right only when TempFolder ends with a path separator; the bare name is kept apart
        ' for the upload.
        JobID = FileHelper.TempFolder + FileName
        ' Written outside the Try, so if writing throws, the Finally delete below does not run.
        lPWXML.WriteXMLDataToDisk(JobID, "BBCore", True, "WT3")
        ' The Finally deletes the temp file whether the upload and inbox processing succeed or
        ' throw; any exception still reaches the caller after the delete.
        Try
            BBCoreWSHelper.UploadFileToInbox(JobID, FileName)
            BBCoreWSHelper.ProcessInbox(True)
        Finally
            FileHelper.DeleteFile(JobID)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a point-value job with three fixed columns, reading shallow, deep and altitude values
    ''' from the columns the template names.
    ''' </summary>
    Public Shared Sub ImportECData(template As CSVImportTemplate)
        Dim JobID As String = ""
        Dim FileName As String = ""

        Dim customer As Customer = CustomerStore.GetState.selectedCustomer
        Dim farm As Farm = CustomerStore.GetState.selectedFarm
        Dim field As Field = CustomerStore.GetState.selectedField

        Dim lPWXML As New PWXML

        lPWXML.PWXMLHeader.CustomerId = customer.Guid.ToString
        lPWXML.PWXMLHeader.CustomerName = customer.CompanyName
        lPWXML.PWXMLHeader.FarmId = farm.Guid
        lPWXML.PWXMLHeader.FarmName = farm.Name
        lPWXML.PWXMLHeader.FieldId = field.Guid
        lPWXML.PWXMLHeader.FieldName = field.Name
        lPWXML.PWXMLHeader.PartFieldId = CStr(-1)
        lPWXML.PWXMLHeader.PartFieldName = ""

        lPWXML.PWXMLHeader.OperatorId = -1
        lPWXML.PWXMLHeader.OperatorName = "Import"
        lPWXML.PWXMLHeader.ImplementId = -1
        lPWXML.PWXMLHeader.ImplementName = ""
        lPWXML.PWXMLHeader.VehicleId = CStr(-1)
        lPWXML.PWXMLHeader.VehicleName = ""

        lPWXML.PWXMLHeader.Units = 1
        lPWXML.PWXMLHeader.Country = 0
        lPWXML.PWXMLHeader.StartOfJob = lPWXML.ConvertNowToISODateandTime()
        lPWXML.PWXMLHeader.EndOfJob = lPWXML.ConvertNowToISODateandTime()
        lPWXML.PWXMLHeader.JobSizeHa = 0.0

        lPWXML.PWXMLHeader.OptypeId = 8
        lPWXML.PWXMLHeader.OpTypeName = "PointValues"
        ' OpSubtypeId is not assigned in this builder, unlike the boundary, yield, pH and PK
        ' builders.
        lPWXML.PWXMLHeader.OpSubtypename = "EC Data"

        ' Column order here fixes the value indices used below: Shallow is 0, Deep 1, Altitude 2.
        lPWXML.AddPointValueColumn("Shallow")
        lPWXML.AddPointValueColumn("Deep")
        lPWXML.AddPointValueColumn("Altitude")

        ' The coordinate and value indices are compared with the row length before the value
        ' columns are read.
        For Each Row In CSVData.CSVDataString
            If template.LatitudeColumn < Row.Values.Count And template.LongitudeColumn < Row.Values.Count _
                    And template.ShallowColumn < Row.Values.Count And template.DeepColumn < Row.Values.Count _
                    And template.AltitudeColumn < Row.Values.Count Then
                Dim ID As Long
                ' The returned id ties each following SetPointValueValue call to this point.
                ID = lPWXML.AddPointValuePoint(Convert.ToDouble(Row.Values(template.LongitudeColumn)), Convert.ToDouble(Row.Values(template.LatitudeColumn)))
                lPWXML.SetPointValueValue(ID, 0, Convert.ToDouble(Row.Values(template.ShallowColumn)))
                lPWXML.SetPointValueValue(ID, 1, Convert.ToDouble(Row.Values(template.DeepColumn)))
                lPWXML.SetPointValueValue(ID, 2, Convert.ToDouble(Row.Values(template.AltitudeColumn)))
            End If
        Next

        FileName = lPWXML.CreateXMLFileNameOnly
        JobID = FileHelper.TempFolder + FileName
        lPWXML.WriteXMLDataToDisk(JobID, "BBCore", True, "WT3")
        Try
            BBCoreWSHelper.UploadFileToInbox(JobID, FileName)
            BBCoreWSHelper.ProcessInbox(True)
        Finally
            FileHelper.DeleteFile(JobID)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a point-value job with four fixed columns, each filled from the template's column or
    ''' with 0 when the template maps none.
    ''' </summary>
    Public Shared Sub ImportYieldData(template As CSVImportTemplate)
        Dim JobID As String = ""
        Dim FileName As String = ""

        Dim customer As Customer = CustomerStore.GetState.selectedCustomer
        Dim farm As Farm = CustomerStore.GetState.selectedFarm
        Dim field As Field = CustomerStore.GetState.selectedField

        Dim lPWXML As New PWXML

        lPWXML.PWXMLHeader.CustomerId = customer.Guid.ToString
        lPWXML.PWXMLHeader.CustomerName = customer.CompanyName
        lPWXML.PWXMLHeader.FarmId = farm.Guid
        lPWXML.PWXMLHeader.FarmName = farm.Name
        lPWXML.PWXMLHeader.FieldId = field.Guid
        lPWXML.PWXMLHeader.FieldName = field.Name
        lPWXML.PWXMLHeader.PartFieldId = CStr(-1)
        lPWXML.PWXMLHeader.PartFieldName = ""

        lPWXML.PWXMLHeader.OperatorId = -1
        lPWXML.PWXMLHeader.OperatorName = "Import"
        lPWXML.PWXMLHeader.OpSubtypeId = -1
        lPWXML.PWXMLHeader.OpSubtypename = "Yield Values"

        lPWXML.PWXMLHeader.ImplementId = -1
        lPWXML.PWXMLHeader.ImplementName = ""
        lPWXML.PWXMLHeader.VehicleId = CStr(-1)
        lPWXML.PWXMLHeader.VehicleName = ""

        lPWXML.PWXMLHeader.Units = 1
        lPWXML.PWXMLHeader.Country = 0
        lPWXML.PWXMLHeader.StartOfJob = lPWXML.ConvertNowToISODateandTime()
        lPWXML.PWXMLHeader.EndOfJob = lPWXML.ConvertNowToISODateandTime()
        lPWXML.PWXMLHeader.JobSizeHa = 0.0

        lPWXML.PWXMLHeader.OptypeId = 8
        lPWXML.PWXMLHeader.OpTypeName = "PointValues"
        lPWXML.AddPointValueColumn("wetYield")
        lPWXML.AddPointValueColumn("dryYield")
        lPWXML.AddPointValueColumn("moisture")
        lPWXML.AddPointValueColumn("altitude")

        For Each Row In CSVData.CSVDataString
            If template.LatitudeColumn < Row.Values.Count _
                    And template.LongitudeColumn < Row.Values.Count Then

                Dim PointID As Long
                PointID = lPWXML.AddPointValuePoint(Convert.ToDouble(Row.Values(template.LongitudeColumn)), Convert.ToDouble(Row.Values(template.LatitudeColumn)))

                ' A template index above 0 selects a CSV column, while 0 or less writes 0 instead,
                ' so every point carries all four values at indices 0 to 3 in header order.
                If template.WetYieldColumn > 0 Then
                    lPWXML.SetPointValueValue(PointID, 0, Convert.ToDouble(Row.Values(template.WetYieldColumn)))
                Else
                    lPWXML.SetPointValueValue(PointID, 0, 0)
                End If

                If template.DryYieldColumn > 0 Then
                    lPWXML.SetPointValueValue(PointID, 1, Convert.ToDouble(Row.Values(template.DryYieldColumn)))
                Else
                    lPWXML.SetPointValueValue(PointID, 1, 0)
                End If

                If template.MoistureColumn > 0 Then
                    lPWXML.SetPointValueValue(PointID, 2, Convert.ToDouble(Row.Values(template.MoistureColumn)))
                Else
                    lPWXML.SetPointValueValue(PointID, 2, 0)
                End If

                If template.AltitudeColumn > 0 Then
                    lPWXML.SetPointValueValue(PointID, 3, Convert.ToDouble(Row.Values(template.AltitudeColumn)))
                Else
                    lPWXML.SetPointValueValue(PointID, 3, 0)
                End If

            End If
        Next

        FileName = lPWXML.CreateXMLFileNameOnly
        JobID = FileHelper.TempFolder + FileName
        lPWXML.WriteXMLDataToDisk(JobID, "BBCore", True, "WT3")
        Try
            BBCoreWSHelper.UploadFileToInbox(JobID, FileName)
            BBCoreWSHelper.ProcessInbox(True)
        Finally
            FileHelper.DeleteFile(JobID)
        End Try
    End Sub

    ''' <summary>
    ''' Sample-only import: a single point job that carries each row's sample number.
    ''' </summary>
    Public Shared Sub ImportSampleJobs(template As CSVImportTemplate)
        ImportSampleJob(template)
    End Sub

    ''' <summary>
    ''' Runs two separate uploads, the sample job first and then the pH values; if the first throws,
    ''' the second is never built.
    ''' </summary>
    Public Shared Sub ImportpHData(template As CSVImportTemplate)
        ImportSampleJob(template)
        ImportpHPointValues(template)
    End Sub

    ''' <summary>
    ''' Like ImportpHData, but the second upload carries whichever of P, K, Mg and pH the template
    ''' maps.
    ''' </summary>
    Public Shared Sub ImportPKData(template As CSVImportTemplate)
        ImportSampleJob(template)
        ImportPKMgpHPointValues(template)
    End Sub

    ''' <summary>
    ''' Builds an OptypeId 3 point job in which each point is labelled with the raw text of the
    ''' template's SampleNumber column; no subtype id or name is set here.
    ''' </summary>
    Private Shared Sub ImportSampleJob(template As CSVImportTemplate)
        Dim JobID As String = ""
        Dim FileName As String = ""

        Dim customer As Customer = CustomerStore.GetState.selectedCustomer
        Dim farm As Farm = CustomerStore.GetState.selectedFarm
        Dim field As Field = CustomerStore.GetState.selectedField

        Dim lPWXML As New PWXML

        lPWXML.PWXMLHeader.CustomerId = customer.Guid.ToString
        lPWXML.PWXMLHeader.CustomerName = customer.CompanyName
        lPWXML.PWXMLHeader.FarmId = farm.Guid
        lPWXML.PWXMLHeader.FarmName = farm.Name
        lPWXML.PWXMLHeader.FieldId = field.Guid
        lPWXML.PWXMLHeader.FieldName = field.Name
        lPWXML.PWXMLHeader.PartFieldId = CStr(-1)
        lPWXML.PWXMLHeader.PartFieldName = ""

        lPWXML.PWXMLHeader.OperatorId = -1
        lPWXML.PWXMLHeader.OperatorName = "Import"
        lPWXML.PWXMLHeader.ImplementId = -1
        lPWXML.PWXMLHeader.ImplementName = ""
        lPWXML.PWXMLHeader.VehicleId = CStr(-1)
        lPWXML.PWXMLHeader.VehicleName = ""

        lPWXML.PWXMLHeader.Units = 1
        lPWXML.PWXMLHeader.Country = 0
        lPWXML.PWXMLHeader.StartOfJob = lPWXML.ConvertNowToISODateandTime()
        lPWXML.PWXMLHeader.EndOfJob = lPWXML.ConvertNowToISODateandTime()
        lPWXML.PWXMLHeader.JobSizeHa = 0.0

        lPWXML.PWXMLHeader.OptypeId = 3
        lPWXML.PWXMLHeader.OpTypeName = "PointJob"

        For Each Row In CSVData.CSVDataString
            If template.LatitudeColumn < Row.Values.Count And template.LongitudeColumn < Row.Values.Count Then
                lPWXML.AddPointToJob(Convert.ToDouble(Row.Values(template.LongitudeColumn)), Convert.ToDouble(Row.Values(template.LatitudeColumn)), 0, 0, 0, 0, 0, 0, Row.Values(template.SampleNumber))
            End If
        Next

        FileName = lPWXML.CreateXMLFileNameOnly
        JobID = FileHelper.TempFolder + FileName
        lPWXML.WriteXMLDataToDisk(JobID, "BBCore", True, "WT3")
        Try
            BBCoreWSHelper.UploadFileToInbox(JobID, FileName)
            BBCoreWSHelper.ProcessInbox(True)
        Finally
            FileHelper.DeleteFile(JobID)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a point-value job whose columns exist only for nutrients the template maps to an
    ''' index above 0, so the column set and count vary from one template to another.
    ''' </summary>
    Private Shared Sub ImportPKMgpHPointValues(template As CSVImportTemplate)
        Dim JobID As String = ""
        Dim FileName As String = ""

        Dim customer As Customer = CustomerStore.GetState.selectedCustomer
        Dim farm As Farm = CustomerStore.GetState.selectedFarm
        Dim field As Field = CustomerStore.GetState.selectedField

        Dim lPWXML As New PWXML

        lPWXML.PWXMLHeader.CustomerId = customer.Guid.ToString
        lPWXML.PWXMLHeader.CustomerName = customer.CompanyName
        lPWXML.PWXMLHeader.FarmId = farm.Guid
        lPWXML.PWXMLHeader.FarmName = farm.Name
        lPWXML.PWXMLHeader.FieldId = field.Guid
        lPWXML.PWXMLHeader.FieldName = field.Name
        lPWXML.PWXMLHeader.PartFieldId = CStr(-1)
        lPWXML.PWXMLHeader.PartFieldName = ""

        lPWXML.PWXMLHeader.OperatorId = -1
        lPWXML.PWXMLHeader.OperatorName = "Import"
        lPWXML.PWXMLHeader.OpSubtypeId = -1
        lPWXML.PWXMLHeader.OpSubtypename = "PK Values"

        lPWXML.PWXMLHeader.ImplementId = -1
        lPWXML.PWXMLHeader.ImplementName = ""
        lPWXML.PWXMLHeader.VehicleId = CStr(-1)
        lPWXML.PWXMLHeader.VehicleName = ""

        lPWXML.PWXMLHeader.Units = 1
        lPWXML.PWXMLHeader.Country = 0
        lPWXML.PWXMLHeader.StartOfJob = lPWXML.ConvertNowToISODateandTime()
        lPWXML.PWXMLHeader.EndOfJob = lPWXML.ConvertNowToISODateandTime()
        lPWXML.PWXMLHeader.JobSizeHa = 0.0

        lPWXML.PWXMLHeader.OptypeId = 8
        lPWXML.PWXMLHeader.OpTypeName = "PointValues"

        ' Adds columns in the fixed order P, K, Mg, pH; the value loop below tests the same fields
        ' in the same order so that the indices line up.
        If template.PColumn > 0 Then lPWXML.AddPointValueColumn("P")
        If template.KColumn > 0 Then lPWXML.AddPointValueColumn("K")
        If template.MgColumn > 0 Then lPWXML.AddPointValueColumn("Mg")
        If template.pHColumn > 0 Then lPWXML.AddPointValueColumn("pH")

        Dim columnCnt As Integer = 0


        For Each Row In CSVData.CSVDataString
            If template.LatitudeColumn < Row.Values.Count _
                And template.LongitudeColumn < Row.Values.Count Then

                Dim ID As Long
                ID = lPWXML.AddPointValuePoint(Convert.ToDouble(Row.Values(template.LongitudeColumn)), Convert.ToDouble(Row.Values(template.LatitudeColumn)))
                ' columnCnt restarts at 0 for each point and counts only mapped columns, so each
                ' value gets the index its column received above. For example, PColumn 0, KColumn
                ' 5, MgColumn 0 and pHColumn 7 add only K and pH, so K is written to index 0 and
                ' pH to index 1.
                columnCnt = 0

                If template.PColumn > 0 Then
                    lPWXML.SetPointValueValue(ID, columnCnt, Convert.ToDouble(Row.Values(template.PColumn)))
                    columnCnt += 1
                End If

                If template.KColumn > 0 Then
                    lPWXML.SetPointValueValue(ID, columnCnt, Convert.ToDouble(Row.Values(template.KColumn)))
                    columnCnt += 1
                End If

                If template.MgColumn > 0 Then
                    lPWXML.SetPointValueValue(ID, columnCnt, Convert.ToDouble(Row.Values(template.MgColumn)))
                    columnCnt += 1
                End If

                If template.pHColumn > 0 Then
                    lPWXML.SetPointValueValue(ID, columnCnt, Convert.ToDouble(Row.Values(template.pHColumn)))
                    columnCnt += 1
                End If

            End If
        Next

        FileName = lPWXML.CreateXMLFileNameOnly
        JobID = FileHelper.TempFolder + FileName
        lPWXML.WriteXMLDataToDisk(JobID, "BBCore", True, "WT3")
        Try
            BBCoreWSHelper.UploadFileToInbox(JobID, FileName)
            BBCoreWSHelper.ProcessInbox(True)
        Finally
            FileHelper.DeleteFile(JobID)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a point-value job with a single pH column filled from the template's pHColumn for
    ''' each row; unlike ImportPKMgpHPointValues, it adds the column whatever that index is.
    ''' </summary>
    Private Shared Sub ImportpHPointValues(template As CSVImportTemplate)
        Dim JobID As String = ""
        Dim FileName As String = ""

        Dim customer As Customer = CustomerStore.GetState.selectedCustomer
        Dim farm As Farm = CustomerStore.GetState.selectedFarm
        Dim field As Field = CustomerStore.GetState.selectedField

        Dim lPWXML As New PWXML

        lPWXML.PWXMLHeader.CustomerId = customer.Guid.ToString
        lPWXML.PWXMLHeader.CustomerName = customer.CompanyName
        lPWXML.PWXMLHeader.FarmId = farm.Guid
        lPWXML.PWXMLHeader.FarmName = farm.Name
        lPWXML.PWXMLHeader.FieldId = field.Guid
        lPWXML.PWXMLHeader.FieldName = field.Name
        lPWXML.PWXMLHeader.PartFieldId = CStr(-1)
        lPWXML.PWXMLHeader.PartFieldName = ""

        lPWXML.PWXMLHeader.OperatorId = -1
        lPWXML.PWXMLHeader.OperatorName = "Import"
        lPWXML.PWXMLHeader.OpSubtypeId = -1
        lPWXML.PWXMLHeader.OpSubtypename = "pH Values"
        lPWXML.PWXMLHeader.ImplementId = -1
        lPWXML.PWXMLHeader.ImplementName = ""
        lPWXML.PWXMLHeader.VehicleId = CStr(-1)
        lPWXML.PWXMLHeader.VehicleName = ""

        lPWXML.PWXMLHeader.Units = 1
        lPWXML.PWXMLHeader.Country = 0
        lPWXML.PWXMLHeader.StartOfJob = lPWXML.ConvertNowToISODateandTime()
        lPWXML.PWXMLHeader.EndOfJob = lPWXML.ConvertNowToISODateandTime()
        lPWXML.PWXMLHeader.JobSizeHa = 0.0

        lPWXML.PWXMLHeader.OptypeId = 8
        lPWXML.PWXMLHeader.OpTypeName = "PointValues"

        lPWXML.AddPointValueColumn("pH")

        For Each Row In CSVData.CSVDataString
            If template.LatitudeColumn < Row.Values.Count And template.LongitudeColumn < Row.Values.Count Then
                Dim ID As Long
                ID = lPWXML.AddPointValuePoint(Convert.ToDouble(Row.Values(template.LongitudeColumn)), Convert.ToDouble(Row.Values(template.LatitudeColumn)))
                lPWXML.SetPointValueValue(ID, 0, Convert.ToDouble(Row.Values(template.pHColumn)))
            End If
        Next

        FileName = lPWXML.CreateXMLFileNameOnly
        JobID = FileHelper.TempFolder + FileName
        lPWXML.WriteXMLDataToDisk(JobID, "BBCore", True, "WT3")
        Try
            BBCoreWSHelper.UploadFileToInbox(JobID, FileName)
            BBCoreWSHelper.ProcessInbox(True)
        Finally
            FileHelper.DeleteFile(JobID)
        End Try
    End Sub

End Class
