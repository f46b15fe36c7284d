' Stand-in for the ObjectListView list control (BrightIdeasSoftware): the interface of a
' column's cell renderer.
Imports System.Drawing
Imports System.Windows.Forms

Namespace BrightIdeasSoftware

    ''' <summary>
    ''' The list calls RenderSubItem for each cell of a column whose Renderer is set; True means the
    ''' cell is fully drawn.
    ''' </summary>
    Public Interface IRenderer
        Sub HitTest(hti As OlvListViewHitTestInfo, x As Integer, y As Integer)
        Function RenderItem(e As DrawListViewItemEventArgs, g As Graphics, itemBounds As Rectangle, rowObject As Object) As Boolean
        Function RenderSubItem(e As DrawListViewSubItemEventArgs, g As Graphics, cellBounds As Rectangle, rowObject As Object) As Boolean
        Function GetEditRectangle(g As Graphics, cellBounds As Rectangle, item As OLVListItem, subItemIndex As Integer, preferredSize As Size) As Rectangle
    End Interface

    ''' <summary>
    ''' What lies under a point of the list, as handed to a renderer's HitTest.
    ''' </summary>
    Public Class OlvListViewHitTestInfo
    End Class

End Namespace
