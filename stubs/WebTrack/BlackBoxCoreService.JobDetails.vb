' Stand-in for the program's BlackBoxCore web service (WebTrack/BlackBoxCore.asmx), the job
' details that Edit Job Details (frmEditJob) changes: a job's layer name.
Imports System.ServiceModel
Imports Outcome = BlackBoxCore.RecordingWS.WebServiceHelperEnum

Namespace WebTrack

    Partial Public Class BlackBoxCoreService

        ''' <summary>
        ''' False when the account has no job with this GUID.
        ''' </summary>
        <OperationContract(Action:="http://tempuri.org/EditJobLayerName"), XmlSerializerFormat>
        Public Function EditJobLayerName(apiKey As String, userGuid As String, jobGuid As String, layerName As String) As Boolean
            Return store.Run(userGuid, Function(account)
                                           Dim record = account.FindMapJob(jobGuid)
                                           If record Is Nothing Then Return Outcome.NOT_FOUND
                                           record.Job.LayerName = layerName
                                           Return Outcome.SUCCESS
                                       End Function, saves:=True) = Outcome.SUCCESS
        End Function

    End Class

End Namespace
