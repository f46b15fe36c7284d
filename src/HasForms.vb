''' <summary>
''' A view that shows forms in a FormView; FormView calls CloseForm when its form is closed.
''' </summary>
Public Interface HasForms

    Sub CloseForm()

End Interface
