''' <summary>
''' One step that WizardView shows between its Next and Cancel buttons.
''' </summary>
Public Interface IsWizardForm

    ''' <summary>
    ''' Sets the text of the wizard's Next button for this step.
    ''' </summary>
    Sub UpdateNextButton(ByRef nextButton As Button)

    ''' <summary>
    ''' Runs the step. True moves the wizard on; False keeps this step shown.
    ''' </summary>
    Function ProcessNextButton() As Boolean

    ''' <summary>
    ''' Told when the wizard is cancelled on this step.
    ''' </summary>
    Sub ProcessCancelButton()

End Interface
