''' <summary>
''' Asks for the text of a map search. Search closes it with OK and Cancel with Cancel; the caller
''' then reads SearchString and centres the main map on the place found.
''' </summary>
Public Class frmSearchMap

    Public dialog As New ModalHelper(Me) With {.anchorScope = MapHelper.MainMap, .anchorPoint = AnchorPoint.RIGHT_TOP}

    Public ReadOnly Property SearchString As String
        Get
            Return txtSearch.Text
        End Get
    End Property

    Private Sub frmSearchMap_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dialog.UpdateSizeAndPosition()
    End Sub

End Class
