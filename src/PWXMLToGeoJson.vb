Imports System.IO
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Patchwork.Libraries.PWXML.Win32

''' <summary>
''' Writes a job file as a GeoJSON FeatureCollection (longitude before latitude). A boundary is one
''' polygon; zone, rate and contour polygons are polygons with their rate or values; sample points
''' are points named by their label; point values are points with a property per value column.
''' The collection carries the field, the job type and the scan date.
''' </summary>
Public Class PWXMLToGeoJson

    ''' <summary>
    ''' False when the job file can't be read or the GeoJSON file can't be written.
    ''' </summary>
    Public Shared Function ExportPWXMLToGeoJson(ByVal xmlFilename As String, ByVal jsonFilename As String, ByVal scanDate As Date) As Boolean
        Dim job As New PWXML
        If Not job.LoadXMLFile(xmlFilename) Then Return False
        job.ReadWholeJob()

        Dim features As New JArray
        If job.PWXMLHeader.OptypeId = 0 Then
            features.Add(Feature(Polygon(job.PWXMLPoints.Take(job.PWXMLPointCount).Select(Function(p) {p.Longitude, p.Latitude})), New JObject))
        Else
            For Each point In job.PWXMLPoints.Take(job.PWXMLPointCount)
                features.Add(Feature(New JObject From {{"type", "Point"}, {"coordinates", New JArray(point.Longitude, point.Latitude)}}, New JObject From {{"name", point.Text}}))
            Next
        End If
        For zone As Integer = 0 To job.PWXMLPolyLineCount - 1
            Dim line As PWXMLPolyLineType = job.PWXMLPolyLine(zone)
            features.Add(Feature(Polygon(line.Points.Take(line.NumPoints).Select(Function(p) {p.Longitude, p.Latitude})), New JObject From {{"zone", zone + 1}}))
        Next
        For Each vrt In job.PWXMLPolyVRTPolygons.Take(job.PWXMLPolyVRTPolygonsCount)
            features.Add(Feature(Polygon(vrt.Points.Take(vrt.PointsCount).Select(Function(p) {p.Longitude, p.Latitude})), New JObject From {{job.PWXMLPolyVRTRateColumnNames(0), vrt.Rates(0)}}))
        Next
        For Each contour In job.PWXMLContourMap.Polygons.Take(job.PWXMLContourMap.PolygonCount)
            features.Add(Feature(Polygon(contour.Points.Take(contour.PointCount).Select(Function(p) {p.Longitude, p.Latitude})), Values(job.PWXMLContourMap.ValueNames, contour.Values)))
        Next
        For Each pointValue In job.PWXMLPointValues.PointValues.Take(job.PWXMLPointValues.PointValuesCount)
            features.Add(Feature(New JObject From {{"type", "Point"}, {"coordinates", New JArray(pointValue.Point.Longitude, pointValue.Point.Latitude)}}, Values(job.PWXMLPointValues.ValueNames, pointValue.Values)))
        Next

        Dim collection As New JObject From {
            {"type", "FeatureCollection"},
            {"field", job.PWXMLHeader.FieldName},
            {"jobType", job.PWXMLHeader.OpTypeName},
            {"scanDate", scanDate.ToString("yyyy-MM-dd'T'HH:mm:ss", Globalization.CultureInfo.InvariantCulture)},
            {"features", features}}
        Try
            File.WriteAllText(jsonFilename, collection.ToString(Formatting.None))
        Catch ex As IOException
            Return False
        End Try
        Return True
    End Function

    Private Shared Function Feature(ByVal geometry As JObject, ByVal properties As JObject) As JObject
        Return New JObject From {{"type", "Feature"}, {"geometry", geometry}, {"properties", properties}}
    End Function

    ''' <summary>
    ''' A polygon of one ring, closed as GeoJSON wants it.
    ''' </summary>
    Private Shared Function Polygon(ByVal corners As IEnumerable(Of Double())) As JObject
        Dim ring As New JArray(corners.Select(Function(c) New JArray(c(0), c(1))))
        If ring.Count > 0 AndAlso Not JToken.DeepEquals(ring.First, ring.Last) Then ring.Add(ring.First.DeepClone())
        Dim rings As New JArray
        rings.Add(ring)
        Return New JObject From {{"type", "Polygon"}, {"coordinates", rings}}
    End Function

    Private Shared Function Values(ByVal names() As String, ByVal numbers() As Double) As JObject
        Dim properties As New JObject
        For i As Integer = 0 To Math.Min(names.Length, numbers.Length) - 1
            properties(names(i)) = numbers(i)
        Next
        Return properties
    End Function

End Class
