' Turns scout data exported by several devices into PWXML job files, one per customer, farm, field
' and date. ProcessScoutData drives it: for each device folder, ProcessThisDevice backs up the raw
' files and splits their "~"-separated records into CSV files in that device's Completed\Temp
' folder, and AddToAllMergeAllDevices copies or appends those CSVs into the shared ScoutMerged
' folder. Once all devices are done, ProcessMergedData reads each merged CSV back and writes an
' XML job beside it. The CSV layout written by ProcessThisDevice, with H1 headers, P points and
' blank break lines, is what ProcessMergedData parses, so the two must change together.
Imports Patchwork.Libraries.PWXML.Win32
Public Class ScoutHelper

    ''' <summary>
    ''' DevicesFolder must end with a directory separator, since every path is built by plain
    ''' concatenation; each subfolder is one device whose ID is its last path segment, except
    ''' ScoutMerged. The order matters: the merged folder is reset first, each device is split into
    ''' its own Temp CSVs before they are merged, and XML conversion runs only after every device is
    ''' merged.
    ''' </summary>
    Public Shared Sub ProcessScoutData(ByVal DevicesFolder As String)
        Dim Devices() As String
        Dim DevicesSplit() As String
        Dim DeviceId As String = ""
        Devices = IO.Directory.GetDirectories(DevicesFolder)

        InitMergedFolder(DevicesFolder)
        For i As Integer = 0 To Devices.Count - 1
            DevicesSplit = Devices(i).Split(IO.Path.DirectorySeparatorChar)
            DeviceId = DevicesSplit(DevicesSplit.Count - 1)
            If DeviceId <> "ScoutMerged" Then
                ProcessThisDevice(DevicesFolder, DeviceId)
                AddToAllMergeAllDevices(DevicesFolder, DeviceId)
            End If
        Next


        ProcessMergedData(DevicesFolder)

    End Sub


    ''' <summary>
    ''' Just creates folder and clears it
    ''' </summary>
    ''' <param name="DevicesFolder"></param>
    Private Shared Sub InitMergedFolder(ByVal DevicesFolder As String)
        Dim MergeFolderName As String

        MergeFolderName = DevicesFolder & "ScoutMerged\"

        FileHelper.CreateFolder(MergeFolderName)
        FileHelper.EmptyFolder(MergeFolderName)
    End Sub

    ''' <summary>
    ''' This takes all the files exported for each device and merges all the data into 1 file to support
    ''' multi person operations
    ''' </summary>
    Private Shared Sub AddToAllMergeAllDevices(ByVal DevicesFolder As String, ByVal DeviceId As String)
        ' Reads only the Temp CSVs that ProcessThisDevice has just produced for this device.
        Dim taxiPath = DevicesFolder & DeviceId & "\Completed\Temp\"
        Dim targetPath = DevicesFolder & "ScoutMerged\"
        Dim Files As String() = System.IO.Directory.GetFiles(taxiPath)
        Dim FileWithoutPath As String = ""
        Dim ScoutMergedFilename As String = ""
        ' Copy new files, append to files that already exist.
        For i As Integer = 0 To Files.Count - 1
            FileWithoutPath = System.IO.Path.GetFileName(Files(i))
            ScoutMergedFilename = targetPath & FileWithoutPath
            ' Files from different devices that share a customer, farm, field and date name end up
            ' in one merged file, each appended copy keeping its own H1 line.
            If Not System.IO.File.Exists(ScoutMergedFilename) Then
                BlackBoxCore.FileHelper.CopyFile(Files(i), ScoutMergedFilename)
            Else
                AppendToFile(Files(i), ScoutMergedFilename)
            End If
        Next
    End Sub


    Private Shared Sub ProcessMergedData(ByVal DevicesFolder As String)
        Dim taxiPath = DevicesFolder & "ScoutMerged\"

        ' Only .csv files are considered; the XML takes the same base name in the same folder, and
        ' a CSV is skipped if its name starts with "---" or its XML already exists.
        Dim Files As String() = System.IO.Directory.GetFiles(taxiPath, "*.csv")
        Dim FileData As List(Of String)
        Dim FileWithoutPath As String = ""
        Dim ProcessedFilename As String = ""
        For i As Integer = 0 To Files.Count - 1
            FileWithoutPath = System.IO.Path.GetFileName(Files(i))
            ProcessedFilename = taxiPath & FileWithoutPath.Replace(".csv", ".xml")
            If Left(FileWithoutPath, 3) <> "---" And Not System.IO.File.Exists(ProcessedFilename) Then
                Dim ScoutXML As New Patchwork.Libraries.PWXML.Win32.PWXML
                FileData = ReadTempFile(Files(i))
                ' A file that cannot be read yields Nothing and produces no XML.
                If Not IsNothing(FileData) Then
                    For j As Integer = 0 To FileData.Count - 1
                        Dim split() As String = FileData(j).Split(",")
                        ' H1 columns run customer, farm, field, then operator, vehicle, implement,
                        ' implement width, operation type and date, copied from the device H
                        ' record; column 7 must parse as a number or the conversion throws.
                        If split(0) = "H1" Then
                            ScoutXML.PWXMLHeader.CustomerId = "-1"
                            ScoutXML.PWXMLHeader.CustomerName = split(1)
                            ScoutXML.PWXMLHeader.FarmId = "-1"
                            ScoutXML.PWXMLHeader.FarmName = split(2)
                            ScoutXML.PWXMLHeader.FieldId = "-1"
                            ScoutXML.PWXMLHeader.FieldName = split(3)
                            ScoutXML.PWXMLHeader.OperatorId = -1
                            ScoutXML.PWXMLHeader.OperatorName = split(4)
                            ScoutXML.PWXMLHeader.VehicleId = -1
                            ScoutXML.PWXMLHeader.VehicleName = split(5)
                            ScoutXML.PWXMLHeader.ImplementId = -1
                            ScoutXML.PWXMLHeader.ImplementName = split(6)
                            ScoutXML.PWXMLHeader.ImplementWidth = Convert.ToDouble(split(7))
                            ScoutXML.PWXMLHeader.OptypeId = 15
                            ScoutXML.PWXMLHeader.OpTypeName = split(8)
                            ScoutXML.PWXMLHeader.OpTypeTiedToForm = -1
                            ' Start and end both come from the same header date, so the job has no
                            ' duration; a later H1 in the same file, as after a merge, overwrites
                            ' every header field.
                            ScoutXML.PWXMLHeader.StartOfJob = ScoutXML.ConvertDateToISODateandTime(ConvertScoutDateTimeToDateTime(split(9)))
                            ScoutXML.PWXMLHeader.EndOfJob = ScoutXML.ConvertDateToISODateandTime(ConvertScoutDateTimeToDateTime(split(9)))
                        End If
                        ' Column 1 is longitude, 2 latitude, 3 timestamp and 4 speed, matching the
                        ' P lines ProcessThisDevice writes. For example, lines P a, P b, blank, P
                        ' c give points a on, b off, b on, c on.
                        If split(0) = "P" Then
                            ' A blank line marks a break, written for B records and between
                            ' fields. The point before it is stored twice: first with the switch
                            ' off, then on. The last line never gets the off copy.
                            If j < FileData.Count - 1 Then
                                If FileData(j + 1) = "" Then
                                    'if next line is blank add a point record with the switch off
                                    ScoutXML.PWXMLPointCount += 1
                                    ' The point array grows by one element per stored point and is
                                    ' kept in step with PWXMLPointCount.
                                    ReDim Preserve ScoutXML.PWXMLPoints(ScoutXML.PWXMLPointCount - 1)
                                    ScoutXML.PWXMLPoints(ScoutXML.PWXMLPointCount - 1).Longitude = split(1)
                                    ScoutXML.PWXMLPoints(ScoutXML.PWXMLPointCount - 1).Latitude = split(2)
                                    ScoutXML.PWXMLPoints(ScoutXML.PWXMLPointCount - 1).TimeStamp = split(3)
                                    ScoutXML.PWXMLPoints(ScoutXML.PWXMLPointCount - 1).Speed = split(4)
                                    ScoutXML.PWXMLPoints(ScoutXML.PWXMLPointCount - 1).SwitchStatus = 0
                                End If
                            End If
                            ScoutXML.PWXMLPointCount += 1
                            ReDim Preserve ScoutXML.PWXMLPoints(ScoutXML.PWXMLPointCount - 1)
                            ScoutXML.PWXMLPoints(ScoutXML.PWXMLPointCount - 1).Longitude = split(1)
                            ScoutXML.PWXMLPoints(ScoutXML.PWXMLPointCount - 1).Latitude = split(2)
                            ScoutXML.PWXMLPoints(ScoutXML.PWXMLPointCount - 1).TimeStamp = split(3)
                            ScoutXML.PWXMLPoints(ScoutXML.PWXMLPointCount - 1).Speed = split(4)
                            ScoutXML.PWXMLPoints(ScoutXML.PWXMLPointCount - 1).SwitchStatus = 1
                        End If
                        split.Count()
                    Next
                    ScoutXML.WriteXMLDataToDisk(ProcessedFilename, "WT3", True, "WT3")
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Blank lines are kept, because ProcessMergedData uses them to find breaks; a failure to open
    ''' or read returns Nothing rather than a partial list.
    ''' </summary>
    Private Shared Function ReadTempFile(ByVal Filename As String) As List(Of String)
        Dim lines As New List(Of String)
        Dim DataStream As IO.StreamReader = Nothing
        Dim line As String = ""

        Try
            DataStream = New IO.StreamReader(Filename)
        Catch ex As Exception
            Return Nothing
        End Try

        Try
            Do
                line = DataStream.ReadLine
                lines.Add(line)
            Loop Until DataStream.EndOfStream = True

        Catch ex As Exception
            DataStream.Close()
            Return Nothing
        End Try
        DataStream.Close()
        Return lines
    End Function
    'reads in source file and appends its data to the output file
    Private Shared Sub AppendToFile(ByVal SourceFileName As String, ByVal OutputFilename As String)
        ' An empty or unreadable source leaves the target unchanged, and a failed write is not
        ' reported to the caller.
        Dim ReadData As String = ReadWholeFile(SourceFileName)
        If ReadData <> "" Then
            If Not WriteToFile(OutputFilename, ReadData) Then
                'error writing file
            End If
        Else
            'no data in source file
        End If

    End Sub

    ''' <summary>
    ''' Returns "" both for an empty file and for any failure to open or read it.
    ''' </summary>
    Private Shared Function ReadWholeFile(ByVal Filename As String) As String
        Dim DataStream As IO.StreamReader = Nothing
        Dim data As String = ""

        Try
            DataStream = New IO.StreamReader(Filename)
        Catch ex As Exception
            Return ""
        End Try

        Try
            data = DataStream.ReadToEnd()
        Catch ex As Exception
            DataStream.Close()
            Return ""
        End Try
        DataStream.Close()
        Return data
    End Function
    ''' <summary>
    ''' Opens in append mode, creating the file if it is absent; returns False if opening or writing
    ''' throws.
    ''' </summary>
    Private Shared Function WriteToFile(ByVal filename As String, ByVal Data As String) As Boolean
        Dim FileStream As IO.StreamWriter = Nothing

        Try
            FileStream = New IO.StreamWriter(filename, True) 'append to temp file
        Catch ex As Exception
            Return False
        End Try
        Try
            FileStream.Write(Data)
        Catch ex As Exception
            FileStream.Close()
            Return False
        End Try
        FileStream.Close()
        Return True

    End Function
    ''' <summary>
    ''' Backup files are numbered with six digits. Names sort as text in numeric order because of
    ''' the zero padding, and the highest plus one is used, so a last file of 000041.txt gives
    ''' 000042.txt; an empty folder gives 000001.txt, and the last name must parse as a number.
    ''' </summary>
    Private Shared Function GetNextDeviceFileName(ByVal DeviceGuid As String, ByVal FolderName As String) As String
        Dim FH As New FileHelper
        Dim files() As String
        Dim lastfile As String
        Dim highvalue As Integer

        Dim workfolder As String = FolderName

        FileHelper.CreateFolder(workfolder)
        files = IO.Directory.GetFiles(workfolder, "*.txt")
        If files.Count <> 0 Then
            Array.Sort(files)
            lastfile = IO.Path.GetFileNameWithoutExtension(files(files.Count - 1))
            highvalue = Convert.ToInt16(lastfile) + 1
            GetNextDeviceFileName = highvalue.ToString("000000") & ".txt"
        Else
            GetNextDeviceFileName = 1.ToString("000000") & ".txt"

        End If

    End Function

    ''' <summary>
    ''' Takes characters 1-2 as month, 4-5 as day and 7-10 as year, and returns them in month, day,
    ''' year order. Parse failures throw before the Try, and the caller then substitutes 01012006.
    ''' </summary>
    Private Shared Function ConvertScoutDateTimeToDateString(ByVal scoutdate As String) As String
        Dim month As Int16 = Convert.ToInt16(Left(scoutdate, 2))
        Dim day As Int16 = Convert.ToInt16(Mid(scoutdate, 4, 2))
        Dim year As Int16 = Convert.ToInt16(Mid(scoutdate, 7, 4))
        Try
            Return month.ToString("00") & day.ToString("00") & year.ToString("0000")
        Catch ex As Exception
            Return "01012006"
        End Try
    End Function


    ''' <summary>
    ''' Expects month/day/year, a space, then hour:minute:second, splitting on "/", then the third
    ''' part on the space, then the time on ":". A missing part or non-numeric text throws before
    ''' the Try, which only catches values that form no valid date and then returns a fixed
    ''' fallback.
    ''' </summary>
    Private Shared Function ConvertScoutDateTimeToDateTime(ByVal scoutdate As String) As DateTime
        Dim firstsplit() As String
        Dim datepart() As String
        Dim timepart() As String

        firstsplit = scoutdate.Split("/")
        datepart = firstsplit(2).Split(" ")
        timepart = datepart(1).Split(":")

        Dim day As Int16 = Convert.ToInt16(firstsplit(1))
        Dim month As Int16 = Convert.ToInt16(firstsplit(0))
        Dim year As Int16 = Convert.ToInt16(datepart(0))
        Dim hour As Int16 = Convert.ToInt16(timepart(0))
        Dim min As Int16 = Convert.ToInt16(timepart(1))
        Dim sec As Int16 = Convert.ToInt16(timepart(2))
        Try
            Return New DateTime(year, month, day, hour, min, sec)
        Catch ex As Exception
            Return New DateTime(2006, 1, 1)
        End Try
    End Function


    ''' <summary>
    ''' For one device, gathers every file directly inside Completed into a new numbered backup
    ''' file, then splits the combined text into per customer, farm, field and date CSV files in
    ''' Temp, ready for merging.
    ''' </summary>
    Private Shared Sub ProcessThisDevice(ByVal DevicesFolder As String, ByVal DeviceID As String)


        Dim ScoutDeviceFolder = DevicesFolder & DeviceID & "\Completed\"
        Dim TempFolder As String = ScoutDeviceFolder & "Temp\"
        Dim BackupFolder As String = ScoutDeviceFolder & "Backup\"
        ' GetFiles does not recurse, so the Temp and Backup subfolders are never read back in.
        Dim CompletedTempFiles As String() = System.IO.Directory.GetFiles(ScoutDeviceFolder)
        Dim data As String = ""
        Dim alldata As String = ""
        Dim lastfieldname As String = ""
        Dim scoutmergedfilename As String = BackupFolder & GetNextDeviceFileName(DeviceID, BackupFolder)
        Dim splitline As String() = Nothing
        Dim customername As String = ""
        Dim farmname As String = ""
        Dim fieldname As String = ""
        Dim designatorsplit() As String
        Dim xmlname As String
        Dim AddHeader As Boolean

        'create required folders if they do not already exist
        FileHelper.CreateFolder(TempFolder)
        ' Temp is emptied just below, so appends to its CSVs start fresh and they hold only this
        ' run's data for this device.
        FileHelper.CreateFolder(BackupFolder)
        'delete all temp files
        FileHelper.EmptyFolder(TempFolder)


        ' first read all the files into 1 large file for processing and delete the original file to save confusion
        For i As Integer = 0 To CompletedTempFiles.Count - 1
            data = FileHelper.ReadWholeFile(CompletedTempFiles(i))
            ' An original is deleted only once its content has been appended to the backup, but
            ' its data is processed even if that write failed.
            If WriteToFile(scoutmergedfilename, data) Then
                FileHelper.DeleteFile(CompletedTempFiles(i)) 'the files are in a backup so this is ok
            End If
            alldata &= data
        Next

        If alldata <> "" Then
            Dim TempFileStream As IO.StreamWriter = Nothing
            Dim chardelim As String
            chardelim = ","
            Try
                ' Records are separated by "~" and the fields within a record by "|"; the first
                ' character picks the record type: H, C, P or B.
                splitline = alldata.Split("~")
                For i As Integer = 0 To splitline.Count - 1
                    ' Fields 1 to 3 hold the customer, farm and field GUIDs that are looked up as
                    ' names, and field 9 holds the date. Each H switches output to the CSV named
                    ' by those four values; an existing file is appended to and gets no second H1
                    ' line, and a blank break line is written before the switch when the field
                    ' changes.
                    If Left(splitline(i), 1) = "H" Then
                        designatorsplit = splitline(i).Split("|")
                        customername = CustomerData.GetCustomerNameFromGuid(designatorsplit(1))
                        farmname = CustomerData.GetFarmNameFromGuid(designatorsplit(1), designatorsplit(2))
                        fieldname = CustomerData.GetFieldNameFromGuid(designatorsplit(1), designatorsplit(2), designatorsplit(3))
                        Dim outputdatestring As String = ""
                        Try
                            outputdatestring = ConvertScoutDateTimeToDateString(designatorsplit(9))
                        Catch ex As Exception
                            outputdatestring = "01012006"
                        End Try

                        If Not IsNothing(TempFileStream) Then
                            If lastfieldname <> "" And lastfieldname <> fieldname Then
                                TempFileStream.WriteLine("") 'write cr for readability
                            End If
                            TempFileStream.Close()
                        End If
                        xmlname = TempFolder & customername & "-" & farmname & "-" & fieldname & "-" & outputdatestring & ".csv"
                        AddHeader = False
                        If Not System.IO.File.Exists(xmlname) Then
                            AddHeader = True
                        End If
                        TempFileStream = New IO.StreamWriter(xmlname, True) 'append to temp file
                        If AddHeader Then TempFileStream.WriteLine("H1," & customername & chardelim & farmname & chardelim & fieldname & chardelim & designatorsplit(4) & chardelim & designatorsplit(5) & chardelim & designatorsplit(6) & chardelim & designatorsplit(7) & chardelim & designatorsplit(8) & chardelim & designatorsplit(9))
                        lastfieldname = fieldname
                    End If

                    If Left(splitline(i), 1) = "C" Then
                        'FarmScout C date, time, lat, long, altitude, accuracy..
                        Dim csplit() As String
                        csplit = splitline(i).Split("|")
                        ' A C record with exactly 18 fields writes a column-title line H2 into the
                        ' current CSV, which ProcessMergedData ignores because it reads only H1
                        ' and P lines.
                        If csplit.Count = 18 Then
                            TempFileStream.WriteLine("H2,x,y,time,speed")
                            If csplit(0) = "1" Then
                                TempFileStream.Write(1)
                            End If
                        End If
                    End If
                    If Left(splitline(i), 1) = "P" Then
                        Dim psplit() As String
                        psplit = splitline(i).Split("|")
                        ' P records need at least five fields and are dropped when either
                        ' coordinate is "0"; the output order is longitude, latitude, timestamp
                        ' and speed.
                        If psplit.Count > 4 And psplit(2) <> "0" And psplit(3) <> "0" Then
                            TempFileStream.WriteLine("P," & psplit(2).ToString & "," & psplit(3).ToString & "," & psplit(1) & "," & psplit(4).ToString)
                            TempFileStream.Flush()
                        End If
                    End If
                    ' The blank line marks a break for ProcessMergedData.
                    If Left(splitline(i), 1) = "B" Then
                        TempFileStream.WriteLine("")
                        TempFileStream.Flush()
                    End If

                Next
                TempFileStream.Close()
            Catch ex As Exception
                Try
                    If Not IsNothing(TempFileStream) Then TempFileStream.Close()
                Catch
                End Try
            End Try

        End If
    End Sub

End Class
