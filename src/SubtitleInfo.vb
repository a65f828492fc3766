Namespace Zenvitor

    ''' <summary>
    ''' The subtitle shown: a subtitle file, or with UseSubtitleID the file's own subtitle stream
    ''' number SubtitleID. Size is the text scale, Delay is in seconds, Pos is the height on the
    ''' picture in percent (100 = bottom).
    ''' </summary>
    Public Class SubtitleInfo
        Public Property Enabled As Boolean = False
        Public Property SubtitleFile As String = ""
        Public Property UseSubtitleID As Boolean = False
        Public Property SubtitleID As Integer = 0
        Public Property Encoding As String = ""
        Public Property Size As Decimal = 0
        Public Property Delay As Decimal = 0
        Public Property Pos As Decimal = 0
        Public Property FontName As String = ""
        Public Property FontPath As String = ""
    End Class

End Namespace
