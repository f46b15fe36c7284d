''' <summary>
''' A view that redraws itself from the current state when it is shown again.
''' </summary>
Public Interface CanRender

    Sub render()

End Interface
