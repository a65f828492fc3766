''' <summary>
''' Two opacity actions: Loading is 0 and the default, Closing is 1.
''' </summary>
Public Enum OpacityAction
    Loading
    Closing
End Enum
