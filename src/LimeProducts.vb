Imports System.Globalization

''' <summary>
''' The lime products of the account, as BBCoreWSHelper.GetListOfLimeProducts last read them. Entry
''' 0 is the no-lime choice; each product's Index is its position in the list.
''' </summary>
Public Class LimeProducts

    Public Shared LimeProductList As New List(Of LimeProduct)

    ''' <summary>
    ''' Position of the product with this id in LimeProductList, or -1.
    ''' </summary>
    Public Shared Function FindIndexFromId(ByVal id As Long) As Long
        Return LimeProductList.FindIndex(Function(product) product.Id = id)
    End Function

    ''' <summary>
    ''' The ranges as the server keeps them: one "lower,higher,rate,colour" entry per range,
    ''' separated by ";", numbers in the invariant culture.
    ''' </summary>
    Public Shared Function RangesToText(ByVal ranges As List(Of LimeProductsRange)) As String
        Return String.Join(";", ranges.Select(Function(range) String.Join(",", range.Lower.ToString(CultureInfo.InvariantCulture), range.Higher.ToString(CultureInfo.InvariantCulture), range.Rate.ToString(CultureInfo.InvariantCulture), range.Colour)))
    End Function

    Public Shared Function RangesFromText(ByVal text As String) As List(Of LimeProductsRange)
        Dim ranges As New List(Of LimeProductsRange)
        For Each entry As String In text.Split({";"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim values As String() = entry.Split(","c)
            ranges.Add(New LimeProductsRange(Double.Parse(values(0), CultureInfo.InvariantCulture), Double.Parse(values(1), CultureInfo.InvariantCulture), Double.Parse(values(2), CultureInfo.InvariantCulture), values(3)))
        Next
        Return ranges
    End Function

End Class
