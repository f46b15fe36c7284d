Imports System.Globalization
Imports System.IO

''' <summary>
''' The area a snapshot image covers, in degrees (X longitude, Y latitude), kept in a .ext file
''' beside the job file so the image can be laid over a map.
''' </summary>
Public Class SnapshotExtents
    Inherits MapExtents

    Public Function ExtentsFileNameFromFilename(ByVal filename As String) As String
        Return Path.ChangeExtension(filename, "ext")
    End Function

    ''' <summary>
    ''' Writes MinX, MinY, MaxX and MaxY, one to a line, beside filename.
    ''' </summary>
    Public Sub WriteExtentsFile(ByVal filename As String)
        File.WriteAllLines(ExtentsFileNameFromFilename(filename), {MinX, MinY, MaxX, MaxY}.Select(Function(v) v.ToString("R", CultureInfo.InvariantCulture)))
    End Sub

End Class
