''' <summary>
''' Eight drawing styles; None is 0, so it is an unassigned variable's default.
''' </summary>
Public Enum DrawStyle
    None = 0
    Rectangle
    Ellipse
    Arrow
    Text
    Line
    HighLight
    ImageFilter
End Enum
