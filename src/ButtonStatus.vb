''' <summary>
''' Five mouse button states, numbered 0 (LeftDown) through 4 (None), with None last.
''' </summary>
Public Enum ButtonStatus
    LeftDown = 0
    LeftUp
    RightDown
    RightUp
    None
End Enum
