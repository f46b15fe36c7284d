Imports System.IO
Imports System.IO.Compression

''' <summary>
''' Zips a job file for upload: the archive sits beside the file, with the same name and a .zip
''' extension, and holds the file under its own name.
''' </summary>
Public Class C1ZipUtil

    Public Function XMLToZipFilename(ByVal filename As String) As String
        Return Path.ChangeExtension(filename, "zip")
    End Function

    ''' <summary>
    ''' Replaces any archive made earlier from the same file.
    ''' </summary>
    Public Sub CompressThisFile(ByVal filename As String)
        Dim zipFilename As String = XMLToZipFilename(filename)
        If File.Exists(zipFilename) Then File.Delete(zipFilename)
        Using archive As ZipArchive = ZipFile.Open(zipFilename, ZipArchiveMode.Create)
            archive.CreateEntryFromFile(filename, Path.GetFileName(filename))
        End Using
    End Sub

End Class
