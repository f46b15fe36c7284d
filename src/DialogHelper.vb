''' <summary>
''' A tool dialog that stays open beside its work, such as the boundary and point editors over the
''' main map. It sits at anchorPoint of anchorScope, kept padding away from the edges it touches.
''' CloseDialogs closes every one opened, as when the selection or the tab changes.
''' </summary>
Public Class DialogHelper
    Inherits BaseDialogHelper

    Private Shared openDialogs As New List(Of DialogHelper)

    Public padding As Padding

    ''' <summary>
    ''' Client size the dialog takes to fit its content; left empty, the designer's size stays.
    ''' </summary>
    Public contentSize As Size

    Sub New(ByVal dialog As Form)
        MyBase.New(dialog)
    End Sub

    ''' <summary>
    ''' Shows the dialog, not modally, in front of owner. An open dialog stays as it is.
    ''' </summary>
    Public Sub Open(ByVal owner As Form)
        If Not openDialogs.Contains(Me) Then openDialogs.Add(Me)
        If Not dialogForm.Visible Then dialogForm.Show(owner)
    End Sub

    ''' <summary>
    ''' Closes the dialog. removeFromOpenDialogs is False only while CloseDialogs goes through the
    ''' list.
    ''' </summary>
    Public Sub Close(ByVal removeFromOpenDialogs As Boolean)
        If removeFromOpenDialogs Then openDialogs.Remove(Me)
        If Not dialogForm.IsDisposed Then dialogForm.Close()
    End Sub

    Public Shared Sub CloseDialogs()
        For Each dialog As DialogHelper In openDialogs
            dialog.Close(False)
        Next
        openDialogs.Clear()
    End Sub

    ''' <summary>
    ''' Sizes the dialog to contentSize when set, then places it at anchorPoint, padding in from
    ''' the right and from the top or bottom edge it is anchored to.
    ''' </summary>
    Public Shadows Sub UpdateSizeAndPosition()
        If Not contentSize.IsEmpty Then dialogForm.ClientSize = contentSize
        MyBase.UpdateSizeAndPosition()
        If anchorScope Is Nothing Then Exit Sub

        Select Case anchorPoint
            Case AnchorPoint.RIGHT_TOP
                dialogForm.Location += New Size(-padding.Right, padding.Top)
            Case AnchorPoint.RIGHT_BOTTOM
                dialogForm.Location += New Size(-padding.Right, -padding.Bottom)
        End Select
    End Sub

End Class
