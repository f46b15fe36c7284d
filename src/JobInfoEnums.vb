''' <summary>
''' The job types as JobInfo holds them; JobInfoMapper sets it from the service's JobType.
''' </summary>
Public Enum JobTypeValue
    SPRAY_APPLICATION
    FERTILISER_APPLICATION
    ORGANIC_APPLICATION
    HARVESTING
    OTHER
    PLANTING
End Enum

''' <summary>
''' Wind direction of a job record, in the same order as the service's WindDirection.
''' </summary>
Public Enum WindDirection
    N
    NE
    E
    SE
    S
    SW
    W
    NW
End Enum
