''' <summary>
''' Places a dialog form over the control it belongs to (anchorScope, e.g. frmMain or the main
''' map), at anchorPoint of that control.
''' </summary>
Public Class BaseDialogHelper

    Public dialogForm As Form
    Public anchorScope As Control
    Public anchorPoint As AnchorPoint = AnchorPoint.MIDDLE_CENTER

    Sub New(ByVal dialog As Form)
        dialogForm = dialog
    End Sub

    ''' <summary>
    ''' Moves the dialog to anchorPoint of anchorScope, keeping its size. Without an anchorScope
    ''' the dialog keeps its own start position.
    ''' </summary>
    Public Sub UpdateSizeAndPosition()
        If anchorScope Is Nothing Then Return

        Dim scope As Rectangle = anchorScope.RectangleToScreen(anchorScope.ClientRectangle)
        dialogForm.StartPosition = FormStartPosition.Manual
        Select Case anchorPoint
            Case AnchorPoint.RIGHT_TOP
                dialogForm.Location = New Point(scope.Right - dialogForm.Width, scope.Top)
            Case AnchorPoint.RIGHT_BOTTOM
                dialogForm.Location = New Point(scope.Right - dialogForm.Width, scope.Bottom - dialogForm.Height)
            Case Else
                dialogForm.Location = New Point(scope.Left + (scope.Width - dialogForm.Width) \ 2, scope.Top + (scope.Height - dialogForm.Height) \ 2)
        End Select
    End Sub

End Class
