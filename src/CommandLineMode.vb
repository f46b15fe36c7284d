''' <summary>
''' Which record the command line chose: a farm (/selectedfarm) or a field (/selectedfield).
''' </summary>
Public Enum CommandLineMode
    Farm
    Field
End Enum
