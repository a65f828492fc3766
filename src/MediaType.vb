''' <summary>
''' Five media kinds numbered 0 to 4; unknown is last, not the default.
''' </summary>
Public Enum MediaType
    video_audio
    video_only
    audio_only
    dvd
    unknown
End Enum
