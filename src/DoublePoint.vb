''' <summary>
''' Mutable double-precision X and Y pair; the parameterless constructor leaves both coordinates at
''' zero.
''' </summary>
Public Class DoublePoint
    Public X As Double
    Public Y As Double
    Sub New()

    End Sub
    Sub New(thisx As Double, thisy As Double)
        X = thisx
        Y = thisy
    End Sub
End Class
