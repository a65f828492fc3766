''' <summary>
''' Seven operation kinds numbered 0 to 6, with None as the default.
''' </summary>
Public Enum OperateType
    None
    DrawRectangle
    DrawEllipse
    DrawArrow
    DrawLine
    DrawText
    HighLight
End Enum
