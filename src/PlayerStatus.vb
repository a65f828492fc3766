''' <summary>
''' Three player states; Playing is 0, so it is the default value.
''' </summary>
Public Enum PlayerStatus
    Playing
    Paused
    Stopped
End Enum
