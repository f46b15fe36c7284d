Public Class JobProduct
    Public product As Product
    Public rate As Double
    Public total As Double
    Public reason As String

    ''' <summary>
    ''' The empty constructor lets code create an instance first and fill its fields afterwards.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal product As Product, ByVal rate As Double, ByVal total As Double, ByVal reason As String)
        Me.product = product
        Me.rate = rate
        Me.total = total
        Me.reason = reason
    End Sub

End Class
