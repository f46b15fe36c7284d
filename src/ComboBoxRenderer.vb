' Draws a list-view cell that looks like a closed combo box: a white background, a black border,
' the cell text and a small drop-down chevron at the right. Whole rows and hit testing are left
' untouched, and an editor is given the whole cell.
Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports BrightIdeasSoftware

Public Class ComboBoxRenderer
    Implements IRenderer


    Public Sub HitTest(hti As OlvListViewHitTestInfo, x As Integer, y As Integer) Implements IRenderer.HitTest

    End Sub

    Public Function RenderItem(e As DrawListViewItemEventArgs, g As Graphics, itemBounds As Rectangle, rowObject As Object) As Boolean Implements IRenderer.RenderItem
        'This renderer does nothing
        Return False
    End Function

    Public Function RenderSubItem(e As DrawListViewSubItemEventArgs, g As Graphics, cellBounds As Rectangle, rowObject As Object) As Boolean Implements IRenderer.RenderSubItem
        Dim p As Pen = Pens.Black

        g.FillRectangle(Brushes.White, cellBounds)
        ' One pixel is taken off each size because a pen outline reaches one pixel past the size
        ' it is given, so this keeps the border inside the cell.
        g.DrawRectangle(p, cellBounds.X, cellBounds.Y, cellBounds.Width - 1, cellBounds.Height - 1)

        'Draw the value of the subitem
        Using f As New Font("Microsoft Sans Serif", 8)
            g.DrawString(e.SubItem.Text, f, Brushes.Black, cellBounds.X + 2, cellBounds.Y + 4)
        End Using

        'Draw the combobox drop down arrow
        g.DrawLine(p, New Point(cellBounds.X + (cellBounds.Width - 14), cellBounds.Y + 8), New Point(cellBounds.X + (cellBounds.Width - 10), cellBounds.Y + 12))
        ' For a 100 px wide cell, the V runs from X+86,Y+8 down to X+90,Y+12 and back up to
        ' X+94,Y+8.
        g.DrawLine(p, New Point(cellBounds.X + (cellBounds.Width - 10), cellBounds.Y + 12), New Point(cellBounds.X + (cellBounds.Width - 6), cellBounds.Y + 8))

        Return True
    End Function

    Public Function GetEditRectangle(g As Graphics, cellBounds As Rectangle, item As OLVListItem, subItemIndex As Integer, preferredSize As Size) As Rectangle Implements IRenderer.GetEditRectangle
        Return cellBounds
    End Function

End Class
