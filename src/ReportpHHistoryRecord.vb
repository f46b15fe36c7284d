''' <summary>
''' Holds one dated entry of a pH and lime history: pH, sample and two lime job ids, target,
''' measured range and average pH, lime totals, a summary id and an inclusion flag. A date label and
''' an index value are exposed for display.
''' </summary>
Public Class ReportpHHistoryRecord
    Public pHFilename As String
    Public LimeFilename As String
    Public LimeFilename2 As String
    Public SampleFilename As String
    Public CustomerName As String
    Public FarmName As String
    Public FieldName As String
    Public FieldSize As Double
    Public SamplePlanDate As Date
    Public LimeProductName As String
    Public TargetpH As Double
    Public MinpH As Double
    Public MaxpH As Double
    Public AvpH As Double
    Public TotalLime As Double
    Public TotalLime2 As Double
    Public SampleJobId As Long
    Public Index As Long
    Public phJobId As Long
    Public LimeJobId As Long
    Public LimeJobId2 As Long
    Public IncludeInReport As Boolean

    Public pkSummaryId As Long


    ''' <summary>
    ''' Uses the current culture's short date format.
    ''' </summary>
    Public ReadOnly Property DisplayName() As String
        Get
            Return SamplePlanDate.ToShortDateString
        End Get
    End Property


    Public ReadOnly Property Value() As String
        Get
            ' Index is converted implicitly to text.
            Return Index
        End Get
    End Property

    ''' <summary>
    ''' Arguments are positional. newtotallime2 and newlimeJobId2 come after newindex, and
    ''' SummaryId, last, goes to pkSummaryId. The file name fields stay Nothing and IncludeInReport
    ''' starts True.
    ''' </summary>
    Public Sub New(ByVal newphJobId As Long,
                   ByVal newlimeJobId As Long, ByVal newcustomername As String, ByVal newfarmname As String, ByVal newfieldname As String,
                   ByVal newfieldsize As Double, ByVal newsampleplanedate As Date, ByVal newlimeproductname As String,
                   ByVal newtargetph As Double, ByVal newminph As Double, ByVal newmaxph As Double, ByVal newavph As Double,
                   ByVal newtotallime As Double, ByVal newSampleJobId As Long, ByVal newindex As Long, newtotallime2 As Double, newlimeJobId2 As Long,
                   ByVal SummaryId As Long)
        phJobId = newphJobId
        LimeJobId = newlimeJobId
        CustomerName = newcustomername
        FarmName = newfarmname
        FieldName = newfieldname
        FieldSize = newfieldsize
        SamplePlanDate = newsampleplanedate
        LimeProductName = newlimeproductname
        TargetpH = newtargetph
        MinpH = newminph
        MaxpH = newmaxph
        AvpH = newavph
        TotalLime = newtotallime
        TotalLime2 = newtotallime2
        SampleJobId = newSampleJobId
        LimeJobId2 = newlimeJobId2
        Index = newindex
        IncludeInReport = True
        pkSummaryId = SummaryId
    End Sub
    ''' <summary>
    ''' Leaves all fields at their defaults, so IncludeInReport is False.
    ''' </summary>
    Public Sub New()

    End Sub
End Class
