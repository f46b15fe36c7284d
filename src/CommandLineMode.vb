''' <summary>
''' Which record the command line chose: a farm (/selectedfarm), a field (/selectedfield), or
''' neither (None), as when only a defs file is given.
''' </summary>
Public Enum CommandLineMode
    None
    Farm
    Field
End Enum
