''' <summary>
''' Conversion states numbered 0 to 5; Error is bracketed because it is a keyword.
''' </summary>
Public Enum ConvertStatus
    [Error] = 0
    Waitting
    Converting
    Complete
    Pause
    None
End Enum
