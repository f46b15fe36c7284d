''' <summary>
''' The deepest level selected in CustomerStore. CUSOTMER is spelt as the views read it.
''' </summary>
Public Enum CustomerSelectedType
    NONE
    CUSOTMER
    FARM
    FIELD
End Enum
