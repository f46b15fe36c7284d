' Keeps the points of a boundary being drawn in one shared list, measures it and publishes it as a
' job. Points are added, removed or cleared one at a time and read back as map coordinates.
' GetLength sums segment distances through GPSHelper, and GetArea converts the points to UTM and
' applies the shoelace formula. BuildXML reads the same list to write a PWXML boundary file, then
' compresses it, draws a snapshot, registers the job with the web service and uploads the results,
' so the boundary must be complete before it is called.
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports System.Math
Imports Patchwork.Libraries.PWXML.Win32

''' <summary>
''' x holds longitude and y latitude, as GetNewBoundaryPoint and the UTM conversion read them; gridx
''' and gridy are only filled by the area calculation, as UTM easting and northing.
''' </summary>
Public Class NewBoundaryPoint
    Public x As Double
    Public y As Double
    Public gridx As Double
    Public gridy As Double
    Public Sub New(ByVal newx As Double, ByVal newy As Double)
        x = newx
        y = newy
    End Sub
End Class

''' <summary>
''' Class to handle new boundary drawing
''' </summary>
Public Class NewBoundary


    ''' <summary>
    ''' Shared across the whole process, so every caller edits the same boundary; points stay in
    ''' drawing order, which both length and area depend on.
    ''' </summary>
    Private Shared NewBoundaryPoints As New List(Of NewBoundaryPoint)
    Public Shared CurrentBoundaryMode As NewBoundaryMode

    Public Shared Sub ClearNewBoundaryPoints()
        NewBoundaryPoints.Clear()
    End Sub

    Public Shared Sub AddNewBoundaryPoint(ByVal x As Double, ByVal y As Double)
        NewBoundaryPoints.Add(New NewBoundaryPoint(x, y))
    End Sub

    Public Shared Sub DeleteLastNewBoundaryPoint()

        If NewBoundaryPoints.Count > 0 Then
            NewBoundaryPoints.RemoveAt(NewBoundaryPoints.Count - 1)
        End If
    End Sub

    ''' <summary>
    ''' index goes straight to the list, so an out-of-range value throws; PointLatLng takes latitude
    ''' first, hence y before x.
    ''' </summary>
    Public Shared Function GetNewBoundaryPoint(ByVal index As Long) As PointLatLng
        Return New PointLatLng(NewBoundaryPoints(index).y, NewBoundaryPoints(index).x)
    End Function

    Public Shared Function GetNumPoints() As Long
        Return NewBoundaryPoints.Count
    End Function


    Public Shared Function GetPoint(ByVal index As Long) As NewBoundaryPoint
        Return NewBoundaryPoints(index)
    End Function

    ''' <summary>
    ''' Each point is converted to map coordinates and the distances between consecutive points are
    ''' summed; the path is not closed back to the first point, and with zero or one point the loop
    ''' never runs and the result is 0.
    ''' </summary>
    Public Shared Function GetLength() As Double
        Dim TotalLength As Double
        For i As Integer = 0 To NewBoundaryPoints.Count - 2
            Dim pxa As Double
            Dim pya As Double
            Dim pxb As Double
            Dim pyb As Double
            GPSHelper.ConvertGPSToMap(NewBoundaryPoints(i).x, NewBoundaryPoints(i).y, pxa, pya)
            GPSHelper.ConvertGPSToMap(NewBoundaryPoints(i + 1).x, NewBoundaryPoints(i + 1).y, pxb, pyb)
            TotalLength += GPSHelper.CalcMapDistance(pxa, pya, pxb, pyb)
        Next
        Return TotalLength
    End Function

    Public Shared Function GetArea() As Double
        Return CalcAreaOfBoundary()
    End Function


    ''' <summary>
    ''' Calculates the area of the boundary in hectares using UTM grid coordinates
    ''' </summary>
    Private Shared Function CalcAreaOfBoundary() As Double
        Dim ResultingArea As Double = 0.0
        Dim UTM As New Patchwork.Libraries.UTMConversion.UTMConvert
        Dim area1 As Double
        Dim area2 As Double
        ' -1 marks an empty boundary, so callers can tell it apart from a real area of 0.
        If NewBoundaryPoints.Count = 0 Then
            Return -1
        End If
        ' The UTM zone is chosen once from the first point's longitude, before any point is
        ' converted.
        UTM.Lon = NewBoundaryPoints(0).x
        UTM.CalcUTMZone()

        ' If the ring is not closed, the first point is appended to the shared list so the sum
        ' below includes the final edge; DeleteLastNewBoundaryPoint at the end removes the last
        ' point again before returning.
        If NewBoundaryPoints(0).x <> NewBoundaryPoints(NewBoundaryPoints.Count - 1).x Or NewBoundaryPoints(0).y <> NewBoundaryPoints(NewBoundaryPoints.Count - 1).y Then
            AddNewBoundaryPoint(NewBoundaryPoints(0).x, NewBoundaryPoints(0).y)
        End If

        'Convert to UTM
        For i As Integer = 0 To NewBoundaryPoints.Count - 1
            UTM.Lon = NewBoundaryPoints(i).x
            UTM.Lat = NewBoundaryPoints(i).y
            UTM.LLtoUTM()
            NewBoundaryPoints(i).gridx = UTM.UTMEasting
            NewBoundaryPoints(i).gridy = UTM.UTMNorthing
        Next
        ResultingArea = 0.0
        'Calculate Area
        For i As Integer = 0 To NewBoundaryPoints.Count - 2
            area1 = NewBoundaryPoints(i).gridx * NewBoundaryPoints(i + 1).gridy
            area2 = NewBoundaryPoints(i + 1).gridx * NewBoundaryPoints(i).gridy
            ResultingArea += (area1 - area2)
        Next
        ' Easting and northing are in metres, so halving gives square metres and dividing by 10000
        ' gives hectares: for a 100 m square (0,0),(100,0),(100,100),(0,100),(0,0) the four terms
        ' are 0, 10000, 10000 and 0, the sum 20000, halved to 10000 m², which is 1 hectare.
        ResultingArea = ResultingArea / 2.0 / 10000.0
        ' The sign follows the drawing direction, negative for clockwise, so it is dropped.
        If ResultingArea < 0 Then ResultingArea *= -1
        DeleteLastNewBoundaryPoint()
        Return ResultingArea
    End Function

    ''' <summary>
    ''' Returns False only when the user declines to retry the job registration; in that case the
    ''' local XML, zip and snapshot have already been written but nothing is uploaded.
    ''' </summary>
    Public Shared Function BuildXML(ByVal CustomerGuid As String, ByVal FarmGuid As String, ByVal FieldGuid As String) As Boolean

        Dim NewXML As New Patchwork.Libraries.PWXML.Win32.PWXML
        Dim FileName As String
        Dim OutFileName As String

        NewXML.PWXMLHeader.CustomerId = CustomerGuid
        NewXML.PWXMLHeader.CustomerName = CustomerData.GetCustomerNameFromGuid(CustomerGuid)
        NewXML.PWXMLHeader.FarmId = FarmGuid
        NewXML.PWXMLHeader.FarmName = CustomerData.GetFarmNameFromGuid(CustomerGuid, FarmGuid)
        NewXML.PWXMLHeader.FieldId = FieldGuid
        NewXML.PWXMLHeader.FieldName = CustomerData.GetFieldNameFromGuid(CustomerGuid, FarmGuid, FieldGuid)
        NewXML.PWXMLHeader.OptypeId = 0
        NewXML.PWXMLHeader.OpTypeName = "Boundary"
        ' Area and length are taken from the shared list as it stands now, and GetArea is called
        ' again for the registration below.
        NewXML.PWXMLHeader.JobSizeHa = GetArea()
        NewXML.PWXMLHeader.JobLengthM = GetLength()
        NewXML.PWXMLHeader.StartOfJob = NewXML.ConvertDateToISODateandTime(Now)
        NewXML.PWXMLHeader.EndOfJob = NewXML.ConvertDateToISODateandTime(Now)
        NewXML.PWXMLHeader.Units = 1
        For i As Integer = 0 To NewBoundaryPoints.Count - 1
            NewXML.AddPointToJob(NewBoundaryPoints(i).x, NewBoundaryPoints(i).y, 0, 0, 0, 0, 0, 0, "")
        Next
        FileName = NewXML.CreateXMLFileNameOnly()
        OutFileName = FileHelper.LocalStorage & FileName
        NewXML.WriteXMLDataToDisk(OutFileName, "BBCore", True, "WT3")

        Dim zipper As New C1ZipUtil
        zipper.CompressThisFile(OutFileName)
        BlackBoxCore.Snapshot.CreateSnapshotFromPWXMLUsingMercator(OutFileName, "", 600, 600, True, "", Color.White, "", Nothing)
        ' Despite its name, retrycount is a success flag: the web call is repeated after each
        ' failure for as long as the user answers Yes.
        Dim retrycount As Boolean = False
        Do
            Try
                BBCoreWSHelper.AddBoundaryJobToWT3DB(CustomerGuid, FarmGuid, FieldGuid, FileName, GetArea())
                retrycount = True
            Catch ex As Exception
                If MsgBox("Connection WebTrack3 has timed out.", MsgBoxStyle.YesNo, " Retry Y/N") = MsgBoxResult.No Then
                    Return False
                End If
            End Try

        Loop Until retrycount

        Dim filenames As New List(Of String)
        filenames.Add(OutFileName)
        filenames.Add(zipper.XMLToZipFilename(OutFileName))

        ' The first upload sends the XML and zip to the Maps folder; the second sends those plus
        ' the snapshot and extents files, whose names are derived from OutFileName, to Processed.
        BlackBoxCore.WebSync.UploadListOfFiles(filenames.ToArray, ServerFolder.Maps, False)
        Dim files As New List(Of String)
        Dim snapext As New SnapshotExtents

        files.Add(OutFileName)
        files.Add(zipper.XMLToZipFilename(OutFileName))
        files.Add(Snapshot.SnapShotFileNameFromFilename(OutFileName))
        files.Add(snapext.ExtentsFileNameFromFilename(OutFileName))
        BlackBoxCore.WebSync.UploadListOfFiles(files.ToArray, ServerFolder.Processed, False)
        Return True
    End Function

End Class
