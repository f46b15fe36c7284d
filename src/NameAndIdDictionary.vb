''' <summary>
''' Holds an id and a name together as a simple pair.
''' </summary>
Public Class NameAndIdDictionary

    Public id As String
    Public name As String

    Public Sub New(thisId As String, thisName As String)
        Me.id = thisId
        Me.name = thisName
    End Sub


End Class
