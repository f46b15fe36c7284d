Imports GMap.NET
Imports Patchwork.Libraries.PWXML.Win32

''' <summary>
''' The selected field's boundary, as BoundaryHelper last read it, and the sample results of the
''' selected sample plan: their geometry and the job files the map builders read.
''' </summary>
Partial Public Class CustomerData

    Public Shared CurrentBoundary As New List(Of BoundaryPoint)
    ''' <summary>
    ''' Centre of the extents ReadExtents last read: X longitude, Y latitude.
    ''' </summary>
    Public Shared CurrentCenterX As Double
    Public Shared CurrentCenterY As Double
    ''' <summary>
    ''' Extents of the current boundary on the UTM grid (metres), set by
    ''' CalcExtentsOfCurrentBoundaryInGridCoords.
    ''' </summary>
    Public Shared BoundaryGridMinX As Double
    Public Shared BoundaryGridMaxX As Double
    Public Shared BoundaryGridMinY As Double
    Public Shared BoundaryGridMaxY As Double

    Public Shared Function GetBoundaryAsLatLng() As List(Of PointLatLng)
        Return CurrentBoundary.Select(Function(p) New PointLatLng(p.Lat, p.Lng)).ToList()
    End Function

    Public Shared Sub CalcCurrentCenter()
        CurrentCenterX = CurrentMinX + (CurrentMaxX - CurrentMinX) / 2
        CurrentCenterY = CurrentMinY + (CurrentMaxY - CurrentMinY) / 2
    End Sub

    ''' <summary>
    ''' Area of the current boundary in hectares.
    ''' </summary>
    Public Shared Function CalcAreaOfCurrentBoundary() As Double
        Return CurrentBoundaryJob().CalcAreaOfPolygon()
    End Function

    ''' <summary>
    ''' The current boundary as a boundary job.
    ''' </summary>
    Private Shared Function CurrentBoundaryJob() As PWXML
        Dim job As New PWXML
        job.PWXMLHeader.OptypeId = 0
        job.PWXMLHeader.OpTypeName = "Boundary"
        For Each point As BoundaryPoint In CurrentBoundary
            job.AddPointToJob(point.Lng, point.Lat, 0, 0, 0, 0, 0, 0, "")
        Next
        Return job
    End Function

    ''' <summary>
    ''' Gives each boundary point its grid position (GPSHelper's zone) and sets BoundaryGridMinX
    ''' to BoundaryGridMaxY around them.
    ''' </summary>
    Public Shared Sub CalcExtentsOfCurrentBoundaryInGridCoords()
        For Each point As BoundaryPoint In CurrentBoundary
            GPSHelper.ConvertGPSToMap(point.Lng, point.Lat, point.GridX, point.GridY)
        Next
        BoundaryGridMinX = CurrentBoundary.Min(Function(p) p.GridX)
        BoundaryGridMaxX = CurrentBoundary.Max(Function(p) p.GridX)
        BoundaryGridMinY = CurrentBoundary.Min(Function(p) p.GridY)
        BoundaryGridMaxY = CurrentBoundary.Max(Function(p) p.GridY)
    End Sub

    ''' <summary>
    ''' Whether a grid position lies inside the current boundary, whose grid positions
    ''' CalcExtentsOfCurrentBoundaryInGridCoords has set.
    ''' </summary>
    Public Shared Function InBoundaryPolygon(ByVal gridx As Double, ByVal gridy As Double) As Boolean
        Return ZonePolygon.InRing(gridx, gridy, CurrentBoundary.Select(Function(p) p.GridX).ToList(), CurrentBoundary.Select(Function(p) p.GridY).ToList())
    End Function

    ''' <summary>
    ''' Writes the current boundary, under the field's names, to boundary.xml in the data folder,
    ''' where the map builders read it.
    ''' </summary>
    Public Shared Sub BuildXmlFileForBoundary(ByVal customerIndex As Long, ByVal farmIndex As Long, ByVal fieldIndex As Long)
        Dim job As PWXML = CurrentBoundaryJob()
        NameJobAfterField(job, customerIndex, farmIndex, fieldIndex)
        job.WriteXMLDataToDisk(FileHelper.DataFolder & "boundary.xml", "BBCore", True, "WT3")
    End Sub

    ''' <summary>
    ''' Writes the sample results' positions and their nutrient values ("P", "K", "Mg" or "pH") to
    ''' sample.xml in the data folder, as a point-values job with one column named nutrient.
    ''' </summary>
    Public Shared Sub BuildXmlFileForSamples(ByVal customerIndex As Long, ByVal farmIndex As Long, ByVal fieldIndex As Long, ByVal nutrient As String)
        Dim job As New PWXML
        NameJobAfterField(job, customerIndex, farmIndex, fieldIndex)
        job.PWXMLHeader.OptypeId = 8
        job.PWXMLHeader.OpTypeName = "PointValues"
        job.AddPointValueColumn(nutrient)
        Dim values As List(Of Double) = SampleValues(nutrient)
        For i As Integer = 0 To SampleResults.Count - 1
            job.SetPointValueValue(job.AddPointValuePoint(SampleResults(i).Longitude, SampleResults(i).Latitude), 0, values(i))
        Next
        job.WriteXMLDataToDisk(FileHelper.DataFolder & "sample.xml", "BBCore", True, "WT3")
    End Sub

    Private Shared Sub NameJobAfterField(ByVal job As PWXML, ByVal customerIndex As Long, ByVal farmIndex As Long, ByVal fieldIndex As Long)
        Dim customer = Customers(CInt(customerIndex))
        Dim farm = customer.Farms(CInt(farmIndex))
        Dim field = farm.Fields(CInt(fieldIndex))
        job.PWXMLHeader.CustomerId = customer.Guid
        job.PWXMLHeader.CustomerName = customer.CompanyName
        job.PWXMLHeader.FarmId = farm.Guid
        job.PWXMLHeader.FarmName = farm.Name
        job.PWXMLHeader.FieldId = field.Guid
        job.PWXMLHeader.FieldName = field.Name
    End Sub

    ''' <summary>
    ''' Each sample result's value of a nutrient ("P", "K", "Mg" or "pH"), in sample order.
    ''' </summary>
    Private Shared Function SampleValues(ByVal nutrient As String) As List(Of Double)
        Select Case nutrient
            Case "P" : Return SampleResults.Select(Function(s) CDbl(s.SamplePValue)).ToList()
            Case "K" : Return SampleResults.Select(Function(s) CDbl(s.SampleKValue)).ToList()
            Case "Mg" : Return SampleResults.Select(Function(s) CDbl(s.SampleMgValue)).ToList()
            Case Else : Return SampleResults.Select(Function(s) CDbl(s.SamplePhValue)).ToList()
        End Select
    End Function

    ''' <summary>
    ''' Lowest, highest or mean sample value of a nutrient; 0 without samples.
    ''' </summary>
    Private Shared Function SampleStatistic(ByVal nutrient As String, ByVal statistic As Func(Of List(Of Double), Double)) As Double
        Dim values As List(Of Double) = SampleValues(nutrient)
        Return If(values.Count = 0, 0, statistic(values))
    End Function

    Public Shared Function CalcMinPSampleValue() As Double
        Return SampleStatistic("P", Function(v) v.Min())
    End Function

    Public Shared Function CalcMaxPSampleValue() As Double
        Return SampleStatistic("P", Function(v) v.Max())
    End Function

    Public Shared Function CalcAveragePSampleValue() As Double
        Return SampleStatistic("P", Function(v) v.Average())
    End Function

    Public Shared Function CalcMinKSampleValue() As Double
        Return SampleStatistic("K", Function(v) v.Min())
    End Function

    Public Shared Function CalcMaxKSampleValue() As Double
        Return SampleStatistic("K", Function(v) v.Max())
    End Function

    Public Shared Function CalcAverageKSampleValue() As Double
        Return SampleStatistic("K", Function(v) v.Average())
    End Function

    Public Shared Function CalcMinMgSampleValue() As Double
        Return SampleStatistic("Mg", Function(v) v.Min())
    End Function

    Public Shared Function CalcMaxMgSampleValue() As Double
        Return SampleStatistic("Mg", Function(v) v.Max())
    End Function

    Public Shared Function CalcAverageMgSampleValue() As Double
        Return SampleStatistic("Mg", Function(v) v.Average())
    End Function

    Public Shared Function CalcMinpHSampleValue() As Double
        Return SampleStatistic("pH", Function(v) v.Min())
    End Function

    Public Shared Function CalcMaxpHSampleValue() As Double
        Return SampleStatistic("pH", Function(v) v.Max())
    End Function

    Public Shared Function CalcAveragepHSampleValue() As Double
        Return SampleStatistic("pH", Function(v) v.Average())
    End Function

End Class
