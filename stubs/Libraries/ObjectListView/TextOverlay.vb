' Stand-in for the ObjectListView list control (BrightIdeasSoftware): the style of the message
' an empty list shows.
Imports System.Drawing

Namespace BrightIdeasSoftware

    Public Class TextOverlay
        Public Property BorderColor As Color
        Public Property BackColor As Color
        Public Property Alignment As ContentAlignment = ContentAlignment.MiddleCenter
    End Class

End Namespace
