''' <summary>
''' Holds header strings in a public list that starts empty.
''' </summary>
Public Class CSVHeader
    Public Header As List(Of String)

    Public Sub New()
        Header = New List(Of String)
    End Sub

End Class
