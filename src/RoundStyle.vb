''' <summary>
''' Six rounding choices; None is explicitly 0, the rest follow from 1.
''' </summary>
Public Enum RoundStyle
    None = 0
    All
    Left
    Right
    Top
    Bottom
End Enum
