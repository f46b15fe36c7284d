''' <summary>
''' Where BaseDialogHelper places a dialog over its anchorScope.
''' </summary>
Public Enum AnchorPoint
    MIDDLE_CENTER
    RIGHT_TOP
    RIGHT_BOTTOM
End Enum
