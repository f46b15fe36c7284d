''' <summary>
''' Holds one dated entry of a nutrient history: sample, nutrient and four VRT job ids and file
''' names, product, nutrient range and average, four totals and an inclusion flag. A date label and
''' an index value are exposed for display.
''' </summary>
Public Class ReportPKMgHistoryRecord
    Public NutrientFilename As String
    Public VRTFilename1 As String
    Public VRTFilename2 As String
    Public VRTFilename3 As String
    Public VRTFilename4 As String
    Public SampleFilename As String
    Public CustomerName As String
    Public FarmName As String
    Public FieldName As String
    Public FieldSize As Double
    Public SamplePlanDate As Date
    Public ProductName As String
    Public MinNutrient As Double
    Public MaxNutrient As Double
    Public AvNutrient As Double
    Public Total1 As Double
    Public Total2 As Double
    Public Total3 As Double
    Public Total4 As Double
    Public SampleJobId As Long
    Public Index As Long
    Public NutrientJobId As Long
    Public VRTJobId1 As Long
    Public VRTJobId2 As Long
    Public VRTJobId3 As Long
    Public VRTJobId4 As Long
    Public Nutrient As String
    Public IncludeInReport As Boolean

    ''' <summary>
    ''' Uses the current culture's short date format.
    ''' </summary>
    Public ReadOnly Property DisplayName() As String
        Get
            Return SamplePlanDate.ToShortDateString
        End Get
    End Property


    ''' <summary>
    ''' Index is converted implicitly to text.
    ''' </summary>
    Public ReadOnly Property Value() As String
        Get
            Return Index
        End Get
    End Property

    ''' <summary>
    ''' Copies ids, names, size, date, product, statistics, totals and Index. It does not copy the
    ''' file names or Nutrient, and it sets IncludeInReport to True whatever the source holds.
    ''' </summary>
    Public Sub New(ByVal thisRecord As ReportPKMgHistoryRecord)
        NutrientJobId = thisRecord.NutrientJobId
        VRTJobId1 = thisRecord.VRTJobId1
        VRTJobId2 = thisRecord.VRTJobId2
        VRTJobId3 = thisRecord.VRTJobId3
        VRTJobId4 = thisRecord.VRTJobId4
        SampleJobId = thisRecord.SampleJobId
        CustomerName = thisRecord.CustomerName
        FarmName = thisRecord.FarmName
        FieldName = thisRecord.FieldName
        FieldSize = thisRecord.FieldSize
        SamplePlanDate = thisRecord.SamplePlanDate
        ProductName = thisRecord.ProductName
        MinNutrient = thisRecord.MinNutrient
        MaxNutrient = thisRecord.MaxNutrient
        AvNutrient = thisRecord.AvNutrient
        Total1 = thisRecord.Total1
        Total2 = thisRecord.Total2
        Total3 = thisRecord.Total3
        Total4 = thisRecord.Total4
        Index = thisRecord.Index
        IncludeInReport = True
    End Sub
    ''' <summary>
    ''' Leaves every field at its default, so IncludeInReport is False.
    ''' </summary>
    Public Sub New()

    End Sub

End Class
