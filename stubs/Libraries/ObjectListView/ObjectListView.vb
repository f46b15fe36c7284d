' Stand-in for the ObjectListView list control (BrightIdeasSoftware), over Windows Forms'
' ListView: one row per object, each OLVColumn showing an aspect of it; button cells, images,
' cell renderers, in-cell editing, an empty-list message and the list's events.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace BrightIdeasSoftware

    Public Class ObjectListView
        Inherits ListView
        Implements ISupportInitialize

        Public Enum CellEditActivateMode
            None
            ''' <summary>A click on a cell of an editable column starts an edit.</summary>
            SingleClick
        End Enum

        Private ReadOnly emptyLabel As New Label With {.AutoSize = True, .Padding = New Padding(4)}
        Private _emptyListMsg As String
        Private editing As CellEditEventArgs
        Private overItem As OLVListItem
        Private overColumn As OLVColumn
        Private downItem As OLVListItem
        Private downColumn As OLVColumn
        Private selectionPending As Boolean

        ''' <summary>A click on a button cell.</summary>
        Public Event ButtonClick As EventHandler(Of CellClickEventArgs)
        ''' <summary>Raised once after the selection has changed.</summary>
        Public Event SelectionChanged As EventHandler
        ''' <summary>The mouse has moved onto another cell.</summary>
        Public Event CellOver As EventHandler(Of CellOverEventArgs)
        Public Event CellEditStarting As EventHandler(Of CellEditEventArgs)
        Public Event CellEditFinishing As EventHandler(Of CellEditEventArgs)

        Public ReadOnly Property AllColumns As New List(Of OLVColumn)
        Public Property CellEditActivation As CellEditActivateMode
        Public ReadOnly Property EmptyListMsgOverlay As New TextOverlay
        Public Property SelectedBackColor As Color
        Public Property SelectedForeColor As Color
        Public Property UnfocusedSelectedBackColor As Color
        Public Property UnfocusedSelectedForeColor As Color

        ' Kept for the designer files; the stand-in does not act on them.
        Public Property CellEditUseWholeCell As Boolean
        Public Property RowHeight As Integer = -1
        Public Property HeaderUsesThemes As Boolean
        Public Property SortGroupItemsByPrimaryColumn As Boolean

        Public Sub New()
            OwnerDraw = True
            View = View.Details
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

#Region "Objects and selection"

        ''' <summary>
        ''' Shows one row per object, in order, in place of the rows there were.
        ''' </summary>
        Public Sub SetObjects(collection As IEnumerable)
            FinishCellEdit()
            BeginUpdate()
            Items.Clear()
            If collection IsNot Nothing Then
                For Each rowObject As Object In collection
                    Dim item As New OLVListItem(rowObject)
                    FillItem(item)
                    Items.Add(item)
                Next
            End If
            EndUpdate()
        End Sub

        ''' <summary>
        ''' The rows' objects in display order.
        ''' </summary>
        Public ReadOnly Property Objects As IEnumerable
            Get
                Return Items.OfType(Of OLVListItem)().Select(Function(item) item.RowObject).ToList()
            End Get
        End Property

        Public ReadOnly Property SelectedObject As Object
            Get
                Dim item As OLVListItem = If(SelectedItems.Count > 0, TryCast(SelectedItems(0), OLVListItem), Nothing)
                Return If(item Is Nothing, Nothing, item.RowObject)
            End Get
        End Property

        ''' <summary>
        ''' The first selected row, or -1. Setting it selects that row alone (-1 selects none).
        ''' </summary>
        Public Property SelectedIndex As Integer
            Get
                Return If(SelectedIndices.Count > 0, SelectedIndices(0), -1)
            End Get
            Set(value As Integer)
                SelectedItems.Clear()
                If value >= 0 AndAlso value < Items.Count Then
                    Items(value).Selected = True
                    Items(value).Focused = True
                End If
            End Set
        End Property

        ''' <summary>
        ''' The cell texts of the row from its object's aspects.
        ''' </summary>
        Private Sub FillItem(item As OLVListItem)
            For i As Integer = 0 To Columns.Count - 1
                Dim column As OLVColumn = TryCast(Columns(i), OLVColumn)
                Dim text As String = If(column Is Nothing, "", column.GetStringValue(item.RowObject))
                If i = 0 Then
                    item.Text = text
                ElseIf i < item.SubItems.Count Then
                    item.SubItems(i).Text = text
                Else
                    item.SubItems.Add(text)
                End If
            Next
        End Sub

        ''' <summary>
        ''' ListView can raise SelectedIndexChanged several times for one change (deselect, then
        ''' select); SelectionChanged is raised once, after them.
        ''' </summary>
        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If Not IsHandleCreated Then
                RaiseSelectionChanged()
            ElseIf Not selectionPending Then
                selectionPending = True
                BeginInvoke(New MethodInvoker(AddressOf RaiseSelectionChanged))
            End If
        End Sub

        Private Sub RaiseSelectionChanged()
            selectionPending = False
            RaiseEvent SelectionChanged(Me, EventArgs.Empty)
        End Sub

#End Region

#Region "Empty list message"

        Public Property EmptyListMsg As String
            Get
                Return _emptyListMsg
            End Get
            Set(value As String)
                _emptyListMsg = value
                ShowEmptyListMsg()
            End Set
        End Property

        ''' <summary>
        ''' Rows are added and cleared also through Items, and each change lays the list out again,
        ''' so the message is shown or hidden here (ListView's constructor lays out before the label
        ''' exists).
        ''' </summary>
        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            If emptyLabel IsNot Nothing Then ShowEmptyListMsg()
        End Sub

        ''' <summary>
        ''' Shows EmptyListMsg in the style of EmptyListMsgOverlay, placed by its Alignment below the
        ''' header, while there are no rows. The label is among the list's controls only then: on
        ''' Mono a ListView with another child control hides the cell editors added after it.
        ''' </summary>
        Private Sub ShowEmptyListMsg()
            Dim show As Boolean = Items.Count = 0 AndAlso Not String.IsNullOrEmpty(_emptyListMsg)
            If Not show Then
                If emptyLabel.Parent Is Me Then Controls.Remove(emptyLabel)
                Return
            End If
            If emptyLabel.Parent IsNot Me Then Controls.Add(emptyLabel)
            Dim style As TextOverlay = EmptyListMsgOverlay
            emptyLabel.Text = _emptyListMsg
            emptyLabel.BackColor = If(style.BackColor.IsEmpty, BackColor, style.BackColor)
            emptyLabel.BorderStyle = If(style.BorderColor.IsEmpty, BorderStyle.None, BorderStyle.FixedSingle)
            Dim area As Rectangle = ClientRectangle
            area.Y += Font.Height + 8
            area.Height -= Font.Height + 8
            Dim size As Size = emptyLabel.PreferredSize
            Dim x As Integer = area.X + (area.Width - size.Width) \ 2
            Dim y As Integer = area.Y + (area.Height - size.Height) \ 2
            Select Case style.Alignment
                Case ContentAlignment.TopLeft, ContentAlignment.MiddleLeft, ContentAlignment.BottomLeft
                    x = area.X + 4
                Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
                    x = area.Right - size.Width - 4
            End Select
            Select Case style.Alignment
                Case ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight
                    y = area.Y + 4
                Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight
                    y = area.Bottom - size.Height - 4
            End Select
            If emptyLabel.Location <> New Point(x, y) Then emptyLabel.Location = New Point(x, y)
            emptyLabel.BringToFront()
        End Sub

#End Region

#Region "Drawing"

        Protected Overrides Sub OnDrawColumnHeader(e As DrawListViewColumnHeaderEventArgs)
            e.DrawDefault = True
            MyBase.OnDrawColumnHeader(e)
        End Sub

        ''' <summary>
        ''' Each cell: the column's renderer if it draws the cell, else a button, or the image and
        ''' the text, on the selection colours when the row is selected.
        ''' </summary>
        Protected Overrides Sub OnDrawSubItem(e As DrawListViewSubItemEventArgs)
            Dim item As OLVListItem = TryCast(e.Item, OLVListItem)
            Dim column As OLVColumn = TryCast(e.Header, OLVColumn)
            If item Is Nothing OrElse column Is Nothing Then
                e.DrawDefault = True
                Return
            End If
            Dim g As Graphics = e.Graphics
            Dim back As Color = BackColor
            Dim fore As Color = ForeColor
            If item.Selected Then
                back = If(ContainsFocus, SelectedBackColor, UnfocusedSelectedBackColor)
                fore = If(ContainsFocus, SelectedForeColor, UnfocusedSelectedForeColor)
                If back.IsEmpty Then back = SystemColors.Highlight
                If fore.IsEmpty Then fore = SystemColors.HighlightText
            End If
            Using brush As New SolidBrush(back)
                g.FillRectangle(brush, e.Bounds)
            End Using
            If column.Renderer IsNot Nothing AndAlso column.Renderer.RenderSubItem(e, g, e.Bounds, item.RowObject) Then Return

            Dim text As String = e.SubItem.Text
            If column.IsButton Then
                If text <> "" Then
                    Dim button As Rectangle = column.GetButtonBounds(e.Bounds, text, Font)
                    ControlPaint.DrawButton(g, button, ButtonState.Normal)
                    TextRenderer.DrawText(g, text, Font, button, SystemColors.ControlText, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
                End If
                Return
            End If

            Dim bounds As Rectangle = e.Bounds
            Dim image As Image = column.GetImage(item.RowObject, SmallImageList)
            If image IsNot Nothing Then
                Dim x As Integer = If(column.TextAlign = HorizontalAlignment.Center AndAlso text = "", bounds.X + (bounds.Width - image.Width) \ 2, bounds.X + 2)
                g.DrawImage(image, x, bounds.Y + (bounds.Height - image.Height) \ 2, image.Width, image.Height)
                bounds.X += image.Width + 4
                bounds.Width -= image.Width + 4
            End If
            Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.SingleLine
            If column.TextAlign = HorizontalAlignment.Center Then flags = flags Or TextFormatFlags.HorizontalCenter
            If column.TextAlign = HorizontalAlignment.Right Then flags = flags Or TextFormatFlags.Right
            TextRenderer.DrawText(g, text, Font, bounds, fore, flags)
        End Sub

#End Region

#Region "Mouse and cell editing"

        ''' <summary>
        ''' The row and the column under a point of the list, and the cell's bounds.
        ''' </summary>
        Private Function CellAt(location As Point, ByRef item As OLVListItem, ByRef column As OLVColumn) As Rectangle
            item = TryCast(GetItemAt(location.X, location.Y), OLVListItem)
            column = Nothing
            If item Is Nothing Then Return Rectangle.Empty
            Dim row As Rectangle = item.Bounds
            Dim x As Integer = row.X
            For Each header As ColumnHeader In Columns.Cast(Of ColumnHeader)().OrderBy(Function(c) c.DisplayIndex)
                If location.X >= x AndAlso location.X < x + header.Width Then
                    column = TryCast(header, OLVColumn)
                    Return New Rectangle(x, row.Y, header.Width, row.Height)
                End If
                x += header.Width
            Next
            Return Rectangle.Empty
        End Function

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            Dim item As OLVListItem = Nothing
            Dim column As OLVColumn = Nothing
            CellAt(e.Location, item, column)
            If item IsNot Nothing AndAlso (item IsNot overItem OrElse column IsNot overColumn) Then
                RaiseEvent CellOver(Me, New CellOverEventArgs(item.RowObject, column))
            End If
            overItem = item
            overColumn = column
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            FinishCellEdit()
            CellAt(e.Location, downItem, downColumn)
            MyBase.OnMouseDown(e)
        End Sub

        ''' <summary>
        ''' A left click (pressed and released on the same cell) on a button raises ButtonClick;
        ''' with SingleClick activation one on a cell of an editable column starts an edit. Mouse
        ''' up is used, as ListView raises MouseClick only on a row's label unless FullRowSelect.
        ''' </summary>
        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            Dim item As OLVListItem = Nothing
            Dim column As OLVColumn = Nothing
            Dim cell As Rectangle = CellAt(e.Location, item, column)
            If e.Button = MouseButtons.Left AndAlso column IsNot Nothing AndAlso item Is downItem AndAlso column Is downColumn Then
                Dim text As String = column.GetStringValue(item.RowObject)
                If column.IsButton Then
                    If text <> "" AndAlso column.GetButtonBounds(cell, text, Font).Contains(e.Location) Then
                        RaiseEvent ButtonClick(Me, New CellClickEventArgs(item.RowObject, column))
                    End If
                ElseIf CellEditActivation = CellEditActivateMode.SingleClick AndAlso column.IsEditable Then
                    StartCellEdit(item, column, cell, text)
                End If
            End If
            downItem = Nothing
            MyBase.OnMouseUp(e)
        End Sub

        ''' <summary>
        ''' Raises CellEditStarting with a text box over the cell, then hosts the editor the
        ''' handler leaves in e.Control among the list's controls.
        ''' </summary>
        Private Sub StartCellEdit(item As OLVListItem, column As OLVColumn, cell As Rectangle, text As String)
            Dim editor As New TextBox With {.Bounds = cell, .Text = text}
            AddHandler editor.KeyDown, Sub(sender, e) If e.KeyCode = Keys.Enter Then FinishCellEdit()
            Dim args As New CellEditEventArgs(column, item, cell, editor)
            RaiseEvent CellEditStarting(Me, args)
            If args.Control Is Nothing Then Return
            If args.Control IsNot editor Then editor.Dispose()
            editing = args
            Controls.Add(args.Control)
            args.Control.BringToFront()
            args.Control.Focus()
        End Sub

        ''' <summary>
        ''' Ends the edit under way: raises CellEditFinishing with the editor's value as NewValue,
        ''' writes NewValue to the aspect, removes the editor and shows the row again.
        ''' </summary>
        Public Sub FinishCellEdit()
            If editing Is Nothing Then Return
            Dim started As CellEditEventArgs = editing
            editing = Nothing
            Dim editor As Control = started.Control
            Dim args As New CellEditEventArgs(started.Column, started.ListItem, started.CellBounds, editor)
            args.NewValue = If(TypeOf editor Is ComboBox, CType(editor, ComboBox).SelectedItem, editor.Text)
            RaiseEvent CellEditFinishing(Me, args)
            started.Column.PutValue(started.RowObject, args.NewValue)
            If Not editor.IsDisposed Then
                Controls.Remove(editor)
                editor.Dispose()
            End If
            If started.ListItem.ListView Is Me Then FillItem(started.ListItem)
        End Sub

#End Region

    End Class

End Namespace
