' Runs a borderless media player window that loads a file's MediaInfo, sizes itself to the video
' and drives playback through the MediaPlayer control's Mplayer object. The Init overloads set
' FullName and MI and then call LoadMedia. LoadMedia must finish with a valid MediaType, which
' sets _init, before the Play and Stop buttons do anything. PlayVideo passes MI, the four info
' objects and the volume to CreatMplayerArguments, then toggles play and pause according to
' Status. Status is the shared state read by the buttons, trackbar, keys and the ShowPlayedTime
' handler. Window size comes from edge hit-testing, the preset sizes and a full-screen mode that
' saves and restores the window size.
Option Explicit On

Imports System.Windows.Forms.PictureBox
Imports ScreenRecordingSuite.Zenvitor.SubtitleInfo
Imports ScreenRecordingSuite.Zenvitor
Imports MediaInfoWrapper

Public Class frmFullPlayer

#Region "Resize"
    ''' <summary>
    ''' Window message and hit-test codes that let the borderless form be resized from its edges;
    ''' space below is the width in pixels of the band inside each client edge that counts as
    ''' border.
    ''' </summary>
    Private Const WM_NCHITTEST As Int32 = &H84
    Private Const WM_SYSCOMMAND As Integer = &H112
    Private Const HTLEFT As Int32 = 10
    Private Const HTRIGHT As Int32 = 11
    Private Const HTTOP As Int32 = 12
    Private Const HTTOPLEFT As Int32 = 13
    Private Const HTTOPRIGHT As Int32 = 14
    Private Const HTBOTTOM As Int32 = 15
    Private Const HTBOTTOMLEFT As Int32 = 16
    Private Const HTBOTTOMRIGHT As Int32 = 17
    Private space As Integer = 10
    ''' <summary>
    ''' Written by WndProc on every message: reset to False, then set True only when the last hit
    ''' test fell inside a border band.
    ''' </summary>
    Private canChange As Boolean = False
    ''' <summary>
    ''' ReleaseCapture takes the mouse capture away from the grip button that was just pressed, so
    ''' the system command sent right after can track the mouse itself.
    ''' </summary>
    Public Declare Function ReleaseCapture Lib "user32.dll" Alias "ReleaseCapture" () As Boolean
    Public Declare Function SendMessage Lib "user32.dll" Alias "SendMessage" ( _
        ByVal hwnd As IntPtr, ByVal wMsg As Integer, _
        ByVal wParam As Integer, ByVal lParam As Integer) As Boolean


    ''' <summary>
    ''' The capture is released before the command is posted to the form's own handle, because the
    ''' pressed button still holds the mouse from this MouseDown.
    ''' </summary>
    Private Sub btnResize_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnResize.MouseDown
        ReleaseCapture()
        SendMessage(Me.Handle, WM_SYSCOMMAND, &HF008, 0)
    End Sub
    ''' <summary>
    ''' The base handler runs first, so m.Result already holds the default hit-test answer. The code
    ''' overrides it only for points inside a border band and leaves every other point with the
    ''' default. A maximized window keeps the default everywhere, so its edges cannot resize it.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        MyBase.WndProc(m)
        canChange = False
        Select Case m.Msg
            Case WM_NCHITTEST
                ' For WM_NCHITTEST, lParam packs the cursor position in screen coordinates: X
                ' in the low 16 bits, Y in the high 16 bits, each signed. It is converted to
                ' client coordinates before comparing with the border band.
                Dim pos = New Point(CInt((m.LParam.ToInt64 And &HFFFF Xor &H8000) - &H8000), 
                                    CInt((m.LParam.ToInt64 >> 16 And &HFFFF Xor &H8000) - &H8000))
                ' Example with space 10 and a client width of 800: X 795 is at least 790, so it
                ' falls in the right column; Y 5 is at most 10, so the result is HTTOPRIGHT.
                pos = Me.PointToClient(pos)

                If (WindowState <> FormWindowState.Maximized) Then

                    ' The left and right columns test the top and bottom bands inside them first,
                    ' so a point that lies in both a side band and a top or bottom band becomes a
                    ' corner code.
                    If (pos.X <= space) Then

                        If (pos.Y <= space) Then
                            m.Result = CType(HTTOPLEFT, IntPtr)
                            canChange = True
                        ElseIf (pos.Y >= (ClientSize.Height - space)) Then
                            m.Result = CType(HTBOTTOMLEFT, IntPtr)
                            canChange = True
                        Else
                            m.Result = CType(HTLEFT, IntPtr)
                            canChange = True
                        End If

                    ElseIf (pos.X >= (ClientSize.Width - space)) Then

                        If (pos.Y <= space) Then
                            m.Result = CType(HTTOPRIGHT, IntPtr)
                            canChange = True
                        ElseIf (pos.Y >= (ClientSize.Height - space)) Then
                            m.Result = CType(HTBOTTOMRIGHT, IntPtr)
                            canChange = True
                        Else
                            m.Result = CType(HTRIGHT, IntPtr)
                            canChange = True
                        End If

                    Else

                        ' In the middle column only the top and bottom bands are changed. A point
                        ' in neither band keeps the base result.
                        If (pos.Y <= space) Then
                            m.Result = CType(HTTOP, IntPtr)
                            canChange = True
                        ElseIf (pos.Y >= (ClientSize.Height - space)) Then
                            m.Result = CType(HTBOTTOM, IntPtr)
                            canChange = True
                        End If

                    End If

                End If

        End Select

    End Sub

#End Region
#Region "Drop shadow"
    ''' <summary>
    ''' The drop-shadow class style is ORed into the window class style. WinForms reads CreateParams
    ''' when the handle is created, so the shadow is set once at creation.
    ''' </summary>
    Private Const CS_DROPSHADOW As Integer = &H20000
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ClassStyle = cp.ClassStyle Or CS_DROPSHADOW
            Return cp
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The media info for the current file. ChangeVideoSize reads Video(0) Width and Height, and
    ''' LoadMedia, PlayVideo and the duration timer read General(0) PlayTime in milliseconds.
    ''' </summary>
    Property MI As MediaInfo = Nothing
    ''' <summary>
    ''' Starts as Invalid. LoadMedia sets it from CheckMediaFileType and returns early while it
    ''' stays Invalid, so _init stays False and the Play and Stop clicks are ignored.
    ''' </summary>
    Property MediaType As Mplayer.MediaFileType = Mplayer.MediaFileType.Invalid
    ''' <summary>
    ''' Goes from Stopped to Playing in _play, between Playing and Paused through _pause and _play,
    ''' and back to Stopped only in StopVideo.
    ''' </summary>
    Property Status As PlayerStatus = PlayerStatus.Stopped
    Property isRTMPStream As Boolean = False
    Property FullName As String = ""
    Property ChannelName As String = ""
    ''' <summary>
    ''' Set True once LoadMedia gets past the media type check; btnPlay_Click and btnStop_Click do
    ''' nothing until then.
    ''' </summary>
    Dim _init As Boolean = False
    ''' <summary>
    ''' These four objects are handed to CreatMplayerArguments each time playback starts from
    ''' Stopped.
    ''' </summary>
    Dim _effect_info As Zenvitor.EffectInfo = Nothing
    Dim _subtitle_info As Zenvitor.SubtitleInfo = Nothing
    Dim _audio_info As Zenvitor.AudioInfo = Nothing
    Dim _crop_info As Zenvitor.CropInfo = Nothing
    ''' <summary>
    ''' Picture shown in picAD before playback. Only Init(MediaInfo, Image) sets it.
    ''' </summary>
    Dim _image As Image = Nothing
    ''' <summary>
    ''' Extra width around the video, matching the one-pixel Padding on each side that
    ''' ExitFullScreen sets.
    ''' </summary>
    Const constW As Integer = 2
    ''' <summary>
    ''' Height added around the video for the caption and control bar.
    ''' </summary>
    Const constH As Integer = 46
    ''' <summary>
    ''' Mirrors the mute toggle; False means muted. btnVolume_MouseDown flips it together with each
    ''' SetMute call, and _play applies SetMute again on a fresh start while it is False.
    ''' </summary>
    Dim hasVolume As Boolean = True
    ''' <summary>
    ''' Set True by each recognised shortcut and returned from ProcessCmdKey. Only the KeyDown
    ''' handler clears it, so its value carries from one keystroke to the next until a KeyDown
    ''' reaches the form.
    ''' </summary>
    Private bHandled As Boolean = False
    ''' <summary>
    ''' Window size saved by EnterFullScreen and restored by ExitFullScreen.
    ''' </summary>
    Private size_before_full_screen As Size = Nothing
    Private full_mode As Boolean = False

    ''' <summary>
    ''' Chooses the factor ChangeVideoSize applies to the video dimensions: 0.5, 1 or 2.
    ''' </summary>
    Private Enum videoSize As Integer
        Half
        Normal
        [Double]
    End Enum

#Region "Shortcutkeys"

    ''' <summary>
    ''' The close button images follow the pointer: suffix 1 is normal, 2 is hover and 3 is pressed.
    ''' </summary>
    Private Sub btnClose_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnCloseShortcutKeys.MouseDown
        btnCloseShortcutKeys.Image = My.Resources.close3
    End Sub

    Private Sub btnClose_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCloseShortcutKeys.MouseEnter
        btnCloseShortcutKeys.Image = My.Resources.close2
    End Sub

    Private Sub btnClose_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCloseShortcutKeys.MouseLeave
        btnCloseShortcutKeys.Image = My.Resources.close1
    End Sub

    Private Sub btnClose_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnCloseShortcutKeys.MouseUp
        btnCloseShortcutKeys.Image = My.Resources.close1
    End Sub
    ''' <summary>
    ''' Hides the panel and stores the choice in Config, so ShowShortKey starts with the panel
    ''' hidden the next time the form is built.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCloseShortcutKeys.Click

        PanelShortcutKey.Visible = False
        Config.PlayerShowShortcutKey = False
    End Sub
    ''' <summary>
    ''' Shows the panel again and stores that in Config.
    ''' </summary>
    Private Sub p_eventHelp() Handles p.eventHelp

        PanelShortcutKey.Visible = True
        Config.PlayerShowShortcutKey = True
    End Sub
#End Region

#Region "Player"

    ''' <summary>
    ''' Values of zero or below are ignored. Otherwise the trackbar value is set in its own units,
    ''' seconds as PlayVideo sets Max, and the scroll handler is reused so the player seeks.
    ''' </summary>
    Public Sub SeekTo(ByVal value As Integer)

        If value > 0 Then
            player_trackbar.Value = value
            player_trackbar_Scroll(Nothing, Nothing)
        End If

    End Sub


    ''' <summary>
    ''' Resizes the window so the video area shows the first video stream at half, normal or double
    ''' size. The window is video width + constW by video height + constH. Audio-only media leaves
    ''' the window unchanged.
    ''' </summary>
    Private Sub ChangeVideoSize(ByVal target_size As videoSize, Optional ByVal ChangeLocation As Boolean = False)

        Try

            ' Audio-only media has no video size to fit, so the window keeps its current bounds.
            ' Any exception in this method is logged and the window is left as it was.
            If MediaType <> ScreenRecordingSuite.Zenvitor.Mplayer.MediaFileType.AudioOnly Then

                Dim width, height, maxWidth, maxHeight As Integer
                width = CInt(MI.Video(0).Width)
                height = CInt(MI.Video(0).Height)
                maxWidth = My.Computer.Screen.WorkingArea.Width
                maxHeight = My.Computer.Screen.WorkingArea.Height
                ' Starts from the current size and position; the cases below replace new_size only
                ' when the scaled video fits the working area.
                Dim new_size As Size = Me.Size
                Dim new_location As Point = Me.Location

                Dim need_to_recaculating As Boolean = False
                Select Case target_size
                    Case videoSize.Double
                        Dim w = width * 2
                        Dim h = height * 2
                        ' Example: a 1280x720 video at Double needs 2562 by 1486. This fits only
                        ' if the working area is at least that large; otherwise the fallback fit
                        ' below runs.
                        If w + constW <= maxWidth And h + constH <= maxHeight Then
                            new_size = New Size(w + constW, h + constH)
                        Else
                            need_to_recaculating = True
                        End If

                    Case videoSize.Half
                        ' CInt rounds halves to even: a width of 641 gives 320.5, which becomes
                        ' 320.
                        Dim w = CInt(width / 2)
                        Dim h = CInt(height / 2)
                        If w + constW <= maxWidth And h + constH <= maxHeight Then
                            new_size = New Size(w + constW, h + constH)
                        Else
                            need_to_recaculating = True
                        End If


                    Case videoSize.Normal
                        Dim w = width
                        Dim h = height
                        If w + constW <= maxWidth And h + constH <= maxHeight Then
                            new_size = New Size(w + constW, h + constH)
                        Else
                            need_to_recaculating = True
                        End If

                End Select

                ' The fallback keeps the video's aspect ratio inside the working area instead of
                ' the requested factor. A landscape video first takes the full working width; if
                ' the height that results is too tall, it takes the full height instead. Example:
                ' 1920x1080 on a 1366x728 area gives y = 1364*1080/1920+46 = 813, which is over
                ' 728. So y becomes 728 and x = 682*1920/1080+2 = 1214.
                If need_to_recaculating Then
                    If width > height Then
                        Dim x = maxWidth
                        Dim y = CInt((maxWidth - constW) * height / width + constH)
                        If y > maxHeight Then
                            y = maxHeight
                            x = CInt((maxHeight - constH) * width / height + constW)
                        End If
                        new_size = New Size(x, y)
                    Else
                        ' A portrait or square video takes the full working height and scales its
                        ' width from that.
                        Dim x = CInt((maxHeight - constH) * width / height + constW)
                        Dim y = maxHeight
                        new_size = New Size(x, y)
                    End If
                End If

                ' Layout is suspended so that moving and resizing are laid out once, at
                ' ResumeLayout.
                Me.SuspendLayout()

                ' The centre comes from the working-area width and height minus the new window
                ' size.
                Dim centerX As Integer = CInt((maxWidth - new_size.Width) / 2)
                Dim centerY As Integer = CInt((maxHeight - new_size.Height) / 2)
                ' With ChangeLocation the window is always centred. Without it, the current
                ' position is clamped to zero and the window is centred only if the new size would
                ' cross the working area's edge. Example: X 900 with a new width of 600 on a
                ' 1366-wide area gives 1500 > 1366, so the window is centred at X (1366-600)/2 =
                ' 383.
                If ChangeLocation Then
                    Location = New Point(centerX, centerY)
                Else
                    If new_location.X < 0 Then new_location.X = 0
                    If new_location.Y < 0 Then new_location.Y = 0
                    If new_location.X + new_size.Width > maxWidth _
                        Or new_location.Y + new_size.Height > maxHeight Then
                        Location = New Point(centerX, centerY)
                    Else
                        Location = new_location
                    End If
                End If
                Size = new_size
                Me.ResumeLayout()

            End If

        Catch ex As Exception
            log(ex.ToString)
        End Try


    End Sub


    ''' <summary>
    ''' Uses the MediaInfo the caller has already built; FullName is taken from its CompleteName.
    ''' </summary>
    Public Sub Init(ByVal MediaInfo As MediaInfo, ByVal Image As Image)

        FullName = MediaInfo.General(0).CompleteName
        MI = MediaInfo
        _image = Image
        LoadMedia()

    End Sub

    ''' <summary>
    ''' Builds the MediaInfo from the path. _image is not touched here, so a picture from an earlier
    ''' Init call stays.
    ''' </summary>
    Public Sub Init(ByVal FileName As String)

        FullName = FileName
        MI = New MediaInfo(FileName)
        LoadMedia()

    End Sub
    ''' <summary>
    ''' Init(FileName) runs LoadMedia, which replaces all four info objects with new default
    ''' instances while stopped. The caller's objects must therefore be assigned after that call,
    ''' or they would be overwritten.
    ''' </summary>
    Public Sub Init(ByVal FileName As String, ByVal EffectInfo As Zenvitor.EffectInfo, ByVal SubtitleInfo As Zenvitor.SubtitleInfo, ByVal AudioInfo As Zenvitor.AudioInfo, ByVal CropInfo As Zenvitor.CropInfo)

        ' Delegates to Init(FileName), which loads the media and resets the info objects, before
        ' the caller's objects are stored.
        FullName = FileName
        Init(FileName)
        _effect_info = EffectInfo
        _subtitle_info = SubtitleInfo
        _audio_info = AudioInfo
        _crop_info = CropInfo

    End Sub

    ''' <summary>
    ''' Resizes, restores the volume and sets the title on every call. The media checks, the
    ''' picture, the duration label, the fresh info objects and _init run only while Status is
    ''' Stopped.
    ''' </summary>
    Private Sub LoadMedia()

        ' MediaType is updated further down, so this call sees the value from any earlier load,
        ' Invalid on the first. It resizes unless that value is AudioOnly.
        ChangeVideoSize(videoSize.Normal)

        ' The stored slider value is restored here. The player receives it multiplied by 10, in
        ' PlayVideo and MyVolume1_Scroll.
        MyVolume1.Value = Config.PlayerVolume
        Me.Text = System.IO.Path.GetFileName(FullName)
        p.Text = Text

        If Status = PlayerStatus.Stopped Then

            Dim filename = IO.Path.GetFileName(MI.General(0).CompleteName)

            MediaType = CheckMediaFileType(MI)

            If MediaType = Mplayer.MediaFileType.Invalid Then
                Exit Sub
            End If
            If _image IsNot Nothing Then
                ' An image equal to the noPic resource counts as no picture, so picAD is cleared
                ' rather than showing the placeholder.
                If ImageCompareString(_image, My.Resources.noPic) = False Then
                    picAD.Image = _image
                    picAD.SizeMode = PictureBoxSizeMode.Zoom
                Else
                    picAD.Image = Nothing
                End If
            Else
                picAD.Image = Nothing
            End If

            ' PlayTime is in milliseconds. Example: "125500" becomes 125.5 seconds, which is then
            ' formatted for the label after the zero start time.
            Dim length As String = CStr(CDbl(MI.General(0).PlayTime) / 1000)
            lblPlayedTime.Text = String.Format("00:00:00 / {0}", FormatTimeFromSecondsToHHMMSS(CDbl(length)))

            ' Each load from Stopped replaces the info objects with defaults; the five-argument
            ' Init stores the caller's objects after this.
            _effect_info = New EffectInfo()
            _subtitle_info = New SubtitleInfo()
            _audio_info = New AudioInfo()
            _crop_info = New CropInfo()
            btnPlay.Enabled = True

            _init = True

        End If

    End Sub

    ''' <summary>
    ''' The panel is 40 pixels taller than the key list and sits 5 pixels in from the bottom-right
    ''' corner of PanelPlayer. It runs after the list is built and on every form resize.
    ''' </summary>
    Private Sub ChangeShortKeyLocation()

        With PanelShortcutKey
            .Height = SplitContainerShortcutKeys.Height + 40
            .Top = PanelPlayer.Height - .Height - 5
            .Left = PanelPlayer.Width - .Width - 5
        End With


    End Sub

    ''' <summary>
    ''' Each entry is a "description ,key" string split at the comma into a description label for
    ''' Panel1 and a key label for Panel2. Looping from the last entry backward keeps the written
    ''' order on screen, because each newly added top-docked label ends up above the ones added
    ''' before it.
    ''' </summary>
    Private Sub ShowShortKey()

        PanelShortcutKey.Visible = Config.PlayerShowShortcutKey
        lblShortcutKeys.Text = Lang.PlayerShortcutKyes
        Dim list As New ArrayList
        With list

            .Add(Lang.PlayerHalfSize & "(50%) ,1")
            .Add(Lang.PlayerNormalfSize & "(100%) ,2")
            .Add(Lang.PlayerDoubleSize & "(200%) ,3")

            .Add(Lang.PlayerForwards & " ,Right")
            .Add(Lang.PlayerBackwards & " ,Left")
            .Add(Lang.PlayerVolumeDown & " ,Down")
            .Add(Lang.PlayerVolumeUp & " ,Up")
            .Add(Lang.PlayerMute & " ,M")

            .Add(Lang.PlayerPlayPause & " ,Space")
            .Add(Lang.PlayerFullScreen & " ,Enter")
            .Add(Lang.btnClose & " ,Esc")

        End With

        Dim h As Integer = 0
        For i As Integer = list.Count - 1 To 0 Step -1
            Dim item As String = CStr(list.Item(i))
            ' parts(0) keeps the space before the comma, and parts(1) is the key name shown in the
            ' right column.
            Dim parts = item.Split(","c)
            Dim key As String = parts(0)
            Dim value As String = parts(1)

            Dim lblk As New Label
            With lblk
                .Dock = DockStyle.Top
                .Text = key
                .AutoSize = False
                .AutoEllipsis = True
                ' Entry 0 is added last, so it sits at the top and gets 5 pixels of top padding
                ' and a height of 20.
                If i = 0 Then
                    .Padding = New Padding(5, 5, 0, 0)
                    .Height = 20
                Else
                    .Padding = New Padding(5, 0, 0, 0)
                    .Height = 15
                End If
            End With

            Dim lblv As New Label
            With lblv
                .Dock = DockStyle.Top
                .Text = value
                .Padding = New Padding(0)
                .AutoSize = False
                .AutoEllipsis = True
                .Height = 15
                If i = 0 Then
                    .Padding = New Padding(0, 5, 0, 0)
                    .Height = 20
                Else
                    .Height = 15
                End If
            End With

            ' Only the description labels are summed, since both columns use the same heights. The
            ' 11 entries give 20 + 10*15 = 170.
            h += lblk.Height

            SplitContainerShortcutKeys.Panel1.Controls.Add(lblk)
            SplitContainerShortcutKeys.Panel2.Controls.Add(lblv)
        Next

        SplitContainerShortcutKeys.Height = h
        ' Gives the description column 120 pixels.
        SplitContainerShortcutKeys.SplitterDistance = 120

        ChangeShortKeyLocation()

    End Sub


    ''' <summary>
    ''' Acts on Status. From Stopped it hands MI and MediaType to the control, builds the player
    ''' arguments with the info objects and the volume times 10, sets the trackbar range and then
    ''' starts playback. Playing pauses, and Paused resumes.
    ''' </summary>
    Public Sub PlayVideo()

        Select Case Status
            Case PlayerStatus.Stopped
                MediaPlayer.MediaInfo = MI
                MediaPlayer.MediaType = MediaType
                MediaPlayer.Mplayer.CreatMplayerArguments(MI, _effect_info, _subtitle_info, _audio_info, _crop_info, False, MyVolume1.Value * 10)
                ' Max is the length in whole seconds. Example: "125500" gives 125.5, which CInt
                ' rounds to the even 126.
                player_trackbar.Max = CInt((CDbl(MI.General(0).PlayTime) / 1000))
                btnPlay.Enabled = True
                lblPlayedTime.Text = String.Format("{0} / {1}", FormatTimeFromSecondsToHHMMSS(0), FormatTimeFromSecondsToHHMMSS(player_trackbar.Max))
                _play()


            Case PlayerStatus.Playing
                _pause()

            Case PlayerStatus.Paused
                _play()
        End Select

    End Sub

    ''' <summary>
    ''' Does nothing when already stopped, so FormClosing can call it at any time. Status changes
    ''' first, so ShowPlayedTime events, which act only while Playing, are ignored during the stop.
    ''' </summary>
    Public Sub StopVideo()

        If Status <> PlayerStatus.Stopped Then

            Status = PlayerStatus.Stopped

            ' The picture box comes back over the video area on a dark background.
            picAD.BackColor = Color.FromArgb(32, 32, 32)
            picAD.Visible = True
            MediaPlayer.Mplayer.Stop()
            player_trackbar.Value = 0
            player_trackbar.Enabled = False
            btnStop.Enabled = False
            btnPlay.Enabled = True
            btnVolume.Enabled = False

            MyVolume1.Enabled = False

            btnPlay.Image = My.Resources.play_1

        End If

    End Sub

    ''' <summary>
    ''' When the Mplayer object reports Paused, the same Pause call used by _pause resumes it.
    ''' Otherwise a fresh start resets the control's crop, initialises it, plays, hides the picture
    ''' and enables the playback controls.
    ''' </summary>
    Private Sub _play()
        With MediaPlayer.Mplayer

            If .PlayStatus = Mplayer.MediaStatus.Paused Then
                .Pause()
                Status = PlayerStatus.Playing
                btnPlay.Image = My.Resources.pauseplay1
            Else
                MediaPlayer.cInfo = New CropInfo
                MediaPlayer.ShowCrop = False
                MediaPlayer.Init()
                .Play()
                picAD.Visible = False
                Status = PlayerStatus.Playing
                player_trackbar.Enabled = True
                btnStop.Enabled = True
                btnVolume.Enabled = True
                MyVolume1.Enabled = True
                btnPlay.Image = My.Resources.pauseplay1
                ' SetMute is the same call the mute button makes; it is applied again here so a
                ' new playback starts muted while hasVolume is False.
                If hasVolume = False Then
                    MediaPlayer.Mplayer.SetMute()
                End If
                
            End If

        End With
    End Sub
    ''' <summary>
    ''' Acts only while Playing; resuming goes through _play.
    ''' </summary>
    Private Sub _pause()
        If Status = PlayerStatus.Playing Then
            MediaPlayer.Mplayer.Pause()
            Status = PlayerStatus.Paused
            btnPlay.Image = My.Resources.play_1
        End If
    End Sub

#End Region

#Region "Player buttons"
    Private Sub btnFull_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnFull.MouseDown
        btnFull.Image = My.Resources.fullscreen_3
    End Sub

    Private Sub btnFull_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFull.MouseEnter
        btnFull.Image = My.Resources.fullscreen_2
    End Sub

    Private Sub btnFull_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFull.MouseLeave
        btnFull.Image = My.Resources.fullscreen_1
    End Sub

    Private Sub btnFull_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnFull.MouseUp
        btnFull.Image = My.Resources.fullscreen_1
    End Sub

    ''' <summary>
    ''' The play button shows the play icon when Paused or Stopped and the pause icon when Playing;
    ''' suffixes 1, 2 and 3 are normal, hover and pressed.
    ''' </summary>
    Private Sub btnPlay_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnPlay.MouseDown
        Select Case Status
            Case PlayerStatus.Paused, PlayerStatus.Stopped
                btnPlay.Image = My.Resources.play_3
            Case PlayerStatus.Playing
                btnPlay.Image = My.Resources.pauseplay3
        End Select
    End Sub

    Private Sub btnPlay_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPlay.MouseEnter
        Select Case Status
            Case PlayerStatus.Playing
                btnPlay.Image = My.Resources.pauseplay2
            Case PlayerStatus.Paused, PlayerStatus.Stopped
                btnPlay.Image = My.Resources.play_2
        End Select
    End Sub

    ''' <summary>
    ''' Handles both MouseLeave and MouseUp, restoring the normal icon for the current Status.
    ''' </summary>
    Private Sub btnPlay_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPlay.MouseLeave, btnPlay.MouseUp
        Select Case Status
            Case PlayerStatus.Playing
                btnPlay.Image = My.Resources.pauseplay1
            Case PlayerStatus.Paused, PlayerStatus.Stopped
                btnPlay.Image = My.Resources.play_1
        End Select
    End Sub

    Private Sub btnStop_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnStop.MouseDown
        btnStop.Image = My.Resources.stopplay3
    End Sub

    Private Sub btnStop_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStop.MouseEnter
        btnStop.Image = My.Resources.stopplay2
    End Sub

    Private Sub btnStop_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStop.MouseLeave
        btnStop.Image = My.Resources.stopplay1
    End Sub

    Private Sub btnStop_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnStop.MouseUp
        btnStop.Image = My.Resources.stopplay1
    End Sub

    ''' <summary>
    ''' Mute toggles on MouseDown. The M key also calls this with Nothing arguments, so sender and e
    ''' must stay unused.
    ''' </summary>
    Private Sub btnVolume_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnVolume.MouseDown
        MediaPlayer.Mplayer.SetMute()
        hasVolume = Not hasVolume
        If hasVolume = False Then
            btnVolume.Image = My.Resources.volume_no_down
        Else
            btnVolume.Image = My.Resources.volume_down
        End If


    End Sub

    Private Sub btnVolume_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnVolume.MouseEnter
        If hasVolume = False Then
            btnVolume.Image = My.Resources.volume_no_enter
        Else
            btnVolume.Image = My.Resources.volume_enter
        End If


    End Sub

    Private Sub btnVolume_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnVolume.MouseLeave
        If hasVolume = False Then
            btnVolume.Image = My.Resources.volume_no
        Else
            btnVolume.Image = My.Resources.volume_normal
        End If
    End Sub

    ''' <summary>
    ''' Ignored until LoadMedia has accepted the media.
    ''' </summary>
    Private Sub btnPlay_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPlay.Click
        If _init Then PlayVideo()
    End Sub

    Private Sub btnStop_Click(sender As Object, e As EventArgs) Handles btnStop.Click
        If _init Then StopVideo()
    End Sub

#End Region

#Region "Trackbar"

    ''' <summary>
    ''' SeekTo and the arrow keys also call this with Nothing arguments. A seek while paused marks
    ''' the player as Playing and shows the pause icon.
    ''' </summary>
    Private Sub player_trackbar_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles player_trackbar.Scroll

        MediaPlayer.Mplayer.SetSeek(player_trackbar.Value, player_trackbar.Max, True)
        If Status = PlayerStatus.Paused Then
            Status = PlayerStatus.Playing
            btnPlay.Image = My.Resources.pauseplay1
        End If
    End Sub

#End Region

#Region "MediaPlayer"

    ''' <summary>
    ''' Ignored unless Playing, so a paused or stopped form keeps its trackbar still. A time of 0
    ''' while the Mplayer object reports Stopped counts as the end of playback, and StopVideo resets
    ''' the controls.
    ''' </summary>
    Private Sub MediaPlayer_ShowPlayedTime(ByVal sender As ctl_player, ByVal time_sec As Integer, ByVal time_str As String) Handles MediaPlayer.ShowPlayedTime

        If Status = PlayerStatus.Playing Then
            lblPlayedTime.Text = String.Format("{0} / {1}", FormatTimeFromSecondsToHHMMSS(time_sec), FormatTimeFromSecondsToHHMMSS(player_trackbar.Max))
            player_trackbar.Value = time_sec
            If time_sec = 0 And MediaPlayer.Mplayer.PlayStatus = Mplayer.MediaStatus.Stopped Then
                StopVideo()
            End If
        End If

    End Sub

#End Region

#Region "Volume"

    ''' <summary>
    ''' Sends the slider value times 10 to the player, so 5 becomes 50. It also clears the muted
    ''' flag and icon and saves the value to Config. The Up and Down keys and the mouse wheel reuse
    ''' it.
    ''' </summary>
    Private Sub MyVolume1_Scroll(sender As Object, e As EventArgs) Handles MyVolume1.Scroll
        MediaPlayer.Mplayer.SetVolume(MyVolume1.Value * 10)
        hasVolume = True
        btnVolume.Image = My.Resources.volume_normal
        Config.PlayerVolume = MyVolume1.Value
    End Sub

#End Region

#Region "Size Change"
    Private Sub llHalfSize_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llHalfSize.LinkClicked
        ChangeVideoSize(videoSize.Half)
    End Sub

    Private Sub llNormalSize_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llNormalSize.LinkClicked
        ChangeVideoSize(videoSize.Normal)
    End Sub

    Private Sub llDoubleSize_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llDoubleSize.LinkClicked
        ChangeVideoSize(videoSize.Double)
    End Sub
#End Region

    ''' <summary>
    ''' Runs before the focused control sees the key, and the result tells WinForms whether the key
    ''' was consumed. If an exception occurs, it is logged and the key is reported as handled.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean

        Try

            Select Case keyData
                Case Keys.Up
                    If MyVolume1.Value < myVolume.Maximum Then
                        MyVolume1.Value += 1
                        MyVolume1_Scroll(Nothing, Nothing)
                    End If
                    bHandled = True

                Case Keys.Down
                    If MyVolume1.Value > 0 Then
                        MyVolume1.Value -= 1
                        MyVolume1_Scroll(Nothing, Nothing)
                    End If
                    bHandled = True

                ' The arrow keys move 20 trackbar units (seconds) and act only while the player is
                ' not stopped.
                Case Keys.Right
                    If Not Status = PlayerStatus.Stopped Then
                        If player_trackbar.Value < player_trackbar.Max Then
                            player_trackbar.Value += 20
                            player_trackbar_Scroll(Nothing, Nothing)
                        End If
                    End If
                    bHandled = True

                Case Keys.Left
                    If Not Status = PlayerStatus.Stopped Then
                        If player_trackbar.Value > player_trackbar.Min Then
                            player_trackbar.Value -= 20
                            player_trackbar_Scroll(Nothing, Nothing)
                        End If
                    End If
                    bHandled = True

                ' Escape first leaves full screen; a second press closes the form.
                Case Keys.Escape
                    If full_mode Then
                        ExitFullScreen()
                    Else
                        Me.Close()
                    End If
                    bHandled = True

                Case Keys.D1, Keys.NumPad1
                    ChangeVideoSize(videoSize.Half)
                    bHandled = True
                Case Keys.D2, Keys.NumPad2
                    ChangeVideoSize(videoSize.Normal)
                    bHandled = True
                Case Keys.D3, Keys.NumPad3
                    ChangeVideoSize(videoSize.Double)
                    bHandled = True
                Case Keys.M
                    btnVolume_MouseDown(Nothing, Nothing)
                    bHandled = True

                Case Keys.Space
                    PlayVideo()
                    bHandled = True

                ' Enter switches full screen on or off.
                Case Keys.Enter
                    If full_mode Then
                        ExitFullScreen()
                    Else
                        EnterFullScreen()
                    End If
            End Select


            Return bHandled

        Catch ex As Exception
            log(ex.ToString())
            Return True
        End Try

    End Function

    ''' <summary>
    ''' Clears the handled flag that ProcessCmdKey returns.
    ''' </summary>
    Private Sub frmFullPlayer_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        bHandled = False
    End Sub
    ''' <summary>
    ''' KeyPreview lets the form see keys before its controls do, and ShowShortKey builds the
    ''' shortcut panel once per form.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        MediaPlayer.KeepAspect = False
        Me.Icon = My.Resources.logo
        Me.Text = App.Name
        p.Text = App.Name
        Me.KeyPreview = True
        ShowShortKey()
        MediaPlayer.KeepAspect = True
        Me.SplitContainerShortcutKeys.SplitterDistance = 120
    End Sub
    ''' <summary>
    ''' Stops playback whenever the form closes, however it was closed.
    ''' </summary>
    Private Sub frmFullPlayer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        StopVideo()
    End Sub

    Private Sub frmFullPlayer_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ChangeShortKeyLocation()
    End Sub

    Private Sub btnhelp_Click(ByVal sender As Object, ByVal e As EventArgs)
        PanelShortcutKey.Visible = True
    End Sub

    ''' <summary>
    ''' Re-reads the file's MediaInfo on every tick and updates the trackbar range and the label
    ''' only when PlayTime is numeric. Example: "90000" gives a Max of 90.
    ''' </summary>
    Private Sub TimerGetDuration_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerGetDuration.Tick

        MI = New MediaInfo(FullName)
        Dim l As String = MI.General(0).PlayTime
        If l <> "" Then
            If IsNumeric(l) Then

                l = CStr(CInt(CDbl(l) / 1000))
                player_trackbar.Max = CInt(l)
                lblPlayedTime.Text = String.Format("{0} / {1}", FormatTimeFromSecondsToHHMMSS(player_trackbar.Value), FormatTimeFromSecondsToHHMMSS(CDbl(l)))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the folder that holds the current file, with the file selected.
    ''' </summary>
    Private Sub lblBuffer_Click(ByVal sender As Object, ByVal e As EventArgs)
        OpenFolderAndSelectedFile(FullName)
    End Sub


    ''' <summary>
    ''' A positive wheel delta raises the volume one step, and a zero or negative delta lowers it.
    ''' Both are kept within 0 and myVolume.Maximum.
    ''' </summary>
    Private Sub frmFullPlayer_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        If e.Delta > 0 Then
            If MyVolume1.Value < myVolume.Maximum Then
                MyVolume1.Value += 1
                MyVolume1_Scroll(Nothing, Nothing)
            End If
        Else
            If MyVolume1.Value > 0 Then
                MyVolume1.Value -= 1
                MyVolume1_Scroll(Nothing, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opacity stays at 0 while the layout changes, so the in-between states are not drawn.
    ''' MaximizedBounds is set to the whole primary screen before maximizing, so the window covers
    ''' the taskbar too. The current size is saved before maximizing.
    ''' </summary>
    Public Sub EnterFullScreen()
        Opacity = 0
        MaximizedBounds = Screen.PrimaryScreen.Bounds
        full_mode = True
        size_before_full_screen = Size
        Me.Padding = New System.Windows.Forms.Padding(0)
        MediaPlayer.KeepAspect = True
        p.Visible = False
        PanelPlayerControl.Visible = False
        MediaPlayer.Dock = DockStyle.Fill
        PanelPlayer.Dock = DockStyle.Fill
        WindowState = FormWindowState.Maximized
        Opacity = 1
    End Sub

    ''' <summary>
    ''' Bounds go back to the working area, and the saved size is restored. The player panel is
    ''' sized to the window minus constW in width and constH in height.
    ''' </summary>
    Public Sub ExitFullScreen()
        Opacity = 0
        ' MaximizedBounds goes back to the working area and the saved size is applied before the
        ' window returns to Normal.
        MaximizedBounds = Screen.PrimaryScreen.WorkingArea
        full_mode = False
        MediaPlayer.KeepAspect = True
        Me.Size = size_before_full_screen

        Me.Padding = New System.Windows.Forms.Padding(1)
        WindowState = FormWindowState.Normal
        p.Visible = True
        PanelPlayerControl.Visible = True
        PanelPlayer.Dock = DockStyle.None
        ' Mono does not give back the place the panel had before it was docked: below the caption.
        PanelPlayer.Location = New Point(1, CaptionFrame.CaptionHeight)

        PanelPlayer.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        ' Example: a restored 1282x766 window gives a 1280x720 player panel.
        PanelPlayer.Width = Me.Width - constW
        PanelPlayer.Height = Me.Height - constH

        MediaPlayer.LineWidth = 0
        MediaPlayer.Dock = DockStyle.Fill

        Opacity = 1
    End Sub

    Private Sub btnFull_Click(sender As Object, e As EventArgs) Handles btnFull.Click
        EnterFullScreen()
    End Sub

    Private Sub btnExitFullScreen_Click(sender As Object, e As EventArgs)
        ExitFullScreen()
    End Sub

    ''' <summary>
    ''' Limits maximizing to the working area and starts the opacity timer in Loading mode.
    ''' </summary>
    Private Sub frmFullPlayer_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        MaximizedBounds = Screen.PrimaryScreen.WorkingArea
        Opacity_Action = OpacityAction.Loading
        TimerOpacity.Enabled = True
    End Sub

    ''' <summary>
    ''' Selects what TimerOpacity_Tick does on each tick.
    ''' </summary>
    Dim Opacity_Action As OpacityAction = OpacityAction.Loading
#Region "Opacity loading/closing"
    ''' <summary>
    ''' Loading sets full opacity and stops the timer on the first tick. Closing lowers Opacity by
    ''' OpacityStep on each tick and closes the form once it is at or below one step.
    ''' </summary>
    Private Sub TimerOpacity_Tick(sender As Object, e As EventArgs) Handles TimerOpacity.Tick
        Select Case Opacity_Action
            Case OpacityAction.Loading
                Me.Opacity = 1
                TimerOpacity.Enabled = False

            Case OpacityAction.Closing
                Me.Opacity -= OpacityStep
                If Me.Opacity <= OpacityStep Then
                    TimerOpacity.Enabled = False
                    Me.Close()
                End If

        End Select
    End Sub
#End Region


End Class
