''' <summary>
''' Four menu values, implicitly numbered from 0, making Trim the default value.
''' </summary>
Public Enum LastMenu
    Trim
    Crop
    Effect
    Subtitle
End Enum
