''' <summary>
''' Three message box kinds numbered 0 to 2, Critical being the default.
''' </summary>
Public Enum messageBoxStyle
    Critical
    Information
    Question
End Enum
