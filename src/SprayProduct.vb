''' <summary>
''' A spray product with its target rate, total amount, reason and "Delete" label.
''' </summary>
Public Class SprayProduct
    Public Product As Product
    Public TargetRate As Double
    Public TotalAmount As Double
    Public Reason As String

    Public CanDelete As String = "Delete"
End Class
