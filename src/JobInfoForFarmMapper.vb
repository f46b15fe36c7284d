' Turns a farm-wide job entry into a JobInfoForFarm. JobInfoMapper fills the shared job fields
' first. Private helpers then add the product name, rate, total and reason, chosen by job type.
' The helpers return Object, so a column holds either a value or "-" when the job type has none or
' a fertiliser job lists no products.
Imports BlackBoxCore.RecordingWS
Imports Boxed.Mapping

Public Class JobInfoForFarmMapper
    Implements IMapper(Of JobByFarmDTO, JobInfoForFarm)

    Private Shared ReadOnly jobRecordMapper As IMapper(Of JobInfoDTO, JobInfo) = New JobInfoMapper()
    Private Shared ReadOnly jobProductMapper As IMapper(Of JobProductDTO, JobProduct) = New JobProductMapper

    Public Sub Map(source As JobByFarmDTO, destination As JobInfoForFarm) Implements IMapper(Of JobByFarmDTO, JobInfoForFarm).Map
        jobRecordMapper.Map(source, destination)
        destination.productName = getProductName(source)
        ' FieldName "North" with Suffix "A" gives "North - A". An empty suffix gives just "North",
        ' and so does Nothing, because VB treats Nothing as equal to "".
        destination.croppingFieldName = source.FieldName & If(source.Suffix <> "", " - " & source.Suffix, "")
        destination.rate = getRate(source)
        destination.total = getTotal(source)
        destination.reason = getReason(source)
    End Sub

    ''' <summary>
    ''' Planting and harvesting show the crop name, and spraying always shows "Mix". Fertiliser jobs
    ''' show the only product's name, "Mix" for two or more products, and "-" for none.
    ''' </summary>
    Private Function getProductName(source As JobByFarmDTO)
        Select Case source.JobType
            Case JobType.PLANTING, JobType.HARVESTING
                Return source.CropName
            Case JobType.SPRAYING
                Return "Mix"
            Case JobType.ORGANIC_FERTILISER, JobType.FERTILISER
                If source.Products.Count > 1 Then
                    Return "Mix"
                ElseIf source.Products.Count = 1 Then
                    Return source.Products.First.Name
                Else
                    Return "-"
                End If
            Case Else
                Return "-"
        End Select
    End Function

    ''' <summary>
    ''' Fertiliser jobs use only the first product's rate, even when several products are listed.
    ''' </summary>
    Private Function getRate(source As JobByFarmDTO)
        Select Case source.JobType
            Case JobType.PLANTING
                Return source.SeedRate
            Case JobType.SPRAYING
                Return source.WaterVolume
            Case JobType.HARVESTING
                Return source.HarvestYield
            Case JobType.ORGANIC_FERTILISER, JobType.FERTILISER
                If source.Products.Count = 0 Then
                    Return "-"
                End If
                Return source.Products.First.Rate
            Case Else
                Return "-"
        End Select
    End Function

    Private Function getTotal(source As JobByFarmDTO)
        Select Case source.JobType
            Case JobType.PLANTING
                Return source.SeedTotal
            Case JobType.SPRAYING
                ' Water volume per area times the area covered, rounded to two places: 12.5 ×
                ' 1.237 = 15.4625, which gives 15.46.
                Return Math.Round(source.WaterVolume * source.AreaCovered, 2)
            Case JobType.HARVESTING
                Return source.HarvestTotal
            Case JobType.ORGANIC_FERTILISER, JobType.FERTILISER
                If source.Products.Count = 0 Then
                    Return "-"
                End If
                ' The fertiliser total is computed from the first product's rate. Planting and
                ' harvesting use their stored totals instead.
                Return Math.Round(source.Products.First.Rate * source.AreaCovered, 2)
            Case Else
                Return "-"
        End Select
    End Function

    ''' <summary>
    ''' Only spraying jobs show a reason, taken from their first product.
    ''' </summary>
    Private Function getReason(source As JobByFarmDTO)
        Select Case source.JobType
            Case JobType.SPRAYING
                If source.Products.Count > 0 Then
                    Return source.Products.First.Reason
                End If
                Return "-"
            Case Else
                Return "-"
        End Select
    End Function
End Class
