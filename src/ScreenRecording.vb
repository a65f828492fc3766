Imports System.IO

''' <summary>
''' The recording engine: what is recorded, where it goes and the state of the recording.
''' </summary>
Public Class ScreenRecording

    Public Enum recordingType
        region
        fullScreen
        aroundMouse
        webcam
        audioOnly
        screenshot
    End Enum

#Region "Recording the screen"
    Public Enum recordingStatus
        Stopped
        Recording
        Paused
    End Enum

    ''' <summary>The notices frmRecordingTips can show.</summary>
    Public Enum recordingTipsType
        fullscreenOnly
        webcam
        hotKey
    End Enum

    ''' <summary>Raised when a recording starts and when it resumes.</summary>
    Public Shared Event eventRecording()
    Public Shared Event eventPaused()
    ''' <summary>Raised when a recording has ended and OutputFile is written.</summary>
    Public Shared Event eventStopped()

    Private Shared _status As recordingStatus = recordingStatus.Stopped
    Private Shared _capturer As BytescoutScreenCapturingLib.CapturerClass
    Private Shared _outputFile As String = ""
    Private Shared _captureRect As Rectangle
    Private Shared ReadOnly _recorded As New Stopwatch
    Private Shared WithEvents _limitTimer As New Timer With {.Interval = 250}

    ''' <summary>Width of the red frame frmRegionBox draws around the recorded area.</summary>
    Public Shared ReadOnly Property RegionBolderWidth As Integer
        Get
            Return 4
        End Get
    End Property

    Public Shared ReadOnly Property Status As recordingStatus
        Get
            Return _status
        End Get
    End Property

    ''' <summary>The capturer of the current (or last) recording.</summary>
    Public Shared ReadOnly Property ScreenCapturer As BytescoutScreenCapturingLib.CapturerClass
        Get
            If _capturer Is Nothing Then _capturer = New BytescoutScreenCapturingLib.CapturerClass
            Return _capturer
        End Get
    End Property

    ''' <summary>The file of the current (or last) recording.</summary>
    Public Shared ReadOnly Property OutputFile As String
        Get
            Return _outputFile
        End Get
    End Property

    ''' <summary>The screen area recorded (where it starts, for a recording around the mouse).</summary>
    Public Shared ReadOnly Property CaptureRect As Rectangle
        Get
            Return _captureRect
        End Get
    End Property

    ''' <summary>Seconds recorded so far, paused time left out.</summary>
    Public Shared ReadOnly Property RecordedSeconds As Double
        Get
            Return _recorded.Elapsed.TotalSeconds
        End Get
    End Property

    ''' <summary>
    ''' The longest recording allowed, in seconds: an unregistered copy stops at
    ''' Var.UnregRecordSeconds; 0 means no limit.
    ''' </summary>
    Public Shared ReadOnly Property RecordLimitSeconds As Integer
        Get
            Return If(Reg.Registered, 0, Var.UnregRecordSeconds)
        End Get
    End Property

    ''' <summary>The text every frame carries: Var.WaterMaskString in an unregistered copy.</summary>
    Public Shared ReadOnly Property WatermarkText As String
        Get
            Return If(Reg.Registered, "", CStr(Var.WaterMaskString))
        End Get
    End Property

    ''' <summary>
    ''' Starts recording rect (kept on the screen, even sizes) into file, with the sound source of
    ''' Config.audioSource. aroundMouse keeps the area's size and moves it with the pointer;
    ''' fullScreen records the whole screen. False when a recording runs already or it fails.
    ''' </summary>
    Public Shared Function StartRecording(ByVal type As recordingType, ByVal rect As Rectangle, ByVal file As String) As Boolean
        If _status <> recordingStatus.Stopped Then Return False
        Try
            Dim screen As Rectangle = New Rectangle(0, 0, Var.screenWidth, Var.screenHeight)
            If type = recordingType.fullScreen Then rect = screen
            rect.Width = Math.Min(rect.Width, screen.Width) And Not 1
            rect.Height = Math.Min(rect.Height, screen.Height) And Not 1
            rect.X = Math.Max(0, Math.Min(rect.X, screen.Width - rect.Width))
            rect.Y = Math.Max(0, Math.Min(rect.Y, screen.Height - rect.Height))
            If rect.Width < Var.minVideoRecordSize.Width OrElse rect.Height < Var.minVideoRecordSize.Height Then Return False

            _capturer = New BytescoutScreenCapturingLib.CapturerClass
            _capturer.CaptureRectLeft = rect.X
            _capturer.CaptureRectTop = rect.Y
            _capturer.CaptureRectWidth = rect.Width
            _capturer.CaptureRectHeight = rect.Height
            _capturer.CaptureAreaFollowsMouse = (type = recordingType.aroundMouse)
            _capturer.AudioSource = CType(Config.audioSource, AudioSoundRecorder.enumAudioSources)
            _capturer.OverlayingRedTextCaption = WatermarkText
            _capturer.OutputFileName = file
            Directory.CreateDirectory(Path.GetDirectoryName(file))
            _capturer.Run()

            _captureRect = rect
            _outputFile = file
            _recorded.Reset()
            _recorded.Start()
            _limitTimer.Start()
            _status = recordingStatus.Recording
            RaiseEvent eventRecording()
            Return True
        Catch ex As Exception
            log(ex.ToString)
            Return False
        End Try
    End Function

    Public Shared Sub PauseRecording()
        If _status <> recordingStatus.Recording Then Exit Sub
        Try
            _capturer.Pause()
        Catch ex As Exception
            log(ex.ToString)
        End Try
        _recorded.Stop()
        _status = recordingStatus.Paused
        RaiseEvent eventPaused()
    End Sub

    Public Shared Sub ResumeRecording()
        If _status <> recordingStatus.Paused Then Exit Sub
        Try
            _capturer.Resume()
        Catch ex As Exception
            ' No new piece could start: the recording ends with what it has.
            log(ex.ToString)
            StopRecording()
            Exit Sub
        End Try
        _recorded.Start()
        _status = recordingStatus.Recording
        RaiseEvent eventRecording()
    End Sub

    ''' <summary>Pauses a running recording, resumes a paused one.</summary>
    Public Shared Sub PauseOrResumeRecording()
        If _status = recordingStatus.Recording Then
            PauseRecording()
        Else
            ResumeRecording()
        End If
    End Sub

    ''' <summary>Ends the recording; OutputFile then holds the video.</summary>
    Public Shared Sub StopRecording()
        If _status = recordingStatus.Stopped Then Exit Sub
        _limitTimer.Stop()
        _recorded.Stop()
        _status = recordingStatus.Stopped
        Try
            _capturer.Stop()
        Catch ex As Exception
            log(ex.ToString)
        End Try
        RaiseEvent eventStopped()
    End Sub

    Private Shared Sub _limitTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _limitTimer.Tick
        If RecordLimitSeconds > 0 AndAlso RecordedSeconds >= RecordLimitSeconds Then StopRecording()
    End Sub
#End Region

#Region "Webcams"
    ''' <summary>The cameras the screen capturer sees: index to name (empty when none).</summary>
    Public Shared Function getWebCamsBytescout() As Dictionary(Of Integer, String)
        Dim cams As New Dictionary(Of Integer, String)
        Try
            For i As Integer = 0 To ScreenCapturer.WebCamCount - 1
                cams.Add(i, ScreenCapturer.GetWebCamName(i))
            Next
        Catch ex As Exception
            log(ex.ToString)
        End Try
        Return cams
    End Function

    ''' <summary>The video input devices (AForge): index in their enumeration order to name.</summary>
    Public Shared Function getWebCamsAforge() As Dictionary(Of Integer, String)
        Dim cams As New Dictionary(Of Integer, String)
        Try
            Dim devices As New AForge.Video.DirectShow.FilterInfoCollection(AForge.Video.DirectShow.FilterCategory.VideoInputDevice)
            For i As Integer = 0 To devices.Count - 1
                cams.Add(i, devices(i).Name)
            Next
        Catch ex As Exception
            log(ex.ToString)
        End Try
        Return cams
    End Function
#End Region

    ''' <summary>
    ''' A new file name from the type and the time, e.g. "Screenshot_20121215_101500". With
    ''' withFolder the name is a full path in the output folder, with the type's extension, and
    ''' a number is added while such a file exists.
    ''' </summary>
    Public Shared Function getAutoName(ByVal type As recordingType, ByVal withFolder As Boolean) As String
        Dim name As String
        Select Case type
            Case recordingType.screenshot
                name = "Screenshot"
            Case recordingType.audioOnly
                name = "Audio"
            Case recordingType.webcam
                name = "Webcam"
            Case Else
                name = "Recording"
        End Select
        name &= "_" & Now.ToString("yyyyMMdd_HHmmss")
        If Not withFolder Then Return name

        Dim ext As String = If(type = recordingType.audioOnly, ".mp3", If(type = recordingType.screenshot, "." & Config.screenshotOutputFormat, ".mp4"))
        Dim file As String = Path.Combine(Config.outputFolder, name & ext)
        Dim i As Integer = 1
        While IO.File.Exists(file)
            file = Path.Combine(Config.outputFolder, name & "_" & i & ext)
            i += 1
        End While
        Return file
    End Function

End Class
