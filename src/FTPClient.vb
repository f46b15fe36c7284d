''' <summary>
''' Wraps a single Rebex FTP session and turns each library exception into a Boolean, Nothing or
''' sentinel result, so callers do not receive exceptions. Connect must succeed first, because the
''' transfer methods check that the session is Ready before doing anything. Each transfer changes
''' the remote working directory and then acts on a bare file name, so that directory persists into
''' later calls.
''' </summary>
Public Class FTPClient

    Dim ftpConnection As Rebex.Net.Ftp = New Rebex.Net.Ftp


    Public Function Connect(hostname As String, username As String, password As String) As Boolean

        Try
            ftpConnection.Connect(hostname)
        Catch ex As Exception
            Return False
        End Try

        ' A connect that throws nothing but leaves the session not Ready is still treated as a
        ' failure.
        If ftpConnection.State <> Rebex.Net.FtpState.Ready Then
            Return False
        End If

        Try
            ftpConnection.Login(username, password)
        Catch ex As Exception

            ' Only an exact match on this server message shows a dialog; any other login failure
            ' returns False silently.
            If ex.Message = "Login incorrect (530)." Then
                MsgBox("The login details for the FTP server were incorrect")
            End If

            Return False
        End Try

        Return True

    End Function


    Public Function IsConnected() As Boolean
        If Not ftpConnection.State = Rebex.Net.FtpState.Ready Then
            Return False
        Else
            Return True
        End If
    End Function


    Public Function GetCurrentDirectory() As String
        Dim currentDirectory As String = ""
        Try
            currentDirectory = ftpConnection.GetCurrentDirectory()
        Catch ex As Exception
            ' The literal ERROR is the failure sentinel that PutFile checks for.
            Return "ERROR"
        End Try
        Return currentDirectory
    End Function

    Public Function GetDirectory(remoteDirectory As String) As Rebex.Net.FtpList
        Dim directoryListing As Rebex.Net.FtpList = Nothing

        Try
            ' The listing runs in the changed directory, so the session stays there afterwards.
            ftpConnection.ChangeDirectory(remoteDirectory)
        Catch ex As Exception
            Return Nothing
        End Try

        Try
            directoryListing = ftpConnection.GetList()
        Catch ex As Exception
            Return Nothing
        End Try

        Return directoryListing

    End Function

    Public Function GetFile(remoteDirectory As String, remoteFileName As String, localFilename As String) As Boolean
        If Not Me.IsConnected Then
            Return False

        End If

        Try
            ftpConnection.ChangeDirectory(remoteDirectory)
        Catch ex As Exception
            Return False
        End Try

        Try
            ' The remote name comes first and the local path second, the reverse of the upload
            ' call below.
            ftpConnection.GetFile(remoteFileName, localFilename)
        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function
    Public Function PutFile(remoteDirectory As String, remoteFileName As String, localFilename As String) As Boolean
        If Not Me.IsConnected() Then
            Return False
        End If

        Dim currentDirectory As String = ""

        Try
            currentDirectory = GetCurrentDirectory()
            If currentDirectory = "ERROR" Then
                MsgBox("Unable to retrieve the current remote directory")
                Return False
            End If

        Catch ex As Exception
            MsgBox("Unable to retrieve the current remote directory")
            Return False
        End Try

        Try

            ' This is a plain string comparison, so a path that differs only by a trailing slash
            ' still triggers a change.
            If currentDirectory <> remoteDirectory Then
                ftpConnection.ChangeDirectory(remoteDirectory)
            End If

        Catch ex As Exception
            MsgBox("Unable to change directory. Directory: " & remoteDirectory & vbCrLf & ex.Message)
            Return False
        End Try

        Try
            ' Uploads from the local path to the remote name in the directory just entered; a
            ' failure shows a dialog before returning False.
            ftpConnection.PutFile(localFilename, remoteFileName)
        Catch ex As Exception
            MsgBox("Unable to send file: " & remoteFileName)
            Return False
        End Try

        Return True

    End Function


End Class
