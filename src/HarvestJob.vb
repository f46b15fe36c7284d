''' <summary>
''' Holds the yield and total amount of a harvest job.
''' </summary>
Public Class HarvestJob
    Public Yield As Double
    Public TotalAmount As Double
End Class
