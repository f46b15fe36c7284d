Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports BlackBoxCore.BBCoreWS

''' <summary>
''' Moves job files between LocalStorage and the server's folders (inbox, maps, processed), and
''' imports the definitions file named on the command line.
''' </summary>
Public Class WebSync

    ''' <summary>
    ''' Sends each file that exists, under its own name, to the server folder. With
    ''' deleteAfterUpload the local copies are deleted once sent.
    ''' </summary>
    Public Shared Sub UploadListOfFiles(ByVal filenames() As String, ByVal folder As ServerFolder, ByVal deleteAfterUpload As Boolean)
        For Each filename As String In filenames
            If File.Exists(filename) Then
                EndPoints.GetBlackBoxCoreService().UploadFile(BBCoreWSHelper.APIKey, BBCoreWSHelper.UserGuidCheck().ToString(), folder.ToString().ToLowerInvariant(), Path.GetFileName(filename), File.ReadAllBytes(filename))
                If deleteAfterUpload Then File.Delete(filename)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Makes sure LocalStorage holds the job file (given by name or by path), fetching it with the
    ''' files beside it (legend, extents, grid, snapshot ...) when it is missing or
    ''' forceDownload is set. False when the server has no such file.
    ''' </summary>
    Public Shared Function CheckLocalFileAndDownload(ByVal filename As String, ByVal forceDownload As Boolean) As Boolean
        Dim name As String = Path.GetFileName(filename)
        If name = "" Then Return False
        If File.Exists(FileHelper.LocalStorage & name) And Not forceDownload Then Return True

        Dim files As FileDTO() = EndPoints.GetBlackBoxCoreService().DownloadFiles(BBCoreWSHelper.APIKey, BBCoreWSHelper.UserGuidCheck().ToString(), name)
        If files Is Nothing OrElse files.Length = 0 Then Return False
        FileHelper.CreateFolder(FileHelper.LocalStorage)
        For Each downloaded As FileDTO In files
            File.WriteAllBytes(FileHelper.LocalStorage & Path.GetFileName(downloaded.Filename), downloaded.Data)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Adds the customers, farms and fields of the definitions file (CommandLineStore's /defsfile)
    ''' that the server does not hold yet, each under the external id the other system gave it.
    ''' Each line reads: customer id, customer name, farm id, farm name, field id, field name
    ''' (comma separated, quoted where a name holds a comma). False when there is no such file.
    ''' </summary>
    Public Shared Function ImportDefsFile() As Boolean
        Dim defsFile As String = CommandLineStore.GetSelectedDefsFile()
        If Not File.Exists(defsFile) Then Return False

        Using parser As New TextFieldParser(defsFile)
            parser.SetDelimiters(",")
            parser.HasFieldsEnclosedInQuotes = True
            While Not parser.EndOfData
                Dim values As String() = parser.ReadFields()
                If values.Length < 6 Then Continue While
                Dim customerGuid As String = CustomerInfoWS.AddCustomerWithExternalId(values(1), values(0)).data.CustomerGuid
                Dim farmGuid As String = FarmInfoWS.AddFarmWithExternalId(customerGuid, values(3), values(2)).data.FarmGuid
                FieldInfoWS.AddFieldWithExternalId(farmGuid, values(5), values(4))
            End While
        End Using
        Return True
    End Function

End Class
