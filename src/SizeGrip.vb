''' <summary>
''' Which part of a selected region the mouse holds: a grip on an edge or corner, the whole
''' region (All, to move it) or nothing. selectScreenshotRegion and selectRecordRegion name the
''' grips LeftTop…Right; frmRegionBox names them TopLeft…MiddleRight.
''' </summary>
Public Enum SizeGrip
    None = 0
    All
    LeftTop
    RightTop
    LeftBottom
    RightBottom
    Top
    Bottom
    Left
    Right
    TopLeft
    TopRight
    BottomLeft
    BottomRight
    TopCenter
    BottomCenter
    MiddleLeft
    MiddleRight
End Enum
