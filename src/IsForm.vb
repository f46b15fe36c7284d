''' <summary>
''' A form that FormView shows with Save and Cancel buttons.
''' </summary>
Public Interface IsForm

    ''' <summary>
    ''' Checks the inputs and shows what is wrong beside them.
    ''' </summary>
    Sub Validate()

    ''' <summary>
    ''' True when the inputs were changed since the form was filled; Cancel then asks first.
    ''' </summary>
    Function getDirtyStatus() As Boolean

    ''' <summary>
    ''' The inputs as the record the form saves.
    ''' </summary>
    Function Serialize() As Object

    ''' <summary>
    ''' Saves the inputs. False keeps the form open so the user can correct them.
    ''' </summary>
    Function Save() As Boolean

End Interface
