Imports BlackBoxCore.BBCoreWS

''' <summary>
''' The organic manures whose nutrients recommendations take off, as
''' BBCoreWSHelper.GetListOfOrganicProducts last read them. Entry 0 is no organic input.
''' </summary>
Public Class OrganicProducts

    Public Shared OrganicProductList As New List(Of OrganicProductDTO)

    ''' <summary>
    ''' Position of the product with this id in OrganicProductList, or -1.
    ''' </summary>
    Public Shared Function FindIndexById(ByVal id As Long) As Long
        Return OrganicProductList.FindIndex(Function(product) product.Id = id)
    End Function

    ''' <summary>
    ''' "" when there is no product with this id.
    ''' </summary>
    Public Shared Function GetOrganicProductNameById(ByVal id As Long) As String
        Dim index As Long = FindIndexById(id)
        Return If(index = -1, "", OrganicProductList(CInt(index)).Name)
    End Function

End Class
