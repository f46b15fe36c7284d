''' <summary>
''' The customer, farm and field selected in the tree. A farm is only set with its customer, and a
''' field only with its farm.
''' </summary>
Public Class CustomerState
    Public selectedCustomer As Customer
    Public selectedFarm As Farm
    Public selectedField As Field

    Public Function getSelectedType() As CustomerSelectedType
        If selectedField IsNot Nothing Then Return CustomerSelectedType.FIELD
        If selectedFarm IsNot Nothing Then Return CustomerSelectedType.FARM
        If selectedCustomer IsNot Nothing Then Return CustomerSelectedType.CUSOTMER
        Return CustomerSelectedType.NONE
    End Function
End Class
