' Stand-in for the ObjectListView list control (BrightIdeasSoftware): a row and the object it
' shows.
Imports System.Windows.Forms

Namespace BrightIdeasSoftware

    Public Class OLVListItem
        Inherits ListViewItem

        Public ReadOnly Property RowObject As Object

        Public Sub New(rowObject As Object)
            Me.RowObject = rowObject
        End Sub
    End Class

End Namespace
