Imports System.Text
Imports System.Globalization
Imports MediaInfoWrapper

Namespace Zenvitor

    ''' <summary>
    ''' Drives the player program named by Var.MplayerName (it lies beside the program) in slave
    ''' mode: the picture is drawn into WindowHandle, commands go to its input and its answers
    ''' (ANS_...) are read from its output.
    ''' </summary>
    Public Class Mplayer

        Public Enum MediaStatus
            Stopped
            Playing
            Paused
        End Enum

        Public Enum MediaFileType
            Invalid
            AudioOnly
            VideoOnly
            BothVideoAndAudio
        End Enum

        Private _process As Process = Nothing
        Private ReadOnly _lock As New Object
        Private _timePosition As Double = 0
        Private _started As Boolean = False
        Private _ended As Boolean = False
        Private _mute As Boolean = False

        Public Property PlayStatus As MediaStatus = MediaStatus.Stopped

        ''' <summary>The window the picture is drawn in (0: a window of the player's own).</summary>
        Public Property WindowHandle As IntPtr = IntPtr.Zero

        ''' <summary>The crop is shown as a frame over the whole picture (Video Edit's preview), not cut.</summary>
        Public Property CropShownAsFrame As Boolean = False

        ''' <summary>The arguments CreatMplayerArguments made, the file last.</summary>
        Public ReadOnly Property Arguments As String = ""

        ''' <summary>What the player printed (its answers to the time questions left out).</summary>
        Public ReadOnly Property LogOutputData As New StringBuilder

        ''' <summary>The last position the player told, in seconds.</summary>
        Public ReadOnly Property TimePosition As Double
            Get
                SyncLock _lock
                    Return _timePosition
                End SyncLock
            End Get
        End Property

        ''' <summary>The file has played to its end (the player waits, idle).</summary>
        Public ReadOnly Property Ended As Boolean
            Get
                SyncLock _lock
                    Return _ended
                End SyncLock
            End Get
        End Property

        Public ReadOnly Property HasExited As Boolean
            Get
                Try
                    Return _process Is Nothing OrElse _process.HasExited
                Catch ex As Exception
                    Return True
                End Try
            End Get
        End Property

        Public ReadOnly Property isMute As Boolean
            Get
                Return _mute
            End Get
        End Property

#Region "Arguments"
        ''' <summary>
        ''' Makes the arguments for playing MI's file with the given settings: Volume from 0 to 100,
        ''' Repeat plays it over and over. Infos left Nothing are not used.
        ''' </summary>
        Public Sub CreatMplayerArguments(ByVal MI As MediaInfo, ByVal EffectInfo As EffectInfo, ByVal SubtitleInfo As SubtitleInfo, ByVal AudioInfo As AudioInfo, ByVal CropInfo As CropInfo, ByVal Repeat As Boolean, ByVal Volume As Integer)
            Dim args As New StringBuilder("-slave -idle -quiet -nolirc -ao pulse,alsa,null -softvol")
            args.AppendFormat(" -volume {0}", Math.Max(0, Math.Min(100, Volume)))
            If Repeat Then args.Append(" -loop 0")

            If AudioInfo IsNot Nothing AndAlso Not AudioInfo.Enable Then args.Append(" -nosound")

            If Not CropShownAsFrame AndAlso CropInfo IsNot Nothing AndAlso CropInfo.Enabled AndAlso CropInfo.Width > 0 AndAlso CropInfo.Height > 0 Then
                args.AppendFormat(" -vf-add crop={0}:{1}:{2}:{3}", CropInfo.Width, CropInfo.Height, CropInfo.Left, CropInfo.Top)
            End If

            If EffectInfo IsNot Nothing AndAlso EffectInfo.Enabled Then
                ' eq2 takes contrast and saturation around 1 and brightness around 0; it also
                ' answers the brightness/contrast/saturation commands while playing.
                args.AppendFormat(" -vf-add eq2=1:{0}:{1}:{2}", Number(1 + EffectInfo.Contrast / 100), Number(EffectInfo.Brightness / 100), Number(1 + EffectInfo.Saturation / 100))
                args.AppendFormat(" -delay {0}", Number(EffectInfo.AudioDelay))
            End If

            If SubtitleInfo IsNot Nothing AndAlso SubtitleInfo.Enabled Then
                With SubtitleInfo
                    If .UseSubtitleID Then
                        args.AppendFormat(" -sid {0}", .SubtitleID)
                    ElseIf .SubtitleFile <> "" Then
                        args.AppendFormat(" -sub ""{0}""", .SubtitleFile)
                    End If
                    ' A code page number (as Video Edit keeps it) is named as the player knows it.
                    If .Encoding <> "" Then args.AppendFormat(" -subcp {0}", If(.Encoding = "65001", "UTF-8", If(IsNumeric(.Encoding), "cp" & .Encoding, .Encoding)))
                    If .FontPath <> "" Then args.AppendFormat(" -font ""{0}""", .FontPath)
                    If .Size > 0 Then args.AppendFormat(" -subfont-text-scale {0}", Number(.Size))
                    If .Delay <> 0 Then args.AppendFormat(" -subdelay {0}", Number(.Delay))
                    If .Pos > 0 Then args.AppendFormat(" -subpos {0}", CInt(.Pos))
                End With
            End If

            args.AppendFormat(" ""{0}""", MI.General(0).CompleteName)
            _Arguments = args.ToString()
        End Sub

        Private Shared Function Number(ByVal value As Double) As String
            Return value.ToString("0.###", CultureInfo.InvariantCulture)
        End Function
#End Region

#Region "Play, pause, stop"
        ''' <summary>
        ''' Starts the player with the arguments made last (a running one is stopped first).
        ''' </summary>
        Public Sub Play()
            [Stop]()
            Try
                Dim args As String = Arguments
                ' In a given window the picture is scaled to fill it; its owner keeps the aspect.
                If WindowHandle <> IntPtr.Zero Then args = "-wid " & WindowHandle.ToInt64() & " -zoom -nokeepaspect " & args
                Dim psi As New ProcessStartInfo(ListItem.ProgramPath(Var.MplayerName), args) With {
                    .UseShellExecute = False,
                    .CreateNoWindow = True,
                    .RedirectStandardInput = True,
                    .RedirectStandardOutput = True,
                    .RedirectStandardError = True}
                SyncLock _lock
                    _timePosition = 0
                    _started = False
                    _ended = False
                End SyncLock
                _mute = False
                _process = New Process With {.StartInfo = psi}
                AddHandler _process.OutputDataReceived, AddressOf Output
                AddHandler _process.ErrorDataReceived, AddressOf Output
                _process.Start()
                _process.StandardInput.AutoFlush = True
                _process.BeginOutputReadLine()
                _process.BeginErrorReadLine()
                PlayStatus = MediaStatus.Playing
            Catch ex As Exception
                log(ex.ToString)
                _process = Nothing
                PlayStatus = MediaStatus.Stopped
            End Try
        End Sub

        ''' <summary>Pauses, or goes on when paused.</summary>
        Public Sub Pause()
            Select Case PlayStatus
                Case MediaStatus.Playing
                    Send("pause")
                    PlayStatus = MediaStatus.Paused
                Case MediaStatus.Paused
                    Send("pause")
                    PlayStatus = MediaStatus.Playing
            End Select
        End Sub

        Public Sub [Stop]()
            Try
                If Not HasExited Then
                    Send("quit")
                    If Not _process.WaitForExit(2000) Then _process.Kill()
                End If
                If _process IsNot Nothing Then _process.Dispose()
            Catch ex As Exception
                log(ex.ToString)
            End Try
            _process = Nothing
            PlayStatus = MediaStatus.Stopped
            SyncLock _lock
                _timePosition = 0
            End SyncLock
        End Sub

        ''' <summary>
        ''' Goes to value seconds of max (clamped to 0..max): absolute seeks to the second, else to
        ''' the same place as a percentage. The player goes on playing after a seek.
        ''' </summary>
        Public Sub SetSeek(ByVal value As Integer, ByVal max As Integer, ByVal absolute As Boolean)
            If PlayStatus = MediaStatus.Stopped Then Exit Sub
            value = Math.Max(0, Math.Min(max, value))
            If absolute OrElse max <= 0 Then
                Send(String.Format("seek {0} 2", value))
            Else
                Send(String.Format("seek {0} 1", Number(value * 100 / max)))
            End If
            SyncLock _lock
                _timePosition = value
            End SyncLock
            PlayStatus = MediaStatus.Playing
        End Sub

        ''' <summary>Asks the player where it is; the answer updates TimePosition or Ended.</summary>
        Public Sub RequestTimePosition()
            Send("get_property time_pos")
        End Sub
#End Region

#Region "Sound, picture and subtitle"
        ''' <summary>Volume from 0 to 100; it also ends a mute.</summary>
        Public Sub SetVolume(ByVal value As Integer)
            If _mute Then SetMute()
            Send(String.Format("volume {0} 1", Math.Max(0, Math.Min(100, value))))
        End Sub

        ''' <summary>Mutes, or gives the sound back when muted.</summary>
        Public Sub SetMute()
            _mute = Not _mute
            Send(If(_mute, "mute 1", "mute 0"))
        End Sub

        Public Sub SetImageBrightness(ByVal value As Integer)
            Send(String.Format("brightness {0} 1", value))
        End Sub

        Public Sub SetImageContrast(ByVal value As Integer)
            Send(String.Format("contrast {0} 1", value))
        End Sub

        Public Sub SetImageSaturation(ByVal value As Integer)
            Send(String.Format("saturation {0} 1", value))
        End Sub

        ''' <summary>The sound's delay against the picture, in seconds.</summary>
        Public Sub SetAudioDelay(ByVal value As Decimal)
            Send(String.Format("audio_delay {0} 1", Number(value)))
        End Sub

        Public Sub OpenSubtitle()
            Send("sub_visibility 1")
        End Sub

        Public Sub CloseSubtitle()
            Send("sub_visibility 0")
        End Sub

        Public Sub SetSubtitleID(ByVal id As Integer)
            Send(String.Format("sub_select {0}", id))
        End Sub

        Public Sub SubtitleSize(ByVal value As Decimal)
            Send(String.Format("sub_scale {0} 1", Number(value)))
        End Sub

        Public Sub SubtitleDelay(ByVal value As Decimal)
            Send(String.Format("sub_delay {0} 1", Number(value)))
        End Sub

        Public Sub SubtitlePosition(ByVal value As Decimal)
            Send(String.Format("sub_pos {0} 1", CInt(value)))
        End Sub
#End Region

#Region "Player input and output"
        ''' <summary>
        ''' Sends one command; while paused it is marked to keep the pause (a seek ends it).
        ''' </summary>
        Private Sub Send(ByVal command As String)
            Try
                If HasExited Then Exit Sub
                If PlayStatus = MediaStatus.Paused AndAlso Not command.StartsWith("seek") AndAlso command <> "pause" AndAlso command <> "quit" Then
                    command = "pausing_keep_force " & command
                End If
                _process.StandardInput.WriteLine(command)
            Catch ex As Exception
                log(ex.ToString)
            End Try
        End Sub

        ''' <summary>
        ''' Reads one line of the player's output (on a thread of its own). After the file ended
        ''' the idle player answers the time question with PROPERTY_UNAVAILABLE.
        ''' </summary>
        Private Sub Output(ByVal sender As Object, ByVal e As DataReceivedEventArgs)
            If e.Data Is Nothing Then Exit Sub
            SyncLock _lock
                If e.Data.StartsWith("ANS_time_pos=") Then
                    Dim value As Double
                    If Double.TryParse(e.Data.Substring(13), NumberStyles.Float, CultureInfo.InvariantCulture, value) Then
                        _timePosition = value
                        _started = True
                    End If
                Else
                    If e.Data.StartsWith("ANS_ERROR=PROPERTY_UNAVAILABLE") AndAlso _started Then _ended = True
                    LogOutputData.AppendLine(e.Data)
                End If
            End SyncLock
        End Sub
#End Region

    End Class

End Namespace
