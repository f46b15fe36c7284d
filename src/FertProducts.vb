Imports BlackBoxCore.BBCoreWS

''' <summary>
''' The fertiliser products that recommendations are made in, as
''' BBCoreWSHelper.GetListOfFertProducts last read them.
''' </summary>
Public Class FertProducts

    Public Shared FertProductList As New List(Of FertProductDTO)

    ''' <summary>
    ''' Position of the product with this id in FertProductList, or -1.
    ''' </summary>
    Public Shared Function FindProductIndexbyId(ByVal id As Long) As Long
        Return FertProductList.FindIndex(Function(product) product.Id = id)
    End Function

    ''' <summary>
    ''' "" when there is no product with this id.
    ''' </summary>
    Public Shared Function FindProductNameById(ByVal id As Long) As String
        Dim index As Long = FindProductIndexbyId(id)
        Return If(index = -1, "", FertProductList(CInt(index)).Name)
    End Function

End Class
