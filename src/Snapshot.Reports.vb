Imports System.Drawing.Imaging
Imports Patchwork.Libraries.PWXML.Win32
Imports BlackBoxCore.ReportingWS

''' <summary>
''' The farm and carbon reports' map pictures: a job drawn as CreateSnapshotFromPWXMLUsingMercator
''' draws it, with the field boundary and the sample results written on it.
''' </summary>
Partial Public Class Snapshot

    ''' <summary>
    ''' A nutrient map with each sample's result (displayPPM) and index (displayIndex; pH has
    ''' none, so its result is shown instead) at the sample's position.
    ''' </summary>
    Public Shared Sub CreateSnapshotFromPWXMLUsingMercatorForNutrientWithPPM(ByVal nutrientFilename As String, ByVal width As Integer, ByVal height As Integer,
                                                                             ByVal displayPPM As Boolean, ByVal displayIndex As Boolean, ByVal nutrient As String, ByVal samples As FarmPKReportSamplesDTO())
        DrawWithSamples(nutrientFilename, "", width, height, samples, Function(sample) SampleLabels(sample, nutrient, displayPPM, displayIndex))
    End Sub

    ''' <summary>
    ''' A VRT map over its field boundary, labelled as CreateSnapshotFromPWXMLUsingMercatorForNutrientWithPPM.
    ''' </summary>
    Public Shared Sub CreateSnapshotFromPWXMLUsingMercatorForVRT(ByVal vrtFilename As String, ByVal boundaryFilename As String, ByVal width As Integer, ByVal height As Integer,
                                                                 ByVal displayPPM As Boolean, ByVal displayIndex As Boolean, ByVal nutrient As String, ByVal samples As FarmPKReportSamplesDTO())
        DrawWithSamples(vrtFilename, boundaryFilename, width, height, samples, Function(sample) SampleLabels(sample, nutrient, displayPPM, displayIndex))
    End Sub

    ''' <summary>
    ''' A pH map with each sample's pH when displaypH is set.
    ''' </summary>
    Public Shared Sub CreateSnapshotFromPWXMLUsingMercatorForNutrientWithpH(ByVal nutrientFilename As String, ByVal width As Integer, ByVal height As Integer,
                                                                            ByVal displaypH As Boolean, ByVal samples As FarmpHReportSamplesDTO())
        DrawWithSamples(nutrientFilename, "", width, height, samples, Function(sample) If(displaypH, {sample.pHResult.ToString()}, New String() {}))
    End Sub

    ''' <summary>
    ''' A lime map over its field boundary with each sample's pH when displaypH is set.
    ''' </summary>
    Public Shared Sub CreateSnapshotFromPWXMLUsingMercatorForLime(ByVal limeFilename As String, ByVal boundaryFilename As String, ByVal width As Integer, ByVal height As Integer,
                                                                  ByVal displaypH As Boolean, ByVal samples As FarmpHReportSamplesDTO())
        DrawWithSamples(limeFilename, boundaryFilename, width, height, samples, Function(sample) If(displaypH, {sample.pHResult.ToString()}, New String() {}))
    End Sub

    ''' <summary>
    ''' The field boundary filled in one colour, saved as the PNG pngFilename (800 × 800).
    ''' </summary>
    Public Shared Sub CreateSnapshotFromPWXMLUsingMercatorForCarbonBoundary(ByVal boundaryFilename As String, ByVal fillColour As Color, ByVal edgeColour As Color,
                                                                            ByVal edgeThickness As Single, ByVal pngFilename As String)
        Dim boundary As PWXML = LoadJob(boundaryFilename)
        If boundary Is Nothing Then Return
        Using canvas As New SnapshotCanvas(JobExtents(boundary), 800, 800)
            Dim ring As PointF() = boundary.PWXMLPoints.Take(boundary.PWXMLPointCount).Select(Function(p) canvas.ToPixel(p.Longitude, p.Latitude)).ToArray()
            canvas.Surface.FillPolygon(New SolidBrush(fillColour), ring)
            canvas.DrawRing(ring, edgeColour, edgeThickness)
            canvas.Picture.Save(pngFilename, ImageFormat.Png)
        End Using
    End Sub

    ''' <summary>
    ''' The text written at a P, K and Mg report sample: its result, then its index.
    ''' </summary>
    Private Shared Function SampleLabels(ByVal sample As FarmPKReportSamplesDTO, ByVal nutrient As String, ByVal displayPPM As Boolean, ByVal displayIndex As Boolean) As String()
        Dim labels As New List(Of String)
        Dim result As Single
        Dim index As String
        Select Case nutrient
            Case "P" : result = sample.PResult : index = FarmReportBuilder.CalculateIndexString(sample.PIndex)
            Case "K" : result = sample.KResult : index = FarmReportBuilder.CalculateIndexString(sample.KIndex)
            Case "Mg" : result = sample.MgResult : index = FarmReportBuilder.CalculateIndexString(sample.MgIndex)
            Case Else : result = sample.pHResult : index = sample.pHResult.ToString()
        End Select
        If displayPPM Then labels.Add(result.ToString())
        If displayIndex Then labels.Add(index)
        Return labels.ToArray()
    End Function

    ''' <summary>
    ''' The job over its field boundary ("" for none) in one picture beside the job, and each
    ''' sample's labels one under another at its position.
    ''' </summary>
    Private Shared Sub DrawWithSamples(Of TSample)(ByVal xmlFilename As String, ByVal boundaryFilename As String, ByVal width As Integer, ByVal height As Integer,
                                                   ByVal samples As TSample(), ByVal labelsOf As Func(Of TSample, String()))
        Dim job As PWXML = LoadJob(xmlFilename)
        If job Is Nothing Then Return
        Dim boundary As PWXML = If(boundaryFilename = "", Nothing, LoadJob(boundaryFilename))
        Dim area As MapExtents = JobExtents(job)
        If boundary IsNot Nothing Then
            area = New MapExtents(Math.Min(area.MinX, boundary.PWXMLHeader.MinX), Math.Min(area.MinY, boundary.PWXMLHeader.MinY),
                                  Math.Max(area.MaxX, boundary.PWXMLHeader.MaxX), Math.Max(area.MaxY, boundary.PWXMLHeader.MaxY))
        End If

        Using canvas As New SnapshotCanvas(area, width, height)
            canvas.DrawJob(job, Color.Black)
            If boundary IsNot Nothing Then canvas.DrawJob(boundary, Color.Black)
            For Each sample As TSample In If(samples, New TSample() {})
                Dim labels As String() = labelsOf(sample)
                Dim position As Object = sample
                For line As Integer = 0 To labels.Length - 1
                    canvas.DrawLabel(position.Longitude, position.Latitude, labels(line), line * 12)
                Next
            Next
            canvas.Save(xmlFilename)
        End Using
    End Sub

End Class
