' Loads comma-separated point readings from a text file and keeps only those inside a boundary
' read from an XML file. It then averages the kept values. ReadGridValues drives this: it loads
' the boundary, turns each line into a PointValue, applies the boundary test, and finally calls
' CalculateMean to set MeanValue. A failure to load the boundary, open the file or parse a line
' returns False. MeanValue keeps its -1 default until a read succeeds.
Imports System.Threading.Thread
Imports System.Drawing.Drawing2D
Imports System.IO
Public Class PointValue
    Public GPSx As Double
    Public GPSy As Double
    Public Value As Double
End Class
Public Class PointData

    Public PointValues As New List(Of PointValue)
    Public MeanValue As Double = -1
    Public Function ReadGridValues(ByVal Filename As String, ByVal BoundaryXMLFilename As String)


        Dim thisPWXML As New Patchwork.Libraries.PWXML.Win32.PWXML

        If thisPWXML.LoadXMLFile(BoundaryXMLFilename) = False Then Return False
        thisPWXML.ReadBoundaryJob()

        Dim thisfile As StreamReader
        Try
            thisfile = New StreamReader(Filename)
        Catch ex As Exception
            Return False
        End Try

        Try
            Do

                ' Columns are x, y, value in that order; a missing or non-numeric column throws
                ' and is caught below.
                Dim s As String() = thisfile.ReadLine().Split(",")
                If s.Count > 0 Then

                    Dim NewPointValue As New PointValue
                    NewPointValue.GPSx = Convert.ToDouble(s(0))
                    NewPointValue.GPSy = Convert.ToDouble(s(1))
                    NewPointValue.Value = Convert.ToDouble(s(2))

                    ' Points outside the boundary are dropped without notice, so PointValues can
                    ' end up empty.
                    If thisPWXML.InBoundaryByLatLng(NewPointValue.GPSx, NewPointValue.GPSy) = True Then
                        PointValues.Add(NewPointValue)
                    End If


                End If

            Loop Until thisfile.EndOfStream

        Catch ex As Exception

            ' Closes the reader before returning so a bad line does not leave the file open.
            thisfile.Close()
            Return False

        End Try


        thisfile.Close()


        CalculateMean()


        Return True

    End Function

    Private Sub CalculateMean()

        Dim total As Double = 0
        For pointIndex As Integer = 0 To PointValues.Count - 1
            total = total + PointValues(pointIndex).Value
        Next

        ' With no kept points this divides 0 by 0, which for Double yields NaN rather than
        ' throwing.
        MeanValue = total / PointValues.Count

    End Sub


End Class
