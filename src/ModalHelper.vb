''' <summary>
''' Shows a form as a modal dialog: Open sets isFormOpen and returns the ShowDialog result, and
''' Close closes that form.
''' </summary>
Public Class ModalHelper
    Inherits BaseDialogHelper

    Public isFormOpen As Boolean

    Sub New(ByVal modal As Form)
        MyBase.New(modal)
        Me.isFormOpen = False
    End Sub

    Public Function Open()
        isFormOpen = True
        Return dialogForm.ShowDialog()
    End Function

    Public Sub Close()
        dialogForm.Close()
    End Sub
End Class
