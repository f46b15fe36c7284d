''' <summary>
''' Holds text row values in a public list that starts empty.
''' </summary>
Public Class CSVRowString
    Public Values As List(Of String)

    Public Sub New()
        Values = New List(Of String)
    End Sub

End Class
