''' <summary>
''' Input shapes for a new job. NewJobInfo holds the core details, with the job type as text.
''' SprayInputs holds the water rate and spray quality. PlantingJob holds the seed details, with
''' rate and amount as strings.
''' </summary>
Public Class NewJobInfo
    Public status As String
    Public percentCovered As Nullable(Of Integer)
    Public source As String
    Public croppingFieldId As Long
    Public operatorName As String
    Public jobType As String
    Public subType As String
    Public startDate As Date
    Public endDate As Date
End Class

Public Class SprayInputs
    Public waterRate As Double
    Public sprayQuality As BlackBoxCore.RecordingWS.JobSprayQuality
End Class

Public Class PlantingJob
    Public SeedReference As String
    Public SeedVariety As String
    Public TargetRate As String
    Public TotalAmount As String
End Class
