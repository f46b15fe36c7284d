' Stand-in for the Rebex.Net FTP client, which no registry serves here. The FTP site is a local
' folder: the FTP_SITE_FOLDER environment value, else the FtpSite folder under the temp path.
' Remote paths are "/"-separated below that folder. Only what the program calls.
Imports System.IO

Namespace Rebex.Net

    Public Enum FtpState
        Disconnected
        Ready
    End Enum

    ''' <summary>
    ''' The names of the entries of a remote folder.
    ''' </summary>
    Public Class FtpList
        Inherits List(Of String)
    End Class

    Public Class Ftp
        Private siteFolder As String
        Private currentDirectory As String = "/"

        Public ReadOnly Property State As FtpState = FtpState.Disconnected

        ''' <summary>
        ''' Opens the site folder, making it when missing. An empty host name throws.
        ''' </summary>
        Public Sub Connect(hostname As String)
            If String.IsNullOrEmpty(hostname) Then Throw New ArgumentException("No FTP host name given.")
            siteFolder = Environment.GetEnvironmentVariable("FTP_SITE_FOLDER")
            If String.IsNullOrEmpty(siteFolder) Then siteFolder = Path.Combine(Path.GetTempPath(), "FtpSite")
            Directory.CreateDirectory(siteFolder)
            currentDirectory = "/"
            _State = FtpState.Ready
        End Sub

        ''' <summary>
        ''' The local site has no accounts, so any login is accepted once connected.
        ''' </summary>
        Public Sub Login(userName As String, password As String)
            If State <> FtpState.Ready Then Throw New InvalidOperationException("Not connected.")
        End Sub

        ''' <summary>
        ''' The remote working folder as a server reports it: "/" or "/a/b", with no trailing "/".
        ''' </summary>
        Public Function GetCurrentDirectory() As String
            Return currentDirectory
        End Function

        ''' <summary>
        ''' Moves to an absolute or relative remote folder; a missing folder throws.
        ''' </summary>
        Public Sub ChangeDirectory(remotePath As String)
            Dim target = ToRemote(remotePath)
            If Not Directory.Exists(ToLocal(target)) Then Throw New IOException("No such folder: " & remotePath)
            currentDirectory = target
        End Sub

        Public Function GetList() As FtpList
            Dim list As New FtpList
            list.AddRange(Directory.GetFileSystemEntries(ToLocal(currentDirectory)).Select(Function(entry) Path.GetFileName(entry)).OrderBy(Function(name) name))
            Return list
        End Function

        Public Sub GetFile(remotePath As String, localPath As String)
            File.Copy(ToLocal(ToRemote(remotePath)), localPath, True)
        End Sub

        Public Sub PutFile(localPath As String, remotePath As String)
            File.Copy(localPath, ToLocal(ToRemote(remotePath)), True)
        End Sub

        ''' <summary>
        ''' The absolute remote path of a path given from the working folder.
        ''' </summary>
        Private Function ToRemote(remote As String) As String
            If State <> FtpState.Ready Then Throw New InvalidOperationException("Not connected.")
            Dim parts As New List(Of String)
            If Not remote.StartsWith("/") Then parts.AddRange(currentDirectory.Split({"/"c}, StringSplitOptions.RemoveEmptyEntries))
            For Each part In remote.Split({"/"c}, StringSplitOptions.RemoveEmptyEntries)
                If part = ".." Then
                    If parts.Count > 0 Then parts.RemoveAt(parts.Count - 1)
                ElseIf part <> "." Then
                    parts.Add(part)
                End If
            Next
            Return "/" & String.Join("/", parts)
        End Function

        Private Function ToLocal(remote As String) As String
            Return Path.Combine({siteFolder}.Concat(remote.Split({"/"c}, StringSplitOptions.RemoveEmptyEntries)).ToArray())
        End Function
    End Class

End Namespace
