Imports ScreenRecordingSuite.Zenvitor
Imports MediaInfoWrapper

''' <summary>
''' The video area of the players: the player program draws into pVideo (fitted to the video's
''' aspect with KeepAspect), and the played time is raised by ShowPlayedTime while it plays.
''' </summary>
Public Class ctl_player

    ''' <summary>Raised four times a second; time_sec is 0 once the player has stopped.</summary>
    Public Event ShowPlayedTime(ByVal sender As ctl_player, ByVal time_sec As Integer, ByVal time_str As String)
    ''' <summary>Raised when the crop frame changes.</summary>
    Public Event Crop(ByVal CropInfo As CropInfo)

    Private _keepAspect As Boolean = True
    Private _stopReported As Boolean = True

    Public ReadOnly Property Mplayer As New Zenvitor.Mplayer
    Public Property MediaInfo As MediaInfo = Nothing
    Public Property MediaType As Zenvitor.Mplayer.MediaFileType = Zenvitor.Mplayer.MediaFileType.BothVideoAndAudio
    Public Property LineWidth As Integer = 3

    ''' <summary>Shows the crop frame over the whole picture (the player then leaves the crop out); the mouse drags it.</summary>
    Public Property ShowCrop As Boolean
        Get
            Return _showCrop
        End Get
        Set(ByVal value As Boolean)
            _showCrop = value
            Mplayer.CropShownAsFrame = value
            ShowCropFrame()
        End Set
    End Property

    ''' <summary>The crop frame, in video pixels (Nothing or no size: the whole picture).</summary>
    Public Property cInfo As CropInfo
        Get
            Return _cInfo
        End Get
        Set(ByVal value As CropInfo)
            _cInfo = value
            ShowCropFrame()
        End Set
    End Property
    Public Property PlayedSeconds As Integer = 0
    Public Property VideoWidth As Integer = 0
    Public Property VideoHeight As Integer = 0

    Public Property KeepAspect As Boolean
        Get
            Return _keepAspect
        End Get
        Set(ByVal value As Boolean)
            _keepAspect = value
            LayoutVideo()
        End Set
    End Property

    ''' <summary>
    ''' Readies the area for playing MediaInfo's file: takes the video's size, fits the picture
    ''' area and gives it to Mplayer.
    ''' </summary>
    Public Sub Init()
        Try
            If MediaInfo IsNot Nothing AndAlso MediaInfo.VideoCount > 0 Then
                VideoWidth = CInt(Val(MediaInfo.Video(0).Width))
                VideoHeight = CInt(Val(MediaInfo.Video(0).Height))
            End If
            If cInfo Is Nothing Then ResetCrop(False)
            PlayedSeconds = 0
            LayoutVideo()
            Mplayer.WindowHandle = pVideo.Handle
            _stopReported = False
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The crop frame back to the whole picture; raises Crop when asked and the frame is shown (a
    ''' hidden frame changes no one's crop).
    ''' </summary>
    Public Sub ResetCrop(ByVal raiseCrop As Boolean)
        cInfo = New CropInfo With {.Enabled = ShowCrop, .Width = VideoWidth, .Height = VideoHeight}
        If raiseCrop AndAlso ShowCrop Then RaiseEvent Crop(cInfo)
    End Sub

    ''' <summary>
    ''' With KeepAspect and a known video size the picture area is the largest one of the video's
    ''' aspect, centred; otherwise it fills the control.
    ''' </summary>
    Private Sub LayoutVideo()
        Dim area As Rectangle = ClientRectangle
        If _keepAspect AndAlso VideoWidth > 0 AndAlso VideoHeight > 0 AndAlso area.Width > 0 AndAlso area.Height > 0 Then
            Dim scale As Double = Math.Min(area.Width / VideoWidth, area.Height / VideoHeight)
            Dim w As Integer = CInt(VideoWidth * scale)
            Dim h As Integer = CInt(VideoHeight * scale)
            pVideo.Bounds = New Rectangle((area.Width - w) \ 2, (area.Height - h) \ 2, w, h)
        Else
            pVideo.Bounds = area
        End If
    End Sub

    Private Sub ctl_player_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        LayoutVideo()
    End Sub

    ''' <summary>
    ''' While the player runs its time is asked for and raised; once it has ended (or it has gone)
    ''' it is stopped and a time of 0 is raised once.
    ''' </summary>
    Private Sub TimerPosition_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerPosition.Tick
        Try
            If Mplayer.PlayStatus <> Mplayer.MediaStatus.Stopped AndAlso (Mplayer.Ended OrElse Mplayer.HasExited) Then
                If Not Mplayer.Ended Then log(Mplayer.LogOutputData.ToString())
                Mplayer.Stop()
            End If
            If Mplayer.PlayStatus = Mplayer.MediaStatus.Stopped Then
                If Not _stopReported Then
                    _stopReported = True
                    PlayedSeconds = 0
                    RaiseEvent ShowPlayedTime(Me, 0, TimeText(0))
                End If
                Exit Sub
            End If
            Mplayer.RequestTimePosition()
            PlayedSeconds = CInt(Math.Floor(Mplayer.TimePosition))
            RaiseEvent ShowPlayedTime(Me, PlayedSeconds, TimeText(PlayedSeconds))
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub

    ''' <summary>"00:00:05 / 00:01:00": the played time and the file's length.</summary>
    Private Function TimeText(ByVal seconds As Integer) As String
        Dim length As Double = 0
        If MediaInfo IsNot Nothing AndAlso MediaInfo.GeneralCount > 0 Then length = Val(MediaInfo.General(0).PlayTime) / 1000
        Return FormatTimeFromSecondsToHHMMSS(seconds) & " / " & FormatTimeFromSecondsToHHMMSS(length)
    End Function

    Private Sub ctl_player_HandleDestroyed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.HandleDestroyed
        Mplayer.Stop()
    End Sub

#Region "Crop frame"
    Private _showCrop As Boolean = False
    Private _cInfo As CropInfo = Nothing
    Private _cropLines() As Panel = Nothing
    ''' <summary>Where a drag began on the picture, and whether it moves the frame or draws a new one.</summary>
    Private _dragStart As Point
    Private _dragFrame As Rectangle
    Private _dragMoves As Boolean = False
    Private _dragging As Boolean = False

    ''' <summary>The frame in video pixels: cInfo, or the whole picture.</summary>
    Private Function CropRectangle() As Rectangle
        If _cInfo Is Nothing OrElse _cInfo.Width <= 0 OrElse _cInfo.Height <= 0 Then Return New Rectangle(0, 0, VideoWidth, VideoHeight)
        Return New Rectangle(_cInfo.Left, _cInfo.Top, _cInfo.Width, _cInfo.Height)
    End Function

    ''' <summary>
    ''' The frame is four thin panels over the picture (the player draws beside them, not over
    ''' them). They sit beside pVideo, not in it: once the player has ended, no window can be made
    ''' inside the one it drew in (X BadMatch). For example a 320x240 video shown 640x480 with the
    ''' frame at 10,20 100x50 puts the frame at 20,40 200x100 from the picture's corner.
    ''' </summary>
    Private Sub ShowCropFrame()
        Try
            If _cropLines Is Nothing Then
                If Not _showCrop Then Exit Sub
                _cropLines = New Panel() {New Panel, New Panel, New Panel, New Panel}
                For Each line As Panel In _cropLines
                    line.BackColor = Color.Orange
                    Controls.Add(line)
                Next
            End If
            Dim visible As Boolean = _showCrop AndAlso VideoWidth > 0 AndAlso VideoHeight > 0
            For Each line As Panel In _cropLines
                line.Visible = visible
            Next
            If Not visible Then Exit Sub
            Dim r As Rectangle = CropRectangle()
            Dim sx As Double = pVideo.Width / VideoWidth
            Dim sy As Double = pVideo.Height / VideoHeight
            Dim x1 As Integer = pVideo.Left + CInt(r.Left * sx)
            Dim y1 As Integer = pVideo.Top + CInt(r.Top * sy)
            Dim x2 As Integer = Math.Max(x1 + LineWidth, pVideo.Left + CInt(r.Right * sx))
            Dim y2 As Integer = Math.Max(y1 + LineWidth, pVideo.Top + CInt(r.Bottom * sy))
            _cropLines(0).Bounds = New Rectangle(x1, y1, x2 - x1, LineWidth)
            _cropLines(1).Bounds = New Rectangle(x1, y2 - LineWidth, x2 - x1, LineWidth)
            _cropLines(2).Bounds = New Rectangle(x1, y1, LineWidth, y2 - y1)
            _cropLines(3).Bounds = New Rectangle(x2 - LineWidth, y1, LineWidth, y2 - y1)
            For Each line As Panel In _cropLines
                line.BringToFront()
            Next
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub

    Private Sub pVideo_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles pVideo.Resize, pVideo.Move
        ShowCropFrame()
    End Sub

    ''' <summary>The point of the picture under the mouse, in video pixels (kept on the picture).</summary>
    Private Function VideoPoint(ByVal p As Point) As Point
        Dim x As Integer = CInt(p.X * VideoWidth / Math.Max(1, pVideo.Width))
        Dim y As Integer = CInt(p.Y * VideoHeight / Math.Max(1, pVideo.Height))
        Return New Point(Math.Max(0, Math.Min(VideoWidth, x)), Math.Max(0, Math.Min(VideoHeight, y)))
    End Function

    ''' <summary>A press inside the frame moves it; elsewhere a new frame is drawn from there.</summary>
    Private Sub pVideo_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pVideo.MouseDown
        If Not _showCrop OrElse e.Button <> MouseButtons.Left OrElse VideoWidth <= 0 OrElse VideoHeight <= 0 Then Exit Sub
        _dragStart = VideoPoint(e.Location)
        _dragFrame = CropRectangle()
        _dragMoves = _dragFrame.Contains(_dragStart) AndAlso _dragFrame.Size <> New Size(VideoWidth, VideoHeight)
        _dragging = True
    End Sub

    Private Sub pVideo_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pVideo.MouseMove
        If Not _dragging Then Exit Sub
        Dim pt As Point = VideoPoint(e.Location)
        Dim r As Rectangle
        If _dragMoves Then
            r = _dragFrame
            r.X = Math.Max(0, Math.Min(VideoWidth - r.Width, r.X + pt.X - _dragStart.X))
            r.Y = Math.Max(0, Math.Min(VideoHeight - r.Height, r.Y + pt.Y - _dragStart.Y))
        Else
            r = Rectangle.FromLTRB(Math.Min(pt.X, _dragStart.X), Math.Min(pt.Y, _dragStart.Y), Math.Max(pt.X, _dragStart.X), Math.Max(pt.Y, _dragStart.Y))
            ' A click without a drag keeps the frame as it was.
            If r.Width < 2 OrElse r.Height < 2 Then Exit Sub
        End If
        cInfo = New CropInfo With {.Enabled = True, .Left = r.Left, .Top = r.Top, .Width = r.Width, .Height = r.Height}
        RaiseEvent Crop(cInfo)
    End Sub

    Private Sub pVideo_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pVideo.MouseUp
        _dragging = False
    End Sub
#End Region

End Class
