Imports BlackBoxCore.BBCoreWS

''' <summary>
''' The selected field's jobs, sample plans and the results of the sample plan last read, as
''' BBCoreWSHelper last read them from the server.
''' </summary>
Partial Public Class CustomerData

    Public Shared Jobs As New List(Of Job)
    Public Shared BoundaryLayers As New List(Of BoundaryLayer)
    Public Shared SamplePlans As New List(Of SamplePlan)
    ''' <summary>
    ''' One entry for every sample point of the plan, in sample order, with the values stored so
    ''' far (0 where none).
    ''' </summary>
    Public Shared SampleResults As New List(Of SampleResultDTO)

    ''' <summary>
    ''' Nothing when the job is not in Jobs.
    ''' </summary>
    Public Shared Function FindJobByGuid(ByVal jobGuid As String) As Job
        Return Jobs.Find(Function(job) job.Guid = jobGuid)
    End Function

    ''' <summary>
    ''' Position of the job in Jobs, or -1.
    ''' </summary>
    Public Shared Function FindJobIndexByGuid(ByVal jobGuid As String) As Integer
        Return Jobs.FindIndex(Function(job) job.Guid = jobGuid)
    End Function

End Class
