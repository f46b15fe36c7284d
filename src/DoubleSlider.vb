''' <summary>
''' A slider with two thumbs that pick a range, SelectedMinimum to SelectedMaximum, between Minimum
''' and Maximum. The thumbs are dragged with the left mouse button; a press away from them moves
''' the nearer one there.
''' </summary>
Public Class DoubleSlider
    Inherits Control

    ''' <summary>Raised when SelectedMinimum changes.</summary>
    Public Event MinimumValueChanged As EventHandler
    ''' <summary>Raised when SelectedMaximum changes.</summary>
    Public Event MaximumValueChanged As EventHandler
    ''' <summary>Raised when the user presses or drags a thumb.</summary>
    Public Event MouseEventHappened As EventHandler

    Private Const ThumbWidth As Integer = 8
    Private MinimumValue As Double = 0
    Private MaximumValue As Double = 100
    Private SelectedMinimumValue As Double = 0
    Private SelectedMaximumValue As Double = 100
    ''' <summary>The thumb being dragged: 0 none, 1 the minimum, 2 the maximum.</summary>
    Private DraggedThumb As Integer

    Public Sub New()
        DoubleBuffered = True
    End Sub

    Public Property Minimum As Double
        Get
            Return MinimumValue
        End Get
        Set(value As Double)
            MinimumValue = value
            KeepSelectionInRange()
        End Set
    End Property

    Public Property Maximum As Double
        Get
            Return MaximumValue
        End Get
        Set(value As Double)
            MaximumValue = value
            KeepSelectionInRange()
        End Set
    End Property

    Private Sub KeepSelectionInRange()
        SelectedMinimum = SelectedMinimumValue
        SelectedMaximum = SelectedMaximumValue
        Invalidate()
    End Sub

    ''' <summary>
    ''' Kept between Minimum and Maximum.
    ''' </summary>
    Public Property SelectedMinimum As Double
        Get
            Return SelectedMinimumValue
        End Get
        Set(value As Double)
            value = Math.Max(MinimumValue, Math.Min(MaximumValue, value))
            If value = SelectedMinimumValue Then Return
            SelectedMinimumValue = value
            Invalidate()
            RaiseEvent MinimumValueChanged(Me, EventArgs.Empty)
        End Set
    End Property

    ''' <summary>
    ''' Kept between Minimum and Maximum.
    ''' </summary>
    Public Property SelectedMaximum As Double
        Get
            Return SelectedMaximumValue
        End Get
        Set(value As Double)
            value = Math.Max(MinimumValue, Math.Min(MaximumValue, value))
            If value = SelectedMaximumValue Then Return
            SelectedMaximumValue = value
            Invalidate()
            RaiseEvent MaximumValueChanged(Me, EventArgs.Empty)
        End Set
    End Property

    ''' <summary>
    ''' The track runs between the thumbs' centres at either end.
    ''' </summary>
    Private Function ToPosition(ByVal value As Double) As Single
        Dim span As Double = MaximumValue - MinimumValue
        Dim fraction As Double = If(span = 0, 0, (value - MinimumValue) / span)
        Return CSng(ThumbWidth / 2 + fraction * (Width - ThumbWidth))
    End Function

    Private Function ToValue(ByVal x As Integer) As Double
        Dim fraction As Double = (x - ThumbWidth / 2) / Math.Max(1, Width - ThumbWidth)
        Return MinimumValue + Math.Max(0, Math.Min(1, fraction)) * (MaximumValue - MinimumValue)
    End Function

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim middle As Integer = Height \ 2
        Dim low As Single = ToPosition(SelectedMinimumValue)
        Dim high As Single = ToPosition(SelectedMaximumValue)
        e.Graphics.FillRectangle(SystemBrushes.ControlDark, ThumbWidth \ 2, middle - 2, Width - ThumbWidth, 4)
        e.Graphics.FillRectangle(SystemBrushes.Highlight, low, middle - 2, high - low, 4)
        For Each position As Single In {low, high}
            Dim thumb As New RectangleF(position - ThumbWidth / 2, 1, ThumbWidth, Height - 2)
            e.Graphics.FillRectangle(SystemBrushes.Control, thumb)
            e.Graphics.DrawRectangle(SystemPens.ControlDarkDark, thumb.X, thumb.Y, thumb.Width - 1, thumb.Height - 1)
        Next
    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If e.Button <> MouseButtons.Left Then Return
        DraggedThumb = If(Math.Abs(e.X - ToPosition(SelectedMinimumValue)) <= Math.Abs(e.X - ToPosition(SelectedMaximumValue)), 1, 2)
        ' Thumbs on one spot: pulling right takes the maximum.
        If SelectedMinimumValue = SelectedMaximumValue AndAlso e.X > ToPosition(SelectedMaximumValue) Then DraggedThumb = 2
        MoveThumb(e.X)
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If DraggedThumb <> 0 Then MoveThumb(e.X)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        DraggedThumb = 0
    End Sub

    ''' <summary>
    ''' The dragged thumb follows the mouse but does not pass the other one.
    ''' </summary>
    Private Sub MoveThumb(ByVal x As Integer)
        If DraggedThumb = 1 Then
            SelectedMinimum = Math.Min(ToValue(x), SelectedMaximumValue)
        Else
            SelectedMaximum = Math.Max(ToValue(x), SelectedMinimumValue)
        End If
        RaiseEvent MouseEventHappened(Me, EventArgs.Empty)
    End Sub

End Class
