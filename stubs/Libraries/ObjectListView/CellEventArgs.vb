' Stand-in for the ObjectListView list control (BrightIdeasSoftware): the arguments of its cell
' events.
Imports System.Drawing
Imports System.Windows.Forms

Namespace BrightIdeasSoftware

    ''' <summary>
    ''' A cell: the row's object and the column.
    ''' </summary>
    Public MustInherit Class CellEventArgs
        Inherits EventArgs

        Public ReadOnly Property Model As Object
        Public ReadOnly Property Column As OLVColumn

        Protected Sub New(model As Object, column As OLVColumn)
            Me.Model = model
            Me.Column = column
        End Sub
    End Class

    Public Class CellClickEventArgs
        Inherits CellEventArgs

        Public Sub New(model As Object, column As OLVColumn)
            MyBase.New(model, column)
        End Sub
    End Class

    Public Class CellOverEventArgs
        Inherits CellEventArgs

        Public Sub New(model As Object, column As OLVColumn)
            MyBase.New(model, column)
        End Sub
    End Class

    ''' <summary>
    ''' A cell edit. On CellEditStarting a handler may replace Control with its own editor (the
    ''' list hosts it over the cell); on CellEditFinishing it may set NewValue, which the list
    ''' writes back to the aspect.
    ''' </summary>
    Public Class CellEditEventArgs
        Inherits EventArgs

        Public ReadOnly Property Column As OLVColumn
        Public ReadOnly Property RowObject As Object
        Public ReadOnly Property CellBounds As Rectangle
        Public Property Control As Control
        Public Property NewValue As Object

        Friend ReadOnly Property ListItem As OLVListItem

        Friend Sub New(column As OLVColumn, item As OLVListItem, cellBounds As Rectangle, control As Control)
            Me.Column = column
            Me.ListItem = item
            Me.RowObject = item.RowObject
            Me.CellBounds = cellBounds
            Me.Control = control
        End Sub
    End Class

End Namespace
