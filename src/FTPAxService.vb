''' <summary>
''' Wraps one shared FTPClient connection for the whole program and builds the remote folder paths
''' used for scan and sampling jobs. Connect decodes the host and credentials from BuildConfig and
''' reuses a session that is already open. The transfer methods reconnect on demand, then hand off
''' to the client, which returns False if the connection is still down. Because the connection is
''' shared, every listing and transfer call moves the same remote working directory.
''' </summary>
Public Class FTPAxService

    Private Shared hostname = ""
    Private Shared username = ""
    Private Shared password = ""

    ''' <summary>
    ''' Held as Shared, so every caller uses the same session and the same remote working directory.
    ''' </summary>
    Private Shared ftpClient As FTPClient = New FTPClient()

    ''' <summary>
    ''' Runs on every Connect, so the shared host and credential fields are refilled each time.
    ''' </summary>
    Private Shared Function ReadAxFTPSettings()

        hostname = Settings.base64Decode(BuildConfig.AxIP)
        username = Settings.base64Decode(BuildConfig.AxUser)
        password = Settings.base64Decode(BuildConfig.AxPWD)

        Return True

    End Function

    Public Shared Function Connect() As Boolean
        If ReadAxFTPSettings() = False Then
            Return False
        End If
        ' An open session is reused; otherwise the client opens a new one with the decoded
        ' details.
        If IsConnected() Then
            Return True
        End If
        Return ftpClient.Connect(hostname, username, password)
    End Function

    Public Shared Function IsConnected() As Boolean
        Return ftpClient.IsConnected()
    End Function

    Public Shared Function GetFolderForDefsFile(operatorName As String) As String
        ' The operator name is embedded in the path, so operator North gives /scans/jobs/North
        ' Scanning/sync/.
        Return "/scans/jobs/" & operatorName & " Scanning/sync/"
    End Function

    Public Shared Function GetFolderForCompletedScanData(operatorName As String) As String
        Return "/scans/jobs/" & operatorName & " Scanning/completed/"
    End Function

    Public Shared Function GetFolderForCompletedSampleData() As String
        'Sample data is stored in one folder
        Return "/sampling/completed/"
    End Function


    Public Shared Function GetFolderForPlannedSampleData(operatorName As String) As String
        Return "/sampling/jobs/" & operatorName & " Sampling/"
    End Function

    Public Shared Function GetFolderListForDefsByOperator(operatorName As String) As Rebex.Net.FtpList
        ' Returns Nothing if the folder cannot be entered or listed; on success the shared session
        ' is left inside that folder.
        Return ftpClient.GetDirectory(GetFolderForDefsFile(operatorName))
    End Function

    Public Shared Function GetFolderListForSampleJobsByOperator(operatorName As String) As Rebex.Net.FtpList
        Return ftpClient.GetDirectory(GetFolderForPlannedSampleData(operatorName))
    End Function


    Public Shared Function GetFile(remoteDirectory As String, remoteFileName As String, localFilename As String)
        If Not IsConnected() Then
            ' If reconnecting fails, the client's own connection check makes the transfer return
            ' False.
            Connect()
        End If
        Return ftpClient.GetFile(remoteDirectory, remoteFileName, localFilename)
    End Function

    Public Shared Function PutFile(remoteDirectory As String, remoteFileName As String, localFilename As String) As Boolean
        If Not IsConnected() Then
            Connect()
        End If
        Return ftpClient.PutFile(remoteDirectory, remoteFileName, localFilename)
    End Function

    Public Shared Function PutFiles(remoteDirectory As String, filesToSend As List(Of FTPAxFile)) As List(Of String)
        Dim failedTransfers As New List(Of String)
        If Not IsConnected() Then
            Connect()
        End If
        ' Every file is attempted even after a failure, and the returned list holds the remote
        ' names that failed, so an empty list means all were sent.
        For Each f As FTPAxFile In filesToSend
            If Not ftpClient.PutFile(remoteDirectory, f.remoteFilename, f.localFilename) Then
                failedTransfers.Add(f.remoteFilename)
            End If
        Next
        Return failedTransfers
    End Function

    Public Shared Function GetAxRemoteFolder() As String

        ' Release and Beta configurations upload to the prod spool; every other configuration goes
        ' to qa.
        If ActiveConfiguration.CurrentConfiguration = CoreConfigurations.Release Or ActiveConfiguration.CurrentConfiguration = CoreConfigurations.Beta Then
            Return "/patchwork_import/prod/spool/"
        Else
            Return "/patchwork_import/qa/spool/"
        End If

    End Function
End Class
