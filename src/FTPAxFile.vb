''' <summary>
''' Pairs a remote file name with the local path it is uploaded from.
''' </summary>
Public Class FTPAxFile

    Public remoteFilename As String
    Public localFilename As String

    Public Sub New()

    End Sub

    Public Sub New(remoteFile As String, localFile As String)
        Me.remoteFilename = remoteFile
        Me.localFilename = localFile
    End Sub

End Class
