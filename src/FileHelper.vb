Imports System.IO

''' <summary>
''' The program's folders and the file work shared by its forms. Every folder ends with a path
''' separator, as callers join names to it by plain concatenation. The data folder sits in the
''' user's application-data folder; the others are inside it, and SetupProgramDirectories makes
''' them at start.
''' </summary>
Public Class FileHelper

    ''' <summary>
    ''' The folder the program runs from, holding the images the maps draw with.
    ''' </summary>
    Public Shared ReadOnly ProgramFolder As String = Path.GetDirectoryName(GetType(FileHelper).Assembly.Location) & Path.DirectorySeparatorChar

    ''' <summary>
    ''' Settings, colour ranges and the files the map builders work on. The folders below follow
    ''' it when it is changed.
    ''' </summary>
    Public Shared DataFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "BlackBoxCore") & Path.DirectorySeparatorChar

    ''' <summary>
    ''' Local copies of the server's job files, each beside its .leg, .ext, .png ... files.
    ''' </summary>
    Public Shared ReadOnly Property LocalStorage As String
        Get
            Return DataFolder & "LocalStorage" & Path.DirectorySeparatorChar
        End Get
    End Property

    Public Shared ReadOnly Property TempFolder As String
        Get
            Return DataFolder & "Temp" & Path.DirectorySeparatorChar
        End Get
    End Property

    Public Shared ReadOnly Property ExportFolder As String
        Get
            Return DataFolder & "Export" & Path.DirectorySeparatorChar
        End Get
    End Property

    Public Shared ReadOnly Property TemplateFolder As String
        Get
            Return DataFolder & "Templates" & Path.DirectorySeparatorChar
        End Get
    End Property

    ''' <summary>
    ''' Characters Windows refuses in a file name, refused on every system so exported files open
    ''' anywhere.
    ''' </summary>
    Private Const InvalidFileNameChars As String = "\/:*?""<>|"

    Public Shared Sub CreateFolder(ByVal folder As String)
        Directory.CreateDirectory(folder)
    End Sub

    ''' <summary>
    ''' Copies over any existing file. A missing source copies nothing, as not every map has every
    ''' sibling file.
    ''' </summary>
    Public Shared Sub CopyFile(ByVal sourceFilename As String, ByVal destinationFilename As String)
        If File.Exists(sourceFilename) Then File.Copy(sourceFilename, destinationFilename, True)
    End Sub

    Public Shared Sub DeleteFile(ByVal filename As String)
        If File.Exists(filename) Then File.Delete(filename)
    End Sub

    ''' <summary>
    ''' Opens a document or web page in the desktop's program for it. Mono 6's shell-execute fails
    ''' for both (Win32Exception); then the desktop's opener, xdg-open, opens it.
    ''' </summary>
    Public Shared Sub OpenInDesktop(ByVal target As String)
        Try
            Process.Start(target)
        Catch ex As System.ComponentModel.Win32Exception
            Process.Start("xdg-open", """" & target & """")
        End Try
    End Sub

    ''' <summary>
    ''' The same name with another extension, given without its dot: "a.xml" and "leg" give "a.leg".
    ''' </summary>
    Public Shared Function ReplaceFileExtention(ByVal filename As String, ByVal extension As String) As String
        Return Path.ChangeExtension(filename, extension)
    End Function

    Public Shared Function ReadWholeFile(ByVal filename As String) As String
        Return File.ReadAllText(filename)
    End Function

    ''' <summary>
    ''' Replaces each character a file name can't hold with replacement.
    ''' </summary>
    Public Shared Function SanitizeFileName(ByVal filename As String, ByVal replacement As String) As String
        For Each c As Char In InvalidFileNameChars & New String(Path.GetInvalidFileNameChars())
            filename = filename.Replace(c.ToString(), replacement)
        Next
        Return filename
    End Function

    ''' <summary>
    ''' The full path in LocalStorage of a job file named as on the server.
    ''' </summary>
    Public Shared Function BuildLocalFilename(ByVal filename As String) As String
        Return LocalStorage & filename
    End Function

    ''' <summary>
    ''' Deletes everything in the folder, keeping the folder. A missing folder is left alone.
    ''' </summary>
    Public Shared Sub EmptyFolder(ByVal folder As String)
        If Not Directory.Exists(folder) Then Exit Sub
        For Each filename As String In Directory.GetFiles(folder)
            File.Delete(filename)
        Next
        For Each subfolder As String In Directory.GetDirectories(folder)
            Directory.Delete(subfolder, True)
        Next
    End Sub

    Public Shared Sub EmptyTempFolder()
        EmptyFolder(TempFolder)
    End Sub

    ''' <summary>
    ''' Empties the temp folder and deletes the work files the map builders leave in the data
    ''' folder (sample.xml, boundary.xml, output_*). Settings, colour ranges and local storage stay.
    ''' </summary>
    Public Shared Sub CleanUpTemporaryFiles()
        EmptyTempFolder()
        If Not Directory.Exists(DataFolder) Then Exit Sub
        For Each pattern As String In {"output_*", "sample.*", "boundary.*"}
            For Each filename As String In Directory.GetFiles(DataFolder, pattern)
                File.Delete(filename)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Deletes a job file and the files beside it with the same name (.leg, .ext, .grd, .png,
    ''' .zip ...).
    ''' </summary>
    Public Shared Sub DeleteJobFile(ByVal filename As String)
        Dim folder As String = Path.GetDirectoryName(filename)
        If Not Directory.Exists(folder) Then Exit Sub
        For Each sibling As String In Directory.GetFiles(folder, Path.GetFileNameWithoutExtension(filename) & ".*")
            File.Delete(sibling)
        Next
    End Sub

    ''' <summary>
    ''' Deletes a field's cached boundary, named after the field's GUID, with the files beside it.
    ''' </summary>
    Public Shared Sub DeleteLocalGuidBoundary(ByVal filename As String)
        DeleteJobFile(filename)
    End Sub

    ''' <summary>
    ''' Deletes the local copies of the customer's jobs; they are fetched again when next needed.
    ''' </summary>
    Public Shared Sub DeleteLocalStorageForThisCustomer(ByVal customerGuid As String)
        DeleteLocalJobsHolding(customerGuid)
    End Sub

    Public Shared Sub DeleteLocalStorageForThisFarm(ByVal customerGuid As String, ByVal farmGuid As String)
        DeleteLocalJobsHolding(customerGuid, farmGuid)
    End Sub

    ''' <summary>
    ''' Deletes the local copies of the field's jobs. Faster than going through the field's job
    ''' list: each job file names its customer, farm and field in its header, so the files are
    ''' found by the field's GUID alone.
    ''' </summary>
    Public Shared Sub DeleteLocalStorageJobsFaster(ByVal fieldGuid As String)
        DeleteLocalJobsHolding(fieldGuid)
    End Sub

    ''' <summary>
    ''' Deletes each job file in LocalStorage that holds every one of the GUIDs, with the files
    ''' beside it. An empty GUID deletes nothing.
    ''' </summary>
    Private Shared Sub DeleteLocalJobsHolding(ByVal ParamArray guids() As String)
        If guids.Any(Function(guid) String.IsNullOrEmpty(guid)) Or Not Directory.Exists(LocalStorage) Then Exit Sub
        For Each jobFile As String In Directory.GetFiles(LocalStorage, "*.xml")
            Dim text As String = ReadWholeFile(jobFile)
            If guids.All(Function(guid) text.IndexOf(guid, StringComparison.OrdinalIgnoreCase) >= 0) Then
                DeleteJobFile(jobFile)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Makes the customer name and GUID in a local job file's header the given ones, before the job
    ''' goes to a device. The file is rewritten only when they differ; a missing or unreadable file
    ''' is left alone.
    ''' </summary>
    Public Shared Sub CheckLocalFileForCustomerDetails(ByVal filename As String, ByVal customerName As String, ByVal customerGuid As String)
        Dim job As New PWXML
        If Not job.LoadXMLFile(filename) Then Exit Sub
        job.ReadWholeJob()
        If job.PWXMLHeader.CustomerName <> customerName Or job.PWXMLHeader.CustomerId <> customerGuid Then
            job.PWXMLHeader.CustomerName = customerName
            job.PWXMLHeader.CustomerId = customerGuid
            job.WriteXMLDataToDisk(filename, "Core", True, "WT3")
        End If
        job.ReleaseXMLFile()
    End Sub

End Class
