''' <summary>
''' A sample plan (a sample point job) as CustomerData.SamplePlans holds it, listed in the results
''' forms' plan combo.
''' </summary>
Public Class SamplePlan
    ''' <summary>
    ''' Id of the plan's job on the server; results and summary records are kept against it.
    ''' </summary>
    Public JobId As Long
    Public JobDate As Date
    Public FieldGuid As String
    ''' <summary>
    ''' 0 for a grid plan; any other value for a plan sampled by zones, whose zone map job is
    ''' ZoneMapJobGuid.
    ''' </summary>
    Public Type As Integer
    Public ZoneMapJobGuid As String
    Public NumSamples As Integer
    ''' <summary>
    ''' Position of this plan in CustomerData.SamplePlans.
    ''' </summary>
    Public PlanIndex As Long

    ''' <summary>
    ''' For example "05/03/2024 - 12 samples".
    ''' </summary>
    Public ReadOnly Property DeviceDisplayName As String
        Get
            Return JobDate.ToShortDateString & " - " & NumSamples & " samples"
        End Get
    End Property

    Public ReadOnly Property Value As String
        Get
            Return JobId.ToString
        End Get
    End Property
End Class
