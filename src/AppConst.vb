''' <summary>
''' Fixed values of the program.
''' </summary>
Public Class AppConst

    ''' <summary>
    ''' An output profile of the converter: its name, the output file's extension and the
    ''' encoder's options for it. Profiles lists them all.
    ''' </summary>
    Public Class OutputSetting
        Public ReadOnly Property Name As String
        Public ReadOnly Property Extension As String
        Public ReadOnly Property Arguments As String

        Public Sub New(ByVal name As String, ByVal extension As String, ByVal arguments As String)
            Me.Name = name
            Me.Extension = extension
            Me.Arguments = arguments
        End Sub

        Public Shared ReadOnly Property Profiles As OutputSetting() = {
            New OutputSetting("MP4 - H.264 video, MP3 audio", ".mp4", "-of lavf -lavfopts format=mp4 -ovc x264 -x264encopts crf=23:preset=veryfast -oac mp3lame"),
            New OutputSetting("AVI - MPEG-4 video, MP3 audio", ".avi", "-of avi -ovc lavc -lavcopts vcodec=mpeg4:vbitrate=2000 -oac mp3lame"),
            New OutputSetting("WMV - Windows Media video and audio", ".wmv", "-of lavf -lavfopts format=asf -ovc lavc -lavcopts vcodec=wmv2:acodec=wmav2:vbitrate=2000 -oac lavc"),
            New OutputSetting("FLV - Flash video", ".flv", "-of lavf -lavfopts format=flv -ovc lavc -lavcopts vcodec=flv:vbitrate=1000 -oac mp3lame -srate 44100")}

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

End Class
