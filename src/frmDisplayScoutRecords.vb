''' <summary>
''' frmDisplayMasterRecord for the scout records a device sent.
''' </summary>
Public Class frmDisplayScoutRecords

    Protected Overrides ReadOnly Property RecordsFolder As String
        Get
            Return BBCoreWSHelper.DeviceScoutFolder
        End Get
    End Property

    Protected Overrides Function DrawRecord(ByVal record As String, ByVal deviceGuid As String) As MapExtents
        Return MapHelper.AddScoutFileAsAppliedMapForJob(record, deviceGuid)
    End Function
End Class
