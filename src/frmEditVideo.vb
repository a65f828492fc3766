' Provides a dialog that edits one list item's trim, crop, effect, subtitle and audio settings
' while previewing the media in an embedded player. The constructor copies the item's settings,
' and Load fills the controls from those copies through the Init routines. Load then builds player
' arguments from the copies, starts playback and reopens the tab last used for the item. Menu
' clicks switch tabs and record the choice on the item. The playback buttons, seek bar and volume
' controls drive the Mplayer object taken from the player control. Closing stops playback, kills
' leftover player processes, lets the item check its subtitle and logs the player output.
Imports ScreenRecordingSuite.Zenvitor

Partial Public Class frmEditVideo
    Inherits System.Windows.Forms.Form

#Region "Fields and constructor"

    ''' <summary>The item edited.</summary>
    Private li As ListItem

    ' Copies of the item's edits: OK hands them back, Cancel drops them.
    Private _trim As TrimInfo
    Private _crop As CropInfo
    Private _effect As EffectInfo
    Private _subtitle As SubtitleInfo
    Private _audio As AudioInfo

    ''' <summary>
    ''' Media facts of the item. They are handed to the player control, passed into every argument
    ''' build and read for the list of built-in text streams.
    ''' </summary>
    Private MI As MediaInfoWrapper.MediaInfo
    ''' <summary>
    ''' Stays Nothing until Load takes it from the player control, so several handlers below test it
    ''' before use.
    ''' </summary>
    Private Mplayer As Mplayer
    ''' <summary>
    ''' Media length in seconds. It is formatted with FormatTimeFromSecondsToHHMMSS and bounds the
    ''' seek bar, the trim bar and the trim pickers.
    ''' </summary>
    Private _duration As Integer
    ''' <summary>
    ''' The frame size bounds the crop fields and is the default crop area when cropping is off.
    ''' </summary>
    Private _video_width As Integer
    Private _video_height As Integer

    ''' <summary>True while the item's edits are loaded into the controls.</summary>
    Private init As Boolean = False
    Private isEffect_Trackbar_Scroll As Boolean = False
    ''' <summary>
    ''' Local mute flag, starting with sound on. Only the volume button flips it, each time it calls
    ''' SetMute.
    ''' </summary>
    Private hasVolume As Boolean = True
    Private bHandled As Boolean = False
    ''' <summary>
    ''' Set to Loading on Shown and to Closing on FormClosing. The timer tick sets full opacity in
    ''' either case.
    ''' </summary>
    Private Opacity_Action As OpacityAction = OpacityAction.Loading

    ''' <summary>
    ''' Media facts are read straight from the item, while the five edit settings are taken as
    ''' copies. Menu clicks still write li.LastMenuNav on the item itself.
    ''' </summary>
    Public Sub New(ByVal item As ListItem)
        InitializeComponent()
        li = item
        MI = item.MediaInfo
        _duration = item.Duration
        _video_width = item.VideoWidth
        _video_height = item.VideoHeight
        _trim = ListItem.Copy(item.Trim)
        _crop = ListItem.Copy(item.Crop)
        _effect = ListItem.Copy(item.Effect)
        _subtitle = ListItem.Copy(item.Subtitle)
        _audio = ListItem.Copy(item.Audio)
    End Sub

#End Region

#Region "change language "

    ''' <summary>
    ''' Sets every caption from Lang and then lays the controls out. Each position is chained from
    ''' the Left and Width of a control placed just before it, so moving or resizing one control
    ''' shifts all that follow.
    ''' </summary>
    Private Sub ChangeLanguageText()
        Me.Icon = My.Resources.logo
        Me.Text = Lang.btnVideoEdit
        Me.p.Text = Me.Text

        Ctl_options_menu_Trim.MenuTitle = Lang.veTrim
        Ctl_options_menu_Crop.MenuTitle = Lang.veCrop
        Ctl_options_menu_Effect.MenuTitle = Lang.veEffect
        Ctl_options_menu_Subtitle.MenuTitle = Lang.veSubtitle

        Me.cbTrim.Text = Lang.veEnableTrim
        Me.cbCrop.Text = Lang.veEnableCrop
        Me.cbEffect.Text = Lang.veEnableEffect
        Me.cbSubtitle.Text = Lang.veEnableSubtitle

        Me.lblTrimStartTime.Text = Lang.veStartTime + ":"
        Me.lblTrimEndTime.Text = Lang.veEndTime + ":"
        Me.btnPlaySelection.Text = Lang.btnPlaySection
        Me.lblDuration.Text = Lang.commDuration + ":"
        Me.btnResetTrim.Text = Lang.btnReset

        ' The trim row runs left to right: start label, start picker at +3, end label at +20, end
        ' picker at +3, then the play-section button at +10. The duration value sits under the
        ' start picker.
        Me.dtpTrimStartTime.Left = Me.lblTrimStartTime.Left + Me.lblTrimStartTime.Width + 3
        Me.lblTrimEndTime.Left = Me.dtpTrimStartTime.Left + Me.dtpTrimStartTime.Width + 20
        Me.dtpTrimEndTime.Left = Me.lblTrimEndTime.Left + Me.lblTrimEndTime.Width + 3
        Me.btnPlaySelection.Left = Me.dtpTrimEndTime.Left + Me.dtpTrimEndTime.Width + 10
        Me.lblTrimDuration.Left = Me.dtpTrimStartTime.Left

        'lblOriginalSize,lblCropAreaSize,lblLeftMargin,lblTopMargin
        Me.lblOriginalSize.Text = Lang.veOriginalSize + ":"
        Me.lblCropAreaSize.Text = Lang.veCropAreaSize + ":"
        Me.lblPositionCropArea.Text = Lang.vePositionCropArea + ":"
        Me.lblLeftMargin.Text = Lang.veLeftMargin + ":"
        Me.lblTopMargin.Text = Lang.veTopMargin + ":"
        Me.btnResetCrop.Text = Lang.btnReset

        ' lblOrginalSize holds the value and is placed flush after the lblOriginalSize caption.
        Me.lblOrginalSize.Left = Me.lblOriginalSize.Left + Me.lblOriginalSize.Width
        Me.nudLeftMargin.Left = Me.lblLeftMargin.Left + Me.lblLeftMargin.Width + 3
        Me.lblTopMargin.Left = Me.nudLeftMargin.Left + Me.nudLeftMargin.Width + 10
        Me.nudTopMargin.Left = Me.lblTopMargin.Left + Me.lblTopMargin.Width + 3


        Me.lblContrast.Text = Lang.veContrast + ":"
        Me.lblBrightness.Text = Lang.veBrightness + ":"
        Me.lblSaturation.Text = Lang.veSaturation + ":"
        Me.lblDelay.Text = Lang.commDelay + "(" + Lang.commSeconds + ")" + ":"

        Me.nudAudioDelay.Left = Me.lblDelay.Left + Me.lblDelay.Width + 3

        Me.lblAudioDelayTips.Text = Lang.veDelayTips.Replace("[#NewLine#]", vbNewLine)
        Me.btnResetEffect.Text = Lang.btnReset

        ' All three effect track bars start at the widest effect label and stretch to nudcontrast.
        ' For example, label widths 60, 72 and 65 with lblContrast.Left 10 and nudcontrast.Left
        ' 300 give Left 82 and Width 218.
        Dim max_width As Integer = Math.Max(Me.lblContrast.Width, Me.lblBrightness.Width)
        max_width = Math.Max(max_width, Me.lblSaturation.Width)

        Me.TrackBarcontrast.Left = Me.lblContrast.Left + max_width
        Me.TrackBarcontrast.Width = Me.nudcontrast.Left - (Me.lblContrast.Left + max_width)
        Me.TrackBarbrightness.Left = Me.TrackBarcontrast.Left
        Me.TrackBarbrightness.Width = Me.TrackBarcontrast.Width
        Me.TrackBarsaturation.Left = Me.TrackBarcontrast.Left
        Me.TrackBarsaturation.Width = Me.TrackBarcontrast.Width

        Me.rbSubtitlePlugIn.Text = Lang.vePlugIn + ":"
        Me.rbSubtitleBuildIn.Text = Lang.veBuildIn + ":"
        Me.lblFontName.Text = Lang.veFont + ":"
        Me.lblCodePage.Text = Lang.veEncoding + ":"
        Me.lblSubtitleSize.Text = Lang.commSize + ":"
        Me.lblSubtitleDelay.Text = Lang.commDelay + "(" + Lang.commSeconds + ")" + ":"
        Me.lblSubtitlePos.Text = Lang.vePosition + ":"

        'adjust left and width of position
        Dim lblInterval As Integer = 5
        ' The subtitle row is laid out right to left from nudSubtitlePos, with each label or field
        ' placed lblInterval (5) pixels to the left of the one after it.
        lblSubtitlePos.Left = nudSubtitlePos.Left - lblSubtitlePos.Width - lblInterval

        nudSubtitleDelay.Left = lblSubtitlePos.Left - nudSubtitleDelay.Width - lblInterval
        lblSubtitleDelay.Left = nudSubtitleDelay.Left - lblSubtitleDelay.Width - lblInterval

        nudSubtitleSize.Left = lblSubtitleDelay.Left - nudSubtitleSize.Width - lblInterval
        lblSubtitleSize.Left = nudSubtitleSize.Left - lblSubtitleSize.Width - lblInterval

        ' The code page and font combos start at their label's right edge and stretch to the right
        ' edge of nudSubtitlePos.
        cbCodePage.Left = lblCodePage.Left + lblCodePage.Width
        cbCodePage.Width = nudSubtitlePos.Left + nudSubtitlePos.Width - cbCodePage.Left

        fontComboBoxSubtitle.Left = lblFontName.Left + lblFontName.Width
        fontComboBoxSubtitle.Width = nudSubtitlePos.Left + nudSubtitlePos.Width - fontComboBoxSubtitle.Left

        ' This is the right edge of the wider subtitle radio button. The path box spans from 3
        ' past it to 5 before the browse button, and the built-in combo reaches the browse
        ' button's right edge.
        Dim plugin_build_right As Integer = rbSubtitleBuildIn.Left + Math.Max(rbSubtitleBuildIn.Width, rbSubtitlePlugIn.Width)

        txtSubtitlePath.Left = plugin_build_right + 3
        txtSubtitlePath.Width = btnBrowseSubtitle.Left - plugin_build_right - 5


        cbSubtitleBuildIn.Left = plugin_build_right + 3
        cbSubtitleBuildIn.Width = btnBrowseSubtitle.Left + btnBrowseSubtitle.Width - plugin_build_right - 3

        Me.cbKeepAspect.Text = Lang.veKeepAspect

        btnCancel.Text = Lang.btnCancel
        btnOK.Text = Lang.btnOK

        Lang.Layout.Align2RightWindow(Me, btnCancel, btnOK, Nothing, Nothing, Nothing)


    End Sub

#End Region

#Region "option button"

    ''' <summary>
    ''' Handles all four menu controls. The typed For Each converts every child of PanelLeftMenu, so
    ''' any child that is not a ctl_options_menu would raise InvalidCastException. The sender is
    ''' selected, and the other menus are cleared.
    ''' </summary>
    Private Sub Ctl_options_menu_OptionsMenuClick(ByVal sender As ctl_options_menu) Handles Ctl_options_menu_Trim.OptionsMenuClick, Ctl_options_menu_Crop.OptionsMenuClick, Ctl_options_menu_Effect.OptionsMenuClick, Ctl_options_menu_Subtitle.OptionsMenuClick
        For Each control As ctl_options_menu In PanelLeftMenu.Controls
            If sender IsNot control Then
                control.Selected = False
            End If
        Next
        sender.Selected = True
        ' Tabs are Trim 0, Crop 1, Effect 2 and Subtitle 3. The recorded LastMenuNav is later used
        ' directly as a tab index in Load.
        If sender Is Ctl_options_menu_Trim Then
            TabControlActions.SelectedIndex = 0
            li.LastMenuNav = LastMenu.Trim
        End If
        If sender Is Ctl_options_menu_Crop Then
            TabControlActions.SelectedIndex = 1
            li.LastMenuNav = LastMenu.Crop
        End If
        If sender Is Ctl_options_menu_Effect Then
            TabControlActions.SelectedIndex = 2
            li.LastMenuNav = LastMenu.Effect
        End If
        If sender Is Ctl_options_menu_Subtitle Then
            TabControlActions.SelectedIndex = 3
            li.LastMenuNav = LastMenu.Subtitle
        End If

    End Sub

#End Region

#Region "menu opacity transaction"

    ''' <summary>
    ''' The first timer tick stops the timer and makes the form fully opaque, one timer interval
    ''' after it is shown.
    ''' </summary>
    Private Sub Me_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Opacity_Action = OpacityAction.Loading
        TimerOpacity.Enabled = True
    End Sub

    Private Sub TimerOpacity_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerOpacity.Tick
        TimerOpacity.Enabled = False
        Me.Opacity = 1.0
    End Sub

    Private Sub Me_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Any exception here is swallowed, so the remaining steps are skipped but the form still
        ' closes.
        Try

            Opacity_Action = OpacityAction.Closing
            Me.StopPlay()
            ' Kills every running process named Var.MplayerName, not only the one this form
            ' started. A Kill that throws, for example when the process ends between the check and
            ' the call, is ignored.
            Dim ProcessList() As Process = Process.GetProcessesByName(Var.MplayerName)
            Dim i As Process
            For Each i In ProcessList
                If Not i.HasExited Then

                    Try
                        i.Kill()
                    Catch ex As Exception

                    End Try
                End If
            Next

            ' Called on the item itself, after playback has stopped and the player processes are
            ' gone.
            li.CheckSubtitleAfterVideoEdit()

            Tools.log(Mplayer.LogOutputData.ToString())

        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region "Edit Trim,crop,effect SubTitle"

    ''' <summary>
    ''' The seek bar and trim bar span 0.._duration seconds. The two pickers are DateTimePickers on
    ''' today's date, where the time of day is the offset into the media: MinDate is midnight and
    ''' MaxDate is midnight plus the formatted duration.
    ''' </summary>
    Private Sub InitTrim()
        Try
            With player_trackbar
                .Max = _duration
            End With

            With trimBar
                .TotalMaximum = _duration
                .RangeMaximum = _duration
            End With
            Dim minDateText As String = DateAndTime.Now.Date.Year & "-" & DateAndTime.Now.Date.Month & "-" & DateAndTime.Now.Day & " " & "00:00:00"
            Dim maxDateText As String = DateAndTime.Now.Date.Year & "-" & DateAndTime.Now.Date.Month & "-" & DateAndTime.Now.Day & " " & Tools.FormatTimeFromSecondsToHHMMSS(_duration)
            Dim trimStartText As String = DateAndTime.Now.Date.Year & "-" & DateAndTime.Now.Date.Month & "-" & DateAndTime.Now.Day & " " & Tools.FormatTimeFromSecondsToHHMMSS(_trim.StartTime)
            Dim trimEndText As String = DateAndTime.Now.Date.Year & "-" & DateAndTime.Now.Date.Month & "-" & DateAndTime.Now.Day & " " & Tools.FormatTimeFromSecondsToHHMMSS(_trim.EndTime)
            With Me.dtpTrimStartTime
                .MinDate = DateTime.Parse(minDateText)
                .MaxDate = DateTime.Parse(maxDateText)
                ' With trimming off, the pickers show the full range whatever start and end times
                ' are stored.
                If _trim.Enabled Then
                    .Value = CDate(trimStartText)
                Else
                    .Value = .MinDate
                End If
            End With
            With Me.dtpTrimEndTime
                .MinDate = DateTime.Parse(minDateText)
                .MaxDate = DateTime.Parse(maxDateText)
                If _trim.Enabled Then
                    .Value = CDate(trimEndText)
                Else
                    .Value = .MaxDate
                End If
            End With

            ' Writes the shown picker values back into the copy so its DateTime fields match the
            ' controls.
            _trim.StartTime_DateTimePicker = Me.dtpTrimStartTime.Value
            _trim.EndTime_DateTimePicker = Me.dtpTrimEndTime.Value

            cbTrim.Checked = _trim.Enabled
            panelTrimBar.Visible = cbTrim.Checked
            If _trim.Enabled Then
                trimBar.RangeMinimum = _trim.StartTime
                ' An end at or before the start means "to the end". For example, start 30 and end
                ' 0 with a duration of 120 give a range of 30..120.
                If _trim.EndTime <= _trim.StartTime Then
                    trimBar.RangeMaximum = _duration
                Else
                    trimBar.RangeMaximum = _trim.EndTime
                End If
            Else
                trimBar.RangeMinimum = 0
                trimBar.RangeMaximum = _duration
            End If
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Audio-only items get cropping unchecked and disabled. Otherwise the size fields and margins
    ''' may go up to the full frame, and the player control receives this form's _crop copy before
    ''' Init.
    ''' </summary>
    Private Sub InitCrop()
        Try
            If Not li.MediaFileType = Zenvitor.Mplayer.MediaFileType.AudioOnly Then
                cbCrop.Checked = _crop.Enabled
                Me.lblOrginalSize.Text = CStr(_video_width) + "x" + CStr(_video_height)

                nudCropAreaWidth.Maximum = _video_width
                nudCropAreaHeight.Maximum = _video_height
                nudLeftMargin.Maximum = _video_width
                nudTopMargin.Maximum = _video_height

                player.ShowCrop = _crop.Enabled
                player.cInfo = _crop
                player.Init()

                ' Assigning a NumericUpDown value outside its Minimum..Maximum throws
                ' ArgumentOutOfRangeException. A stored crop larger than the frame is therefore
                ' logged, and the remaining fields keep their previous values. With cropping off,
                ' a 1280x720 frame shows 1280, 720, 0 and 0.
                If _crop.Enabled Then
                    Me.nudCropAreaWidth.Value = _crop.Width
                    Me.nudCropAreaHeight.Value = _crop.Height
                    Me.nudLeftMargin.Value = _crop.Left
                    Me.nudTopMargin.Value = _crop.Top
                Else
                    Me.nudCropAreaWidth.Value = _video_width
                    Me.nudCropAreaHeight.Value = _video_height

                    Me.nudLeftMargin.Value = 0
                    Me.nudTopMargin.Value = 0
                End If
            Else
                cbCrop.Checked = False
                cbCrop.Enabled = False
            End If

        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Stored values are loaded only when effects are enabled; otherwise the controls keep their
    ''' designer values. An out-of-range track bar value throws, is logged, and skips the remaining
    ''' assignments.
    ''' </summary>
    Private Sub InitEffect()
        Try
            If Not li.MediaFileType = Zenvitor.Mplayer.MediaFileType.AudioOnly Then
                cbEffect.Checked = _effect.Enabled
                If _effect.Enabled Then
                    ' The numeric fields are copied from the track bars, so both show the same
                    ' value.
                    TrackBarbrightness.Value = _effect.Brightness
                    TrackBarcontrast.Value = _effect.Contrast
                    TrackBarsaturation.Value = _effect.Saturation
                    nudbrightness.Value = TrackBarbrightness.Value
                    nudcontrast.Value = TrackBarcontrast.Value
                    nudsaturation.Value = TrackBarsaturation.Value
                    Me.nudAudioDelay.Value = _effect.AudioDelay
                End If
            Else
                cbEffect.Checked = False
                cbEffect.Enabled = False
            End If
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' The font list is cached in Config.AllFonts on first use and reused by later dialogs. Each
    ''' entry's text before the first '#' is shown. The index i matches the combo index because
    ''' items are added in the same order, and the entry equal to _subtitle.FontName is selected.
    ''' </summary>
    Private Sub InitSubtitls()
        Try
            Me.fontComboBoxSubtitle.BeginUpdate()
            Me.fontComboBoxSubtitle.Items.Clear()
            If Config.AllFonts Is Nothing Then
                Config.AllFonts = New ArrayList
                Config.AllFonts = Tools.GetFonts()
            End If

            For i As Integer = 0 To Config.AllFonts.Count - 1
                Dim fname As String = Config.AllFonts(i).ToString()

                Dim sArr() As String = fname.Split(New Char() {"#"c})
                fname = sArr(0)

                Me.fontComboBoxSubtitle.Items.Add(fname)
                If fname = _subtitle.FontName Then
                    Me.fontComboBoxSubtitle.SelectedIndex = i
                End If
            Next
            Me.fontComboBoxSubtitle.EndUpdate()
            ' If no font matched, the combo text is empty and the first font is selected instead.
            If Me.fontComboBoxSubtitle.Text = "" And Me.fontComboBoxSubtitle.Items.Count > 0 Then
                Me.fontComboBoxSubtitle.SelectedIndex = 0
            End If

            GetSystemCodePage_And_SetDefaultSubtitleCodePage()
            If Not li.MediaFileType = Zenvitor.Mplayer.MediaFileType.AudioOnly Then
                cbSubtitle.Checked = _subtitle.Enabled
                ' Each embedded text stream is listed as "kind id, name, codec", where the name is
                ' the title or else the language. For example, id "0", empty title, language
                ' "English" and codec "ASS" give "0, English, ASS". With no name at all, the entry
                ' is just "kind id, codec".
                If MI.TextCount > 0 Then
                    Me.cbSubtitleBuildIn.Items.Clear()
                    For i As Integer = 0 To MI.TextCount - 1
                        Dim text_title As String = MI.Text(i).Title
                        Dim text_format As String = MI.Text(i).Codec
                        Dim text_streamtype As String = MI.Text(i).StreamKindID
                        Dim text_languageString As String = MI.Text(i).LanguageString
                        Dim showName As String = text_title
                        If showName = "" Then
                            showName = text_languageString
                        End If

                        Dim displayText As String = String.Format("{0}, {1}, {2}", text_streamtype, showName, text_format)
                        If showName = "" Then
                            displayText = String.Format("{0}, {1}", text_streamtype, text_format)

                        End If

                        Me.cbSubtitleBuildIn.Items.Add(displayText)
                    Next
                    If _subtitle.Enabled Then
                        ' SubtitleID is used directly as the list index, so it must be below
                        ' TextCount or the assignment throws and is logged.
                        If _subtitle.UseSubtitleID Then
                            cbSubtitleBuildIn.SelectedIndex = _subtitle.SubtitleID
                            rbSubtitleBuildIn.Enabled = True
                            rbSubtitleBuildIn.Checked = True
                        Else
                            cbSubtitleBuildIn.SelectedIndex = 0
                            rbSubtitlePlugIn.Enabled = True
                            rbSubtitlePlugIn.Checked = True
                            txtSubtitlePath.Text = _subtitle.SubtitleFile
                        End If
                    Else
                        rbSubtitleBuildIn.Enabled = True
                        rbSubtitleBuildIn.Checked = True
                        Me.cbSubtitleBuildIn.SelectedIndex = 0
                    End If
                Else
                    rbSubtitleBuildIn.Enabled = False
                    rbSubtitleBuildIn.Checked = False
                    cbSubtitleBuildIn.Enabled = False

                    rbSubtitlePlugIn.Enabled = True
                    rbSubtitlePlugIn.Checked = True
                    txtSubtitlePath.Enabled = True
                    btnBrowseSubtitle.Enabled = True
                    If _subtitle.Enabled Then
                        rbSubtitlePlugIn.Enabled = True
                        rbSubtitlePlugIn.Checked = True
                        txtSubtitlePath.Text = _subtitle.SubtitleFile
                    End If
                End If

                ' Delay, size and position are loaded even when subtitles are disabled.
                nudSubtitleDelay.Value = _subtitle.Delay
                nudSubtitleSize.Value = _subtitle.Size
                nudSubtitlePos.Value = _subtitle.Pos
            Else
                cbSubtitle.Checked = False
                cbSubtitle.Enabled = False
            End If

        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try

    End Sub

#End Region

#Region "Audio"

    ''' <summary>
    ''' The volume button and slider are usable only when the audio copy's Enable is set.
    ''' </summary>
    Private Sub InitAudio()
        Try
            With _audio
                If Not .Enable Then
                    btnVolume.Enabled = False
                    TrackBarVolume.Enabled = False
                Else
                    btnVolume.Enabled = True
                    TrackBarVolume.Enabled = True
                End If

            End With

        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub


#End Region

#Region "Form Load and"

    ''' <summary>
    ''' init is True while the Init routines fill the controls and is cleared only at the end of a
    ''' successful load. Playback starts after the Init routines, so its arguments come from the
    ''' copies as loaded.
    ''' </summary>
    Private Sub frmEdit_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Me.Icon = My.Resources.logo
            llShowLogs.Visible = False

            ChangeLanguageText()
            player.MediaInfo = MI
            Mplayer = player.Mplayer
            Me.cbKeepAspect.Checked = True
            init = True
            InitTrim()
            InitCrop()
            InitEffect()
            InitSubtitls()
            InitAudio()

            With Mplayer
                .CreatMplayerArguments(MI, _effect, _subtitle, _audio, _crop, False, 100)
                .Play()
                ' Playback starts first, and the subtitle is then closed when subtitles are off.
                If Not _subtitle.Enabled Then
                    .CloseSubtitle()
                End If
                btnStartPlay.Image = My.Resources.pauseplay1

            End With


            Select Case li.LastMenuNav
                Case LastMenu.Trim
                    Ctl_options_menu_Trim.Selected = True
                Case LastMenu.Crop
                    Ctl_options_menu_Crop.Selected = True
                Case LastMenu.Effect
                    Ctl_options_menu_Effect.Selected = True
                Case LastMenu.Subtitle
                    Ctl_options_menu_Subtitle.Selected = True
            End Select
            ' Relies on each LastMenu value equalling the index of its tab.
            Me.TabControlActions.SelectedIndex = li.LastMenuNav
            ' Each settings panel is enabled only while its check box is checked.
            Me.PanelTrim.Enabled = cbTrim.Checked
            Me.PanelCrop.Enabled = cbCrop.Checked
            player.ShowCrop = cbCrop.Checked
            Me.PanelEffect.Enabled = cbEffect.Checked
            Me.PanelSubtitle.Enabled = cbSubtitle.Checked

            Me.Refresh()
            init = False
            Me.MaximizedBounds = Screen.PrimaryScreen.WorkingArea
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Restarts only when an external subtitle path is set or a built-in stream is chosen. It
    ''' stops, then starts from the Stopped state, seeks back to the seek-bar position, reapplies
    ''' the slider volume and reselects the built-in stream.
    ''' </summary>
    Private Sub RestartPlay()
        Try
            If Mplayer IsNot Nothing Then
                If _subtitle.SubtitleFile <> "" Or rbSubtitleBuildIn.Checked Then
                    Mplayer.CreatMplayerArguments(MI, _effect, _subtitle, _audio, _crop, False, 100)

                    StopPlay()
                    StartPlay()
                    Mplayer.SetSeek(player_trackbar.Value, player_trackbar.Max, False)
                    ' Called with Nothing arguments because the scroll handler reads only the
                    ' slider and the player.
                    TrackBarVolume_Scroll(Nothing, Nothing)
                    If rbSubtitleBuildIn.Checked Then
                        Mplayer.SetSubtitleID(cbSubtitleBuildIn.SelectedIndex)
                    End If
                End If
            End If
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Keep-aspect is applied to the player, and the crop overlay is then reset.
    ''' </summary>
    Private Sub cbKeepAspect_CheckedChanged(ByVal sender As CheckBox, ByVal e As System.EventArgs) Handles cbKeepAspect.CheckedChanged
        player.KeepAspect = Me.cbKeepAspect.Checked
        player.ResetCrop(True)
    End Sub

#End Region

#Region "Play And Stop player"

    ''' <summary>
    ''' Mirrors the played time on the label and seek bar. A time of 0 while stopped is taken as the
    ''' end of playback, so Stop is disabled and Play re-enabled.
    ''' </summary>
    Private Sub player_ShowPlayedTime(ByVal sender As ctl_player, ByVal time_sec As Integer, ByVal time_str As String) Handles player.ShowPlayedTime
        Try
            If Mplayer IsNot Nothing Then
                Me.lblPlayedTime.Text = time_str
                Me.player_trackbar.Value = time_sec
                If time_sec = 0 And Mplayer.PlayStatus = Mplayer.MediaStatus.Stopped Then
                    btnStopPlay.Enabled = False
                    btnStartPlay.Enabled = True
                    btnStartPlay.Image = My.Resources.play_1
                    player_trackbar.Enabled = False
                End If
            End If

        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Needs Mplayer already set, since it is used without a Nothing check.
    ''' </summary>
    Private Sub StopPlay()
        Mplayer.Stop()
        btnStartPlay.Image = My.Resources.play_1
        player_trackbar.Enabled = False
    End Sub

    ''' <summary>
    ''' Works as a play/pause toggle: Pause resumes from Paused and pauses from Playing. From
    ''' Stopped, the arguments are rebuilt from the current copies before Play. In every state, the
    ''' seek bar and Stop button are enabled afterwards.
    ''' </summary>
    Private Sub StartPlay()
        Try
            Select Case Mplayer.PlayStatus
                Case Mplayer.MediaStatus.Paused
                    Mplayer.Pause()
                    btnStartPlay.Image = My.Resources.pauseplay1
                Case Mplayer.MediaStatus.Playing
                    Mplayer.Pause()
                    btnStartPlay.Image = My.Resources.play_1
                Case Mplayer.MediaStatus.Stopped
                    Mplayer.CreatMplayerArguments(MI, _effect, _subtitle, _audio, _crop, False, 100)
                    Mplayer.Play()
                    btnStartPlay.Image = My.Resources.pauseplay1
            End Select
            player_trackbar.Enabled = True
            btnStopPlay.Enabled = True
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Seeks to the seek bar's current position, passing the bar's maximum, and only while playback
    ''' is not stopped.
    ''' </summary>
    Private Sub TrimBar1_ValueChanged(ByVal value As Integer)
        Try
            If Mplayer IsNot Nothing Then
                If Mplayer.PlayStatus <> Mplayer.MediaStatus.Stopped Then
                    Mplayer.SetSeek(player_trackbar.Value, player_trackbar.Max, False)
                End If
            End If

        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    Private Sub btnStopPlay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStopPlay.Click
        StopPlay()
    End Sub

    Private Sub btnPlay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStartPlay.Click
        StartPlay()
    End Sub

#End Region

#Region "ProgressBarVolume"

    ''' <summary>
    ''' Toggles mute in the player and flips the local flag, then shows the pressed image that
    ''' matches the new state.
    ''' </summary>
    Private Sub btnVolume_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnVolume.MouseDown
        If Mplayer IsNot Nothing Then
            Mplayer.SetMute()

            hasVolume = Not hasVolume
            If Not hasVolume Then
                btnVolume.Image = My.Resources.volume_no_down
            Else
                btnVolume.Image = My.Resources.volume_down
            End If
        End If
    End Sub

    ''' <summary>
    ''' The hover image follows the local mute flag.
    ''' </summary>
    Private Sub btnVolume_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVolume.MouseEnter
        If Not hasVolume Then
            btnVolume.Image = My.Resources.volume_no_enter
        Else
            btnVolume.Image = My.Resources.volume_enter
        End If
    End Sub

    Private Sub btnVolume_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVolume.MouseLeave
        If Not hasVolume Then
            btnVolume.Image = My.Resources.volume_no
        Else
            btnVolume.Image = My.Resources.volume_normal
        End If
    End Sub

    ''' <summary>
    ''' The slider value is scaled by 10, so a slider at 7 sets volume 70. The icon here follows the
    ''' player's own isMute flag rather than hasVolume.
    ''' </summary>
    Private Sub TrackBarVolume_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBarVolume.Scroll
        Try
            If Mplayer IsNot Nothing Then
                Mplayer.SetVolume(TrackBarVolume.Value * 10)

                If Mplayer.isMute Then
                    btnVolume.Image = My.Resources.volume_no
                Else
                    btnVolume.Image = My.Resources.volume_normal
                End If
            End If
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

#End Region


End Class
