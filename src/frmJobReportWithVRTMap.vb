''' <summary>
''' The job map report for VRT jobs: under each job its application rates with their map colours,
''' from the legend kept beside the job file in LocalStorage.
''' </summary>
Public Class frmJobReportWithVRTMap

    Protected Overrides Function DrawJobDetails(g As Graphics, job As Job, y As Single) As Single
        Dim legend As New SnapshotLegend(False)
        Dim legendFilename As String = legend.LegendFileNameFromFilename(FileHelper.BuildLocalFilename(job.XMLFilename))
        If Not IO.File.Exists(legendFilename) Then Return y
        legend.ReadLegend(legendFilename)
        ' Ten rates to a line, each a colour box with its rate.
        For c = 0 To legend.colors.Count - 1
            Dim x As Single = 50 + (c Mod 10) * 70
            Dim rowY As Single = y + (c \ 10) * 14
            Using colorBrush As New SolidBrush(legend.colors(c))
                g.FillRectangle(colorBrush, x, rowY, 12, 12)
            End Using
            ReportHelper.DrawLeftText(g, legend.text(c), 7, x + 15, rowY)
        Next
        Return y + ((legend.colors.Count + 9) \ 10) * 14 + 4
    End Function

End Class
