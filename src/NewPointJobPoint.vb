''' <summary>
''' Holds one point's coordinates and label; the constructor sets x, y and text, and leaves gridx
''' and gridy at zero.
''' </summary>
Public Class NewPointJobPoint
    Public x As Double
    Public y As Double
    Public text As String
    Public gridx As Double
    Public gridy As Double

    Public Sub New(newx As Double, newy As Double, newtext As String)
        x = newx
        y = newy
        text = newtext
    End Sub
End Class
