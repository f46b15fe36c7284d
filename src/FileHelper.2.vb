Partial Public Class FileHelper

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
