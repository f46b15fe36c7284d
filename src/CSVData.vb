Imports System.Globalization
Imports Microsoft.VisualBasic.FileIO
Imports Patchwork.Libraries.PWXML.Win32
Imports Patchwork.Libraries.PWXMLWrapper

''' <summary>
''' The rows of the last CSV file read, and their conversion into job files for the import forms.
''' Each read fills CSVHeaderRow (when the first row names the columns), CSVDataString with every
''' row as text and hf with every row as numbers (text that is not a number reads as 0).
''' Latitude and longitude columns are found by their names: Latitude or Lat, Longitude, Long or
''' Lon, in any case.
''' </summary>
Public Class CSVData

    Public Shared CSVHeaderRow As New CSVHeader
    Public Shared CSVDataString As New List(Of CSVRowString)
    Public Shared hf As New List(Of CSVRow)

    ''' <summary>
    ''' The P, K, Mg and pH columns of a lab results file, set by FindLabColumns.
    ''' </summary>
    Public Shared LabResultPColumn As Integer = -1
    Public Shared LabResultKColumn As Integer = -1
    Public Shared LabResultMgColumn As Integer = -1
    Public Shared LabResultpHColumn As Integer = -1

    Private Shared LatitudeColumn As Integer = -1
    Private Shared LongitudeColumn As Integer = -1

#Region "Reading"

    ''' <summary>
    ''' Reads every row of the file; with firstRowAsHeader the first row fills CSVHeaderRow
    ''' instead. Values may be quoted. Blank lines are skipped.
    ''' </summary>
    Public Shared Sub ImportCSVDataWithOptions(ByVal filename As String, ByVal firstRowAsHeader As Boolean)
        CSVHeaderRow = New CSVHeader
        CSVDataString = New List(Of CSVRowString)
        hf = New List(Of CSVRow)

        Using parser As New TextFieldParser(filename)
            parser.SetDelimiters(",")
            parser.HasFieldsEnclosedInQuotes = True
            parser.TrimWhiteSpace = True
            If firstRowAsHeader AndAlso Not parser.EndOfData Then
                CSVHeaderRow.Header.AddRange(parser.ReadFields())
            End If
            While Not parser.EndOfData
                Dim fields() As String = parser.ReadFields()
                Dim textRow As New CSVRowString
                Dim numberRow As New CSVRow
                For Each value As String In fields
                    Dim number As Double
                    If Not Double.TryParse(value, NumberStyles.Float, CultureInfo.InvariantCulture, number) Then number = 0
                    textRow.Values.Add(value)
                    numberRow.Values.Add(number)
                Next
                CSVDataString.Add(textRow)
                hf.Add(numberRow)
            End While
        End Using
    End Sub

    ''' <summary>
    ''' Reads a file whose first row names its columns. False when it has no latitude or no
    ''' longitude column.
    ''' </summary>
    Public Shared Function ImportCSVData(ByVal filename As String) As Boolean
        ImportCSVDataWithOptions(filename, True)
        LatitudeColumn = FindColumn("latitude", "lat")
        LongitudeColumn = FindColumn("longitude", "long", "lon")
        Return LatitudeColumn <> -1 And LongitudeColumn <> -1
    End Function

    ''' <summary>
    ''' A GPS data log is a CSV text file of logged positions, read as ImportCSVData reads one;
    ''' its Altitude, Speed and Time columns are optional.
    ''' </summary>
    Public Shared Function ImportCSVGPSLogData(ByVal filename As String) As Boolean
        Return ImportCSVData(filename)
    End Function

    ''' <summary>
    ''' Reads a lab results file, one row per sample in sample plan order. False when the file
    ''' can't be read, e.g. while another program holds it open.
    ''' </summary>
    Public Shared Function ImportCSVLabData(ByVal filename As String) As Boolean
        Try
            ImportCSVDataWithOptions(filename, True)
        Catch ex As IO.IOException
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Finds the P, K, Mg and pH columns by their names; False unless all four are there.
    ''' </summary>
    Public Shared Function FindLabColumns() As Boolean
        LabResultPColumn = FindColumn("p")
        LabResultKColumn = FindColumn("k")
        LabResultMgColumn = FindColumn("mg")
        LabResultpHColumn = FindColumn("ph")
        Return LabResultPColumn <> -1 And LabResultKColumn <> -1 And LabResultMgColumn <> -1 And LabResultpHColumn <> -1
    End Function

    ''' <summary>
    ''' The first column whose name is one of names or starts with one followed by a space or a
    ''' bracket ("P (mg/l)" is a P column); -1 when there is none. Names are lower case.
    ''' </summary>
    Private Shared Function FindColumn(ByVal ParamArray names() As String) As Integer
        For Each name As String In names
            For column As Integer = 0 To CSVHeaderRow.Header.Count - 1
                Dim header As String = CSVHeaderRow.Header(column).Trim().ToLowerInvariant()
                If header = name OrElse header.StartsWith(name & " ") OrElse header.StartsWith(name & "(") Then Return column
            Next
        Next
        Return -1
    End Function

#End Region

#Region "Conversion to job files"

    ''' <summary>
    ''' A job of the given type for the rows read. The import form names its customer, farm and
    ''' field before it is written.
    ''' </summary>
    Private Shared Function NewJob(ByVal optypeId As Integer, ByVal opTypeName As String, ByVal opSubtypeName As String) As PWXML
        Dim xml As New PWXML
        xml.PWXMLHeader.OperatorId = -1
        xml.PWXMLHeader.OperatorName = "From CSV File"
        xml.PWXMLHeader.ImplementId = -1
        xml.PWXMLHeader.ImplementName = ""
        xml.PWXMLHeader.VehicleId = -1
        xml.PWXMLHeader.VehicleName = ""
        xml.PWXMLHeader.Units = 1
        xml.PWXMLHeader.Country = 0
        xml.PWXMLHeader.StartOfJob = xml.ConvertNowToISODateandTime()
        xml.PWXMLHeader.EndOfJob = xml.PWXMLHeader.StartOfJob
        xml.PWXMLHeader.OptypeId = optypeId
        xml.PWXMLHeader.OpTypeName = opTypeName
        xml.PWXMLHeader.OpSubtypename = opSubtypeName
        Return xml
    End Function

    ''' <summary>
    ''' The value of the named column in a row, or 0 when the file has no such column.
    ''' </summary>
    Private Shared Function ValueOf(ByVal row As CSVRow, ByVal column As Integer) As Double
        Return If(column = -1, 0, row.Values(column))
    End Function

    ''' <summary>
    ''' The rows in file order as the corners of a field boundary, with its area.
    ''' </summary>
    Public Shared Function ConvertCSVDataToBoundaryPwxml() As PWXML
        Dim xml As PWXML = NewJob(0, "Boundary", "")
        For Each row As CSVRow In hf
            xml.AddPointToJob(row.Values(LongitudeColumn), row.Values(LatitudeColumn), 0, 0, 0, 0, 0, 0, "")
        Next
        xml.PWXMLHeader.JobSizeHa = Math.Round(xml.CalcAreaOfPolygon(), 1)
        xml.CalcSquareExtents()
        Return xml
    End Function

    ''' <summary>
    ''' Soil sample points as a sampling job: each row a point, with a value column for every
    ''' column of the file other than latitude and longitude.
    ''' </summary>
    Public Shared Function ConvertCSVDataToSoilSamplesPwxml() As PWXML
        Dim xml As PWXML = NewJob(PWXMLv4.PWT_OPTYPES.SAMPLING, "PointValues", "Soil Samples")
        Dim valueColumns As New List(Of Integer)
        For column As Integer = 0 To CSVHeaderRow.Header.Count - 1
            If column <> LatitudeColumn And column <> LongitudeColumn Then
                valueColumns.Add(column)
                xml.AddPointValueColumn(CSVHeaderRow.Header(column))
            End If
        Next
        For Each row As CSVRow In hf
            Dim point As Long = xml.AddPointValuePoint(row.Values(LongitudeColumn), row.Values(LatitudeColumn))
            For i As Integer = 0 To valueColumns.Count - 1
                xml.SetPointValueValue(point, i, ValueOf(row, valueColumns(i)))
            Next
        Next
        xml.CalcSquareExtents()
        Return xml
    End Function

    ''' <summary>
    ''' Point data as applied-rate points, named after the file. Altitude, Speed, Target rate and
    ''' Rate (the actual rate) are read from the columns of those names, when there.
    ''' </summary>
    Public Shared Function ConvertCSVDataToPointDataPwxml(ByVal filename As String) As PWXML
        Return ConvertCSVDataToPointsPwxml(NewJob(PWXMLv4.PWT_OPTYPES.APPLIEDRATE, "As Applied", filename))
    End Function

    ''' <summary>
    ''' A GPS data log as a logged track in file order, named after the file; each point keeps
    ''' the Time column's text as its time stamp.
    ''' </summary>
    Public Shared Function ConvertCSVDataToGPSLogPwxml(ByVal filename As String) As PWXML
        Dim xml As PWXML = ConvertCSVDataToPointsPwxml(NewJob(PWXMLv4.PWT_OPTYPES.HARVEST, "GPS Log", filename))
        Dim timeColumn As Integer = FindColumn("time", "timestamp")
        If timeColumn <> -1 Then
            For i As Integer = 0 To xml.PWXMLPointCount - 1
                xml.PWXMLPoints(i).TimeStamp = CSVDataString(i).Values(timeColumn)
            Next
        End If
        Return xml
    End Function

    Private Shared Function ConvertCSVDataToPointsPwxml(ByVal xml As PWXML) As PWXML
        Dim altitudeColumn As Integer = FindColumn("altitude", "alt")
        Dim speedColumn As Integer = FindColumn("speed")
        Dim targetRateColumn As Integer = FindColumn("target rate", "target")
        Dim actualRateColumn As Integer = FindColumn("rate", "actual rate")
        For Each row As CSVRow In hf
            xml.AddPointToJob(row.Values(LongitudeColumn), row.Values(LatitudeColumn), ValueOf(row, altitudeColumn), 0, 0,
                              ValueOf(row, speedColumn), ValueOf(row, targetRateColumn), ValueOf(row, actualRateColumn), "")
        Next
        xml.CalcSquareExtents()
        Return xml
    End Function

    ''' <summary>
    ''' Conductivity readings as an EC point values job (Shallow, Deep and Altitude), from the
    ''' columns the user picked.
    ''' </summary>
    Public Shared Function ConvertCSVDataToPointDataConductivityPwxml(ByVal longitudeColumn As Short, ByVal latitudeColumn As Short, ByVal shallowColumn As Short, ByVal deepColumn As Short, ByVal altitudeColumn As Short) As PWXML
        Dim xml As PWXML = NewJob(8, "PointValues", "EC Data")
        xml.AddPointValueColumn("Shallow")
        xml.AddPointValueColumn("Deep")
        xml.AddPointValueColumn("Altitude")
        For Each row As CSVRow In hf
            Dim point As Long = xml.AddPointValuePoint(row.Values(longitudeColumn), row.Values(latitudeColumn))
            xml.SetPointValueValue(point, 0, row.Values(shallowColumn))
            xml.SetPointValueValue(point, 1, row.Values(deepColumn))
            xml.SetPointValueValue(point, 2, row.Values(altitudeColumn))
        Next
        xml.CalcSquareExtents()
        Return xml
    End Function

#End Region

End Class
