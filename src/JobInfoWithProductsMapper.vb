' JobInfoMapper fills the shared job fields. Each product entry then becomes a JobProduct that
' holds the full product from ProductWS plus the entry's rate, total and reason.
Imports BlackBoxCore.RecordingWS
Imports Boxed.Mapping

Public Class JobInfoWithProductsMapper
    Implements IMapper(Of JobInfoDTO, JobInfoWithProducts)

    Private Shared ReadOnly jobRecordMapper As IMapper(Of JobInfoDTO, JobInfo) = New JobInfoMapper()

    Public Sub Map(source As JobInfoDTO, destination As JobInfoWithProducts) Implements IMapper(Of JobInfoDTO, JobInfoWithProducts).Map
        jobRecordMapper.Map(source, destination)

        For Each productDto As JobProductDTO In source.Products
            ' Makes one service lookup per product. The list is never cleared, so mapping into the
            ' same destination twice appends duplicates.
            Dim mappedProduct As Product = ProductWS.GetProductById(productDto.ProductId)

            Dim newJobProduct As JobProduct = New JobProduct(mappedProduct, productDto.Rate, productDto.Total, productDto.Reason)

            destination.jobProducts.Add(newJobProduct)
        Next
    End Sub
End Class
