' Copies a recorded job into a JobInfo and turns its enums into display text. The job type,
' source, status and spray quality each pass through a Select Case helper. The text helpers return
' "-" for any value they do not list. The job type is mapped twice, once to text and once to the
' JobTypeValue enum. All planting, spraying and harvesting fields are copied whatever the job
' type, so fields that do not apply keep whatever the source holds.
Imports BlackBoxCore.RecordingWS
Imports Boxed.Mapping

Public Class JobInfoMapper
    Implements IMapper(Of JobInfoDTO, JobInfo)

    Public Sub Map(source As JobInfoDTO, destination As JobInfo) Implements IMapper(Of JobInfoDTO, JobInfo).Map
        destination.id = source.JobInfoId
        destination.jobId = source.JobListId
        destination.croppingFieldId = source.CroppingFieldId

        destination.startDate = source.StartOfJob
        destination.endDate = source.EndOfJob
        ' percentCovered is Nullable(Of Integer) on JobInfo, so it can stay empty rather than be
        ' forced to zero.
        destination.percentCovered = source.PercentCovered
        destination.operatorName = source.OperatorName

        destination.vehicleName = source.Vehicle
        destination.implementName = source.Implement
        destination.windDirection = source.WindDirection
        destination.areaCovered = source.AreaCovered
        destination.growthStage = source.GrowthStage
        destination.windSpeed = source.WindSpeed
        destination.temperature = source.Temperature
        destination.humidity = source.Humidity
        destination.notes = source.Notes

        ' Both lines read the same source value. For example, ORGANIC_FERTILISER becomes the text
        ' "Organic Fertiliser" and the enum ORGANIC_APPLICATION.
        destination.jobTypeValue = mapJobTypeValue(source.JobType)
        destination.jobType = mapJobType(source.JobType)
        destination.subType = source.SubJobType

        destination.source = mapSource(source.Source)

        destination.status = mapStatus(source.JobStatus)

        destination.seedReference = source.SeedReference
        destination.seedVariety = source.SeedVariety
        destination.seedRate = source.SeedRate
        destination.seedTotal = source.SeedTotal

        destination.waterRate = source.WaterVolume
        destination.sprayQuality = source.SprayQuality
        ' The raw enum set above stays next to this text, e.g. COURSE_MEDIUM is kept as-is and
        ' also shown as "Course/Medium".
        destination.sprayQualityValue = mapSprayQualityValue(source.SprayQuality)

        destination.harvestYield = source.HarvestYield
        destination.harvestTotal = source.HarvestTotal
    End Sub

    ''' <summary>
    ''' Five qualities have text. Any other value gives "-" rather than failing.
    ''' </summary>
    Private Function mapSprayQualityValue(sprayQuality As JobSprayQuality) As String
        Select Case sprayQuality
            Case JobSprayQuality.COURSE
                Return "Course"
            Case JobSprayQuality.COURSE_MEDIUM
                Return "Course/Medium"
            Case JobSprayQuality.MEDIUM
                Return "Medium"
            Case JobSprayQuality.MEDIUM_FINE
                Return "Medium/Fine"
            Case JobSprayQuality.FINE
                Return "Fine"
            Case Else
                Return "-"
        End Select
    End Function

    Private Function mapJobTypeValue(jobType As JobType) As String
        Select Case jobType
            Case JobType.SPRAYING
                Return "Spraying"
            Case JobType.FERTILISER
                Return "Fertiliser"
            Case JobType.ORGANIC_FERTILISER
                Return "Organic Fertiliser"
            Case JobType.HARVESTING
                Return "Harvesting"
            Case JobType.OTHER
                Return "Other"
            Case JobType.PLANTING
                Return "Planting"
            Case Else
                Return "-"
        End Select
    End Function

    ''' <summary>
    ''' This helper has no Case Else, unlike the others. An unlisted JobType leaves the function
    ''' without a Return, so it yields JobTypeValue's default zero value instead of a placeholder.
    ''' </summary>
    Private Function mapJobType(jobType As JobType) As JobTypeValue
        Select Case jobType
            Case JobType.SPRAYING
                Return JobTypeValue.SPRAY_APPLICATION
            Case JobType.FERTILISER
                Return JobTypeValue.FERTILISER_APPLICATION
            Case JobType.ORGANIC_FERTILISER
                Return JobTypeValue.ORGANIC_APPLICATION
            Case JobType.HARVESTING
                Return JobTypeValue.HARVESTING
            Case JobType.OTHER
                Return JobTypeValue.OTHER
            Case JobType.PLANTING
                Return JobTypeValue.PLANTING
        End Select
    End Function

    ''' <summary>
    ''' GPS gives "GPS" and USER_ENTERED gives "User Entered"; any other source type gives "-".
    ''' </summary>
    Private Function mapSource(jobType As JobSourceType) As String
        Select Case jobType
            Case JobSourceType.GPS
                Return "GPS"
            Case JobSourceType.USER_ENTERED
                Return "User Entered"
            Case Else
                Return "-"
        End Select
    End Function

    ''' <summary>
    ''' Only PLANNED and COMPLETED have text. Every other status shows "-".
    ''' </summary>
    Private Function mapStatus(jobType As JobStatusType) As String
        Select Case jobType
            Case JobStatusType.PLANNED
                Return "Planned"
            Case JobStatusType.COMPLETED
                Return "Completed"
            Case Else
                Return "-"
        End Select
    End Function

End Class
