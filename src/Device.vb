''' <summary>
''' One in-cab device of the account, as the device list, the tracking map and the tracking panel
''' show it. X is the longitude and Y the latitude of its last position; 0 means it has none yet.
''' </summary>
Public Class Device
    Public Guid As String
    Public Name As String
    Public DeviceType As Integer
    ''' <summary>
    ''' Model 3 answers a log request command; model 4 is a scout device with its own settings.
    ''' </summary>
    Public DeviceBlackBoxModel As Integer
    Public TrackingEnabled As Boolean

    ' Last reported position and readings (UpdateListOfDeviceLocations).
    Public X As Double
    Public Y As Double
    Public LastUpdated As DateTime
    Public Speed As Double
    Public Heading As Double
    Public TargetRate As Double
    Public ActualRate As Double
    Public Other As String = ""
    ''' <summary>
    ''' Records split by '~', fields by '|': longitude, latitude, then at least three more fields.
    ''' </summary>
    Public PositionTrail As String = ""

    ' The job it is running (UpdateDeviceInfo). Farm stays empty while it runs none.
    Public Farm As String = ""
    Public Field As String = ""
    Public Vehicle As String = ""
    Public OperatorName As String = ""
    Public Implement As String = ""
    Public ImplementWidth As Double
    Public JobFilename As String = ""

    ReadOnly Property DeviceDisplayName As String
        Get
            Return Name
        End Get
    End Property

    ReadOnly Property Value As String
        Get
            Return Guid
        End Get
    End Property

End Class
