''' <summary>
''' A fertiliser product with its target rate and total volume; CanDelete holds the "Delete" label.
''' </summary>
Public Class FertiliserProduct
    Public Product As Product
    Public TargetRate As Double
    Public TotalVolume As Double

    Public CanDelete As String = "Delete"
End Class
