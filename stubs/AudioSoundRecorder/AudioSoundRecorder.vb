' Stand-in for AudioSoundRecorder.dll (Audio Sound Recorder for .NET), a sound-recorder control
' which cannot be had here. It hands the recording and the MP3 encoding on to ffmpeg. There is no
' sound card here, so its input is a plain stand-in source from ffmpeg's lavfi, read at its own
' pace (-re): a 440 Hz tone for the system sound, a 660 Hz tone for the device (microphone), both
' tones mixed, or silence (anullsrc) for none. Each stretch between a start or resume and a pause
' or stop is a WAV piece; Stop joins the pieces (concat demuxer) and encodes them with libmp3lame
' into one MP3, so the paused time is not in it.

Imports System.Diagnostics
Imports System.Drawing
Imports System.IO
Imports System.Text
Imports System.Windows.Forms

''' <summary>
''' The sound recorder. It sits on the main window as a small control that draws nothing (its
''' background is transparent), so it is not seen.
''' </summary>
Public Class AudioSoundRecorder
    Inherits UserControl

    Public Sub New()
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        BackColor = Color.Transparent
        TabStop = False
        Size = New Size(48, 48)
    End Sub

#Region "Encoding settings"

    ''' <summary>The format the recording is encoded to.</summary>
    Public Property EncodeFormatForRecording As enumEncodingFormats = enumEncodingFormats.Mp3
    Public Property EncodeFormatForExporting As enumEncodingFormats = enumEncodingFormats.Mp3
    Public Property EncodeFormatForCdRipping As enumEncodingFormats = enumEncodingFormats.Mp3

    Public Property EncodeMp3Mode As enumMp3EncodeModes = enumMp3EncodeModes.CBR
    Public Property EncodeMp3Presets As enumMp3EncodePresets = enumMp3EncodePresets.None
    ''' <summary>Constant bit rate in kbit/s (CBR mode).</summary>
    Public Property EncodeMp3CBR As Integer = 0
    ''' <summary>Average bit rate in kbit/s (ABR mode).</summary>
    Public Property EncodeMp3ABR As Integer = 0
    Public Property EncodeMp3CustomString As String = Nothing
    ''' <summary>Mixes the channels down to mono.</summary>
    Public Property EncodeMp3Downmix As Boolean = False

    Public Property EncodeOggMode As enumOggEncodeModes = enumOggEncodeModes.QualityBased
    Public Property EncodeOggQuality As Single = 3.0!
    ''' <summary>Bit rate in kbit/s (BitrateBased mode).</summary>
    Public Property EncodeOggBitrate As Integer = -1
    ''' <summary>Sample rate in Hz; -1 keeps the recorded rate.</summary>
    Public Property EncodeOggResampleFreq As Integer = -1
    Public Property EncodeOggCustomString As String = ""
    Public Property EncodeOggDownmix As Boolean = False

    Public Property EncodeAacMode As enumAacEncodeModes = enumAacEncodeModes.QuailityBased
    Public Property EncodeAacQuality As Single = 0!
    Public Property EncodeAacCustomString As String = Nothing
    Public Property EncodeAacWrapInMP4 As Boolean = False

    Public Property EncodeWmaMode As enumWmaEncodeModes = enumWmaEncodeModes.VBR_Quality
    ''' <summary>Bit rate (CBR mode).</summary>
    Public Property EncodeWmaCBR As Integer = -1
    ''' <summary>Quality from 0 to 100 (VBR_Quality mode).</summary>
    Public Property EncodeWmaVBRQuality As Integer = 100

    ''' <summary>The level below which sound counts as silence.</summary>
    Public Property SilenceThreshold As Short = 0

#End Region

#Region "Recording"

    Private ReadOnly _pieces As New List(Of String)
    Private _piecesFolder As String
    Private _source As enumAudioSources
    Private _outputFile As String = ""
    Private _ffmpeg As Process
    Private _errors As StringBuilder
    Private _status As enumRecorderStates = enumRecorderStates.Stopped
    Private ReadOnly _recorded As New Stopwatch

    Public ReadOnly Property Status As enumRecorderStates
        Get
            Return _status
        End Get
    End Property

    ''' <summary>Seconds recorded so far (of the current or last recording), paused time left out.</summary>
    Public ReadOnly Property RecordedSeconds As Double
        Get
            Return _recorded.Elapsed.TotalSeconds
        End Get
    End Property

    ''' <summary>Starts recording source; Stop writes outputFile (MP3). Throws when ffmpeg cannot start.</summary>
    Public Sub StartRecording(ByVal source As enumAudioSources, ByVal outputFile As String)
        If _status <> enumRecorderStates.Stopped Then Throw New InvalidOperationException("A recording runs already.")
        _source = source
        _outputFile = outputFile
        _pieces.Clear()
        _piecesFolder = Path.Combine(Path.GetTempPath(), "soundrecorder-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(_piecesFolder)
        _recorded.Reset()
        StartPiece()
        _status = enumRecorderStates.Recording
    End Sub

    Public Sub Pause()
        If _status <> enumRecorderStates.Recording Then Exit Sub
        _recorded.Stop()
        EndPiece()
        _status = enumRecorderStates.Paused
    End Sub

    Public Sub [Resume]()
        If _status <> enumRecorderStates.Paused Then Exit Sub
        StartPiece()
        _status = enumRecorderStates.Recording
    End Sub

    ''' <summary>Ends the recording and writes the output file from the recorded pieces.</summary>
    Public Sub [Stop]()
        If _status = enumRecorderStates.Stopped Then Exit Sub
        _recorded.Stop()
        _status = enumRecorderStates.Stopped
        Try
            EndPiece()
            Dim pieces As List(Of String) = _pieces.FindAll(Function(f) File.Exists(f) AndAlso New FileInfo(f).Length > 0)
            If pieces.Count = 0 Then Throw New InvalidOperationException("Nothing was recorded.")
            Dim list As String = Path.Combine(_piecesFolder, "pieces.txt")
            File.WriteAllLines(list, pieces.ConvertAll(Function(f) "file '" & f.Replace("'", "'\''") & "'").ToArray())
            Dim encode As New StringBuilder("-y -loglevel error -nostdin -f concat -safe 0 -i """ & list & """ -c:a libmp3lame")
            encode.AppendFormat(" -b:a {0}k", If(EncodeMp3CBR > 0, EncodeMp3CBR, 128))
            If EncodeMp3Downmix Then encode.Append(" -ac 1")
            encode.AppendFormat(" ""{0}""", _outputFile)
            Dim join As Process = StartFFmpeg(encode.ToString())
            join.WaitForExit()
            If join.ExitCode <> 0 Then Throw New InvalidOperationException("ffmpeg could not encode the recording: " & _errors.ToString())
        Finally
            If _piecesFolder IsNot Nothing AndAlso Directory.Exists(_piecesFolder) Then Directory.Delete(_piecesFolder, True)
            _pieces.Clear()
        End Try
    End Sub

    Private Sub StartPiece()
        Dim piece As String = Path.Combine(_piecesFolder, "piece" & _pieces.Count & ".wav")
        _ffmpeg = StartFFmpeg(String.Format("-y -loglevel error -nostats -re -f lavfi -i ""{0}"" -ac 2 -c:a pcm_s16le ""{1}""", StandInInput(_source), piece))
        _recorded.Start()
        _pieces.Add(piece)
        ' A stand-in source that ffmpeg cannot open makes it end at once.
        If _ffmpeg.WaitForExit(300) Then
            _recorded.Stop()
            _ffmpeg = Nothing
            Throw New InvalidOperationException("ffmpeg could not record: " & _errors.ToString())
        End If
    End Sub

    ''' <summary>
    ''' The stand-in input (an ffmpeg lavfi graph) of a source; the screen capturer's stand-in
    ''' records its sound from the same inputs.
    ''' </summary>
    Public Shared Function StandInInput(ByVal source As enumAudioSources) As String
        Select Case source
            Case enumAudioSources.SystemSound
                Return "sine=frequency=440:sample_rate=44100"
            Case enumAudioSources.DeviceSound
                Return "sine=frequency=660:sample_rate=44100"
            Case enumAudioSources.Both
                Return "sine=frequency=440:sample_rate=44100[a];sine=frequency=660:sample_rate=44100[b];[a][b]amix=inputs=2[out0]"
            Case Else
                Return "anullsrc=r=44100:cl=stereo"
        End Select
    End Function

    ''' <summary>Ends the running ffmpeg as a user would ("q"), so that it finishes the piece.</summary>
    Private Sub EndPiece()
        If _ffmpeg Is Nothing Then Exit Sub
        Try
            If Not _ffmpeg.HasExited Then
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
        Dim psi As New ProcessStartInfo("ffmpeg", arguments) With {
            .UseShellExecute = False, .CreateNoWindow = True,
            .RedirectStandardInput = True, .RedirectStandardError = True}
        Dim p As New Process With {.StartInfo = psi}
        Dim errors As StringBuilder = _errors
        AddHandler p.ErrorDataReceived, Sub(s, e)
                                            If e.Data Is Nothing Then Exit Sub
                                            SyncLock errors
                                                errors.AppendLine(e.Data)
                                            End SyncLock
                                        End Sub
        p.Start()
        p.BeginErrorReadLine()
        Return p
    End Function

#End Region

End Class

''' <summary>What is recorded (the main window's Audio menu, in its order).</summary>
Public Enum enumAudioSources
    None = 0
    SystemSound
    DeviceSound
    Both
End Enum

Public Enum enumRecorderStates
    Stopped = 0
    Recording
    Paused
End Enum

Public Enum enumEncodingFormats
    Mp3 = 2
End Enum

Public Enum enumMp3EncodeModes
    CBR = 0
End Enum

Public Enum enumMp3EncodePresets
    None = 0
End Enum

Public Enum enumOggEncodeModes
    QualityBased = 0
End Enum

''' <summary>AAC encoding modes (QuailityBased is spelt as the main window's designer uses it).</summary>
Public Enum enumAacEncodeModes
    QuailityBased = 0
End Enum

Public Enum enumWmaEncodeModes
    VBR_Quality = 1
End Enum
