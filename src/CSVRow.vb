''' <summary>
''' Holds numeric row values in a public list that starts empty.
''' </summary>
Public Class CSVRow
    Public Values As List(Of Double)

    Public Sub New()
        Values = New List(Of Double)
    End Sub

End Class
