' Builds a JobProduct from a product entry. The Product it creates carries only the name, so its
' id, type, unit and nutrient values stay at their defaults.
Imports BlackBoxCore.RecordingWS
Imports Boxed.Mapping

Public Class JobProductMapper
    Implements IMapper(Of JobProductDTO, JobProduct)

    Public Sub Map(source As JobProductDTO, destination As JobProduct) Implements IMapper(Of JobProductDTO, JobProduct).Map
        Dim newProduct As Product = New Product()
        newProduct.name = source.Name

        destination.product = newProduct
        destination.rate = source.Rate
        destination.total = source.Total
        destination.reason = source.Reason
    End Sub
End Class
