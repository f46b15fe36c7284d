' Copies a product record into a Product and adds readable text for its status, unit and type.
' Each helper maps known enum values to words and any other value to "". The job mappers use "-"
' instead, so a blank readable field here means the value was not listed.
Imports BlackBoxCore.RecordingWS
Imports Boxed.Mapping

Public Class ProductMapper
    Implements IMapper(Of ProductDTO, Product)

    Public Sub Map(source As ProductDTO, destination As Product) Implements IMapper(Of ProductDTO, Product).Map
        destination.id = source.ProductId
        destination.status = source.ProductStatus
        destination.name = source.ProductName
        destination.productType = source.ProductType
        destination.unit = source.ProductUnit
        destination.code = source.ProductCode

        destination.manufacturer = source.Manufacturer

        ' The nutrient percentages are copied unchanged: N, P, K and Mg go to the nitrogen,
        ' phosphorus, potassium and magnesium fields.
        destination.nitrogenPercent = source.NPercent
        destination.phosphorusPercent = source.PPercent
        destination.potassiumPercent = source.KPercent
        destination.magnesiumPercent = source.MgPercent

        destination.limePercent = source.LimePercent
        destination.sulphurPercent = source.SulphurPerecent

        ' The raw enums set above are kept next to this text, e.g. ProductUnits.LTRS is stored
        ' as-is and also as "Ltrs".
        destination.statusReadable = getStatus(source.ProductStatus)
        destination.unitReadable = getUnit(source.ProductUnit)
        destination.productTypeReadable = getProductType(source.ProductType)
    End Sub

    ''' <summary>
    ''' Returns an Object that holds a string: ACTIVE gives "Active" and DEACTIVATED gives
    ''' "Deactivated".
    ''' </summary>
    Private Function getStatus(status As ProductStatusTypes)
        Select Case status
            Case ProductStatusTypes.ACTIVE
                Return "Active"
            Case ProductStatusTypes.DEACTIVATED
                Return "Deactivated"
            Case Else
                Return ""
        End Select
    End Function

    Private Function getUnit(unit As ProductUnits)
        Select Case unit
            Case ProductUnits.KGS
                Return "Kgs"
            Case ProductUnits.LTRS
                Return "Ltrs"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' FERTILISER, ORGANIC and SPRAY have text. An unlisted type leaves productTypeReadable as "".
    ''' </summary>
    Private Function getProductType(productType As ProductTypes)
        Select Case productType
            Case ProductTypes.FERTILISER
                Return "Fertiliser"
            Case ProductTypes.ORGANIC
                Return "Organic"
            Case ProductTypes.SPRAY
                Return "Spray"
            Case Else
                Return ""
        End Select
    End Function

End Class
