''' <summary>
''' Four tool dock positions, implicitly numbered 0 to 3, with None as default.
''' </summary>
Public Enum DrawToolsDockStyle
    None
    Top
    BottomUp
    Bottom
End Enum
