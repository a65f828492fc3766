' Stand-in for BytescoutScreenCapturingLib (Bytescout Screen Capturing), a screen-capturer
' library which cannot be had here. It hands the capture on to ffmpeg: x11grab of this machine's
' X display ($DISPLAY), 10 frames a second, H.264 in an mp4 file. Pause ends the current piece
' and Resume starts a new one; Stop joins the pieces (concat demuxer) into the output file, so
' the paused time is not in the video. There is no sound card here: the chosen sound source is
' taken from the AudioSoundRecorder stand-in's inputs (tones), not from a device.

Imports System.Diagnostics
Imports System.IO
Imports System.Text

''' <summary>
''' Records an area of the screen to a video file.
''' </summary>
Public Class CapturerClass

    Private Const FontFile As String = "/usr/share/fonts/truetype/dejavu/DejaVuSans.ttf"

    Private _pieces As New List(Of String)
    Private _piecesFolder As String
    Private _ffmpeg As Process
    Private _errors As StringBuilder
    Private _firstFrame As Threading.ManualResetEvent

    ''' <summary>The captured area on the screen (its size is rounded down to even numbers).</summary>
    Public Property CaptureRectLeft As Integer
    Public Property CaptureRectTop As Integer
    Public Property CaptureRectWidth As Integer
    Public Property CaptureRectHeight As Integer

    ''' <summary>The area keeps the mouse pointer in its middle (within the screen).</summary>
    Public Property CaptureAreaFollowsMouse As Boolean

    ''' <summary>The video file that Stop writes.</summary>
    Public Property OutputFileName As String = ""

    ''' <summary>The source of the video's sound track (None: no sound track).</summary>
    Public Property AudioSource As AudioSoundRecorder.enumAudioSources

    ''' <summary>Text drawn in red on every frame (none when empty).</summary>
    Public Property OverlayingRedTextCaption As String = ""

    ''' <summary>
    ''' The webcams: there is no camera here, so these are the stand-in cameras that the AForge
    ''' stand-in lists too, named by STANDIN_WEBCAMS (";" between names; unset: "Stand-in
    ''' Webcam"; ";" alone: none).
    ''' </summary>
    Public ReadOnly Property WebCamCount As Integer
        Get
            Return WebCamNames().Length
        End Get
    End Property

    Public Function GetWebCamName(ByVal index As Integer) As String
        Return WebCamNames()(index)
    End Function

    Private Shared Function WebCamNames() As String()
        Dim names As String = Environment.GetEnvironmentVariable("STANDIN_WEBCAMS")
        If names Is Nothing Then Return New String() {"Stand-in Webcam"}
        Return names.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>Starts capturing.</summary>
    Public Sub Run()
        _pieces.Clear()
        _piecesFolder = Path.Combine(Path.GetTempPath(), "capturer-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(_piecesFolder)
        StartPiece()
    End Sub

    ''' <summary>Stops capturing until Resume.</summary>
    Public Sub Pause()
        EndPiece()
    End Sub

    Public Sub [Resume]()
        If _ffmpeg Is Nothing Then StartPiece()
    End Sub

    ''' <summary>Ends capturing and writes OutputFileName from the captured pieces.</summary>
    Public Sub [Stop]()
        EndPiece()
        Try
            Dim pieces As List(Of String) = _pieces.FindAll(Function(f) File.Exists(f) AndAlso New FileInfo(f).Length > 0)
            If pieces.Count = 1 Then
                File.Copy(pieces(0), OutputFileName, True)
            ElseIf pieces.Count > 1 Then
                Dim list As String = Path.Combine(_piecesFolder, "pieces.txt")
                File.WriteAllLines(list, pieces.ConvertAll(Function(f) "file '" & f.Replace("'", "'\''") & "'").ToArray())
                Using join As Process = StartFFmpeg(String.Format("-y -loglevel error -nostdin -f concat -safe 0 -i ""{0}"" -c copy ""{1}""", list, OutputFileName))
                    join.WaitForExit()
                    If join.ExitCode <> 0 Then Throw New InvalidOperationException("ffmpeg could not join the pieces: " & _errors.ToString())
                End Using
            End If
        Finally
            If _piecesFolder IsNot Nothing AndAlso Directory.Exists(_piecesFolder) Then Directory.Delete(_piecesFolder, True)
            _pieces.Clear()
        End Try
    End Sub

    Private Sub StartPiece()
        Dim piece As String = Path.Combine(_piecesFolder, "piece" & _pieces.Count & ".mp4")
        Dim width As Integer = CaptureRectWidth - CaptureRectWidth Mod 2
        Dim height As Integer = CaptureRectHeight - CaptureRectHeight Mod 2
        Dim display As String = Environment.GetEnvironmentVariable("DISPLAY")
        If String.IsNullOrEmpty(display) Then display = ":0"

        Dim args As New StringBuilder("-y -loglevel error -nostats -progress pipe:1 -stats_period 0.1 -probesize 32 -analyzeduration 0 -f x11grab")
        If CaptureAreaFollowsMouse Then args.Append(" -follow_mouse centered")
        args.AppendFormat(" -video_size {0}x{1} -framerate 10 -i {2}+{3},{4}", width, height, display, CaptureRectLeft, CaptureRectTop)
        If AudioSource <> AudioSoundRecorder.enumAudioSources.None Then args.AppendFormat(" -f lavfi -i ""{0}""", AudioSoundRecorder.AudioSoundRecorder.StandInInput(AudioSource))
        If Not String.IsNullOrEmpty(OverlayingRedTextCaption) Then
            Dim font As String = If(File.Exists(FontFile), "fontfile=" & FontFile & ":", "")
            ' Smaller text for small areas, so that the caption fits.
            Dim size As Integer = Math.Max(8, Math.Min(18, width \ 24))
            args.AppendFormat(" -vf ""drawtext={0}text='{1}':fontcolor=red:fontsize={2}:x=8:y=h-th-8""", font, EscapeText(OverlayingRedTextCaption), size)
        End If
        args.Append(" -c:v libx264 -preset ultrafast -pix_fmt yuv420p")
        If AudioSource <> AudioSoundRecorder.enumAudioSources.None Then args.Append(" -c:a aac -shortest")
        args.AppendFormat(" ""{0}""", piece)

        _ffmpeg = StartFFmpeg(args.ToString())
        _pieces.Add(piece)
        ' Capturing runs once ffmpeg reports its first frame; a wrong area or display ends it instead.
        Dim until As Date = Now.AddSeconds(10)
        While Not _firstFrame.WaitOne(50)
            If _ffmpeg.HasExited OrElse Now > until Then
                EndPiece()
                Throw New InvalidOperationException("ffmpeg could not capture the screen: " & _errors.ToString())
            End If
        End While
    End Sub

    ''' <summary>
    ''' Ends the running ffmpeg as a user would ("q"), so that it finishes the file.
    ''' </summary>
    Private Sub EndPiece()
        If _ffmpeg Is Nothing Then Exit Sub
        Try
            If Not _ffmpeg.HasExited Then
                ' Before its first frame ffmpeg would end with an empty file.
                _firstFrame.WaitOne(5000)
                _ffmpeg.StandardInput.Write("q")
                _ffmpeg.StandardInput.Flush()
                If Not _ffmpeg.WaitForExit(10000) Then _ffmpeg.Kill()
            End If
            _ffmpeg.WaitForExit()
        Finally
            _ffmpeg.Dispose()
            _ffmpeg = Nothing
        End Try
    End Sub

    Private Function StartFFmpeg(ByVal arguments As String) As Process
        _errors = New StringBuilder
        _firstFrame = New Threading.ManualResetEvent(False)
        Dim psi As New ProcessStartInfo("ffmpeg", arguments) With {
            .UseShellExecute = False, .CreateNoWindow = True,
            .RedirectStandardInput = True, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Dim p As New Process With {.StartInfo = psi}
        Dim errors As StringBuilder = _errors
        Dim firstFrame As Threading.ManualResetEvent = _firstFrame
        ' -progress writes "frame=N" lines.
        AddHandler p.OutputDataReceived, Sub(s, e)
                                             If e.Data IsNot Nothing AndAlso e.Data.StartsWith("frame=") AndAlso Val(e.Data.Substring(6)) > 0 Then firstFrame.Set()
                                         End Sub
        AddHandler p.ErrorDataReceived, Sub(s, e)
                                            If e.Data Is Nothing Then Exit Sub
                                            SyncLock errors
                                                errors.AppendLine(e.Data)
                                            End SyncLock
                                        End Sub
        p.Start()
        p.BeginOutputReadLine()
        p.BeginErrorReadLine()
        Return p
    End Function

    ''' <summary>
    ''' A text as drawtext reads it inside single quotes: no quote can be written there, and
    ''' drawtext itself reads "\" and "%" as escapes.
    ''' </summary>
    Private Shared Function EscapeText(ByVal text As String) As String
        Return text.Replace("'", ChrW(8217)).Replace("\", "\\").Replace("%", "\%")
    End Function

End Class
