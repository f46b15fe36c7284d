' A job record for display, filled by JobInfoMapper. The planting, spraying and harvesting fields
' are filled for every job, whatever its type.
Imports BlackBoxCore.ReportingWS

Public Class JobInfo
    Public id As Long
    Public jobId As Long
    Public status As String
    Public percentCovered As Nullable(Of Integer)
    Public source As String
    Public croppingFieldId As Long
    Public operatorName As String
    Public vehicleName As String
    Public implementName As String
    Public windDirection As WindDirection
    ''' <summary>
    ''' jobType holds the enum and jobTypeValue holds its display text; both come from the same
    ''' source job type.
    ''' </summary>
    Public jobType As JobTypeValue
    Public jobTypeValue As String
    Public subType As String
    Public startDate As Date
    Public endDate As Date
    Public areaCovered As Double
    Public growthStage As String
    Public windSpeed As Double
    Public temperature As Double
    Public humidity As Double
    Public notes As String
    'Planting
    Public seedReference As String
    Public seedVariety As String
    Public seedRate As Double
    Public seedTotal As Double
    'Spraying
    Public waterRate As Double
    ''' <summary>
    ''' Keeps the raw spray quality, while sprayQualityValue holds its text, e.g. MEDIUM_FINE gives
    ''' "Medium/Fine".
    ''' </summary>
    Public sprayQuality As BlackBoxCore.RecordingWS.JobSprayQuality
    Public sprayQualityValue As String
    'Harvesting
    Public harvestYield As Double
    Public harvestTotal As Double

    ''' <summary>
    ''' Untyped fields holding the fixed labels "Edit" and "Delete" for every job.
    ''' </summary>
    Public canEdit = "Edit"
    Public canDelete = "Delete"
End Class
