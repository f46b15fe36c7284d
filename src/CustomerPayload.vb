''' <summary>
''' The customer, farm and field a CustomerAction selects. Levels not given stay Nothing.
''' </summary>
Public Class CustomerPayload
    Public customer As Customer
    Public farm As Farm
    Public field As Field

    Public Sub New(customer As Customer)
        Me.customer = customer
    End Sub

    Public Sub New(customer As Customer, farm As Farm)
        Me.New(customer)
        Me.farm = farm
    End Sub

    Public Sub New(customer As Customer, farm As Farm, field As Field)
        Me.New(customer, farm)
        Me.field = field
    End Sub
End Class
