' Backs the edit-video dialog's Trim, Crop, Effect and Subtitle options, the preview transport
' buttons and the keyboard and wheel shortcuts. Each option handler copies control values into a
' working object (_trim, _crop, _effect or _subtitle) and, where it can, applies the change to the
' live Mplayer preview at once. Some changes, such as encoding, font or subtitle file, restart the
' preview with RestartPlay instead. The init flag keeps most handlers quiet while the form fills
' its controls, and isEffect_Trackbar_Scroll stops trackbar and numeric-box handlers from applying
' the same value twice. Only btnOK_Click writes the working objects back onto li.
Imports System.Xml

Partial Public Class frmEditVideo
    Inherits Form


#Region "Trim"

    ''' <summary>
    ''' Ignored while init is set, so filling the form does not toggle panels. One checkbox drives
    ''' the reset button, the time panel, the range bar's visibility and _trim.Enabled together,
    ''' which keeps them in step.
    ''' </summary>
    Private Sub cbTrim_CheckedChanged(sender As CheckBox, e As EventArgs) Handles cbTrim.CheckedChanged
        If init = False Then
            If Not _trim Is Nothing Then
                btnResetTrim.Enabled = cbTrim.Checked
                PanelTrim.Enabled = cbTrim.Checked
                panelTrimBar.Visible = cbTrim.Checked
                _trim.Enabled = cbTrim.Checked

            End If
        End If
    End Sub

    ''' <summary>
    ''' Setting the pickers raises dtpTrimTime_ValueChanged whenever the value differs, and that
    ''' handler rewrites _trim and the range bar. The assignments at the end then force the trim to
    ''' the whole clip, 0 to _duration seconds, whatever the pickers ended up holding.
    ''' </summary>
    Private Sub btnResetTrim_Click(sender As Object, e As EventArgs) Handles btnResetTrim.Click
        Me.dtpTrimStartTime.Value = _trim.StartTime_DateTimePicker
        Me.dtpTrimEndTime.Value = _trim.EndTime_DateTimePicker
        Me.lblTrimDuration.Text = Tools.FormatTimeFromSecondsToHHMMSS(_duration)

        _trim.StartTime = 0
        _trim.EndTime = _duration
    End Sub


    ''' <summary>
    ''' The Select toggles play or pause; a paused player matches neither case and is left as it is.
    ''' Either way the preview then jumps to the trim start, so the selection plays from its first
    ''' second.
    ''' </summary>
    Private Sub btnPlaySelection_Click(sender As Object, e As EventArgs) Handles btnPlaySelection.Click
        Try
            Select Case Mplayer.PlayStatus
                Case Zenvitor.Mplayer.MediaStatus.Stopped '如果是停止状态，立即播放
                    Mplayer.Play()
                    btnStartPlay.Image = My.Resources.pauseplay1
                Case Zenvitor.Mplayer.MediaStatus.Playing '如果正在播放，则暂停
                    Mplayer.Pause()
                    btnStartPlay.Image = My.Resources.pauseplay1
            End Select

            btnStopPlay.Enabled = True

            ' The trackbar takes the trim start as it is, and its Value and Max are then passed to
            ' SetSeek as the position and the scale.
            player_trackbar.Value = _trim.StartTime

            Mplayer.SetSeek(player_trackbar.Value, player_trackbar.Max, False)
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Both pickers share this handler. Only the time of day counts, so 00:01:30 gives 90 seconds
    ''' and the date part is ignored. The rule kept here is that start stays at least one second
    ''' before end.
    ''' </summary>
    Private Sub dtpTrimTime_ValueChanged(sender As Object, e As EventArgs) Handles dtpTrimStartTime.ValueChanged, dtpTrimEndTime.ValueChanged
        Try
            Dim toSeconds = dtpTrimEndTime.Value.Hour * 3600 + dtpTrimEndTime.Value.Minute * 60 + dtpTrimEndTime.Value.Second
            Dim fromSeconds = dtpTrimStartTime.Value.Hour * 3600 + dtpTrimStartTime.Value.Minute * 60 + dtpTrimStartTime.Value.Second

            ' Example: a start of 120 and an end of 90 makes start 89, and the start picker moves
            ' to 00:01:29. Setting the picker re-enters this handler, which sees a valid pair and
            ' stores it before this call carries on.
            If fromSeconds >= toSeconds Then
                fromSeconds = toSeconds - 1

                If fromSeconds < 0 Then
                    fromSeconds = 0
                End If

                Dim newTrimFromTime As Date
                Dim ts As String = FormatTimeFromSecondsToHHMMSS(fromSeconds)
                ' The formatted time must parse as a date before it is assigned. If it does not,
                ' the handler leaves early and _trim keeps its old range.
                If Date.TryParse(ts, newTrimFromTime) Then
                    dtpTrimStartTime.Value = Date.Parse(ts)
                Else
                    Exit Sub
                End If
            End If

            ' This can only fire when the end is 0. Example: end 0 and start 5 gives start -1,
            ' clamped to 0, and the end is then pushed to 1.
            If toSeconds <= fromSeconds Then
                toSeconds = fromSeconds + 1

                Dim newTrimEndTime As Date
                Dim ts As String = FormatTimeFromSecondsToHHMMSS(toSeconds)
                If Date.TryParse(ts, newTrimEndTime) Then
                    dtpTrimEndTime.Value = Date.Parse(ts)
                Else
                    Exit Sub
                End If
            End If

            ' Example: 30 to 90 seconds gives a length of 60, which the label shows through
            ' FormatTimeFromSecondsToHHMMSS.
            Dim length As Integer = toSeconds - fromSeconds

            _trim.StartTime = fromSeconds
            _trim.EndTime = toSeconds

            Me.lblTrimDuration.Text = Tools.FormatTimeFromSecondsToHHMMSS(length)

            ' Mirrors the typed times onto the range bar so the bar follows the pickers.
            trimBar.RangeMinimum = fromSeconds
            trimBar.RangeMaximum = toSeconds
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when the left or right handle is the active mark. It seeks the preview to
    ''' whichever edge moved, so the frame shown is the new start or end, and a paused player is
    ''' switched back to Playing.
    ''' </summary>
    Private Sub trimBar_RangeChanged(sender As Object, e As EventArgs) Handles trimBar.RangeChanged
        If Not trimBar.ActiveMarkDirection = ZenvitorRangeBar.ActiveMarkType.left AndAlso Not trimBar.ActiveMarkDirection = ZenvitorRangeBar.ActiveMarkType.right Then
            Return
        End If

        If Not Mplayer Is Nothing Then

            Select Case trimBar.ActiveMarkDirection
                Case ZenvitorRangeBar.ActiveMarkType.left
                    Mplayer.SetSeek(trimBar.RangeMinimum, trimBar.TotalMaximum, False)
                Case ZenvitorRangeBar.ActiveMarkType.right
                    Mplayer.SetSeek(trimBar.RangeMaximum, trimBar.TotalMaximum, False)
            End Select

            btnStartPlay.Image = My.Resources.pauseplay1

            If Mplayer.PlayStatus = Zenvitor.Mplayer.MediaStatus.Paused Then
                Mplayer.PlayStatus = Zenvitor.Mplayer.MediaStatus.Playing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Raised while a handle is dragged. It builds a "year-month-day time" string from today's date
    ''' and the range seconds and assigns it to each picker, relying on the implicit String-to-Date
    ''' conversion. The picker ValueChanged handler then writes the dragged range into _trim and the
    ''' duration label.
    ''' </summary>
    Private Sub trimBar_RangeChanging(sender As Object, e As EventArgs) Handles trimBar.RangeChanging
        Dim startPosition = trimBar.RangeMinimum
        Dim endPosition = trimBar.RangeMaximum

        Dim minValueTimeFormat = Now.Date.Year & "-" & Now.Date.Month & "-" & Now.Date.Day & " " & Tools.FormatTimeFromSecondsToHHMMSS(startPosition)
        Dim maxValueTimeFormat = Now.Date.Year & "-" & Now.Date.Month & "-" & Now.Date.Day & " " & Tools.FormatTimeFromSecondsToHHMMSS(endPosition)

        dtpTrimStartTime.Value = minValueTimeFormat
        dtpTrimEndTime.Value = maxValueTimeFormat
    End Sub


#End Region

#Region "Crop"

    ''' <summary>
    ''' Follows the same pattern as the trim checkbox. ShowCrop also switches the crop overlay on
    ''' the player control.
    ''' </summary>
    Private Sub cbCrop_CheckedChanged(sender As CheckBox, e As EventArgs) Handles cbCrop.CheckedChanged
        If init = False Then
            If Not _crop Is Nothing Then
                btnResetCrop.Enabled = cbCrop.Checked
                PanelCrop.Enabled = cbCrop.Checked
                player.ShowCrop = cbCrop.Checked

                _crop.Enabled = cbCrop.Checked
            End If
        End If
    End Sub

    ''' <summary>
    ''' The player control raises this with the crop rectangle drawn on the preview. It is kept as
    ''' _crop only when li is set, and its size and offsets are copied into the four numeric boxes.
    ''' Any failure is both shown to the user and logged.
    ''' </summary>
    Private Sub player_Crop(CropInfo As Zenvitor.CropInfo) Handles player.Crop
        Try
            If Not li Is Nothing Then
                _crop = CropInfo

                With CropInfo
                    nudCropAreaWidth.Value = .Width
                    nudCropAreaHeight.Value = .Height

                    nudLeftMargin.Value = .Left
                    nudTopMargin.Value = .Top
                End With
            End If
        Catch ex As Exception
            messageBox.showErrorMessagebox(ex.Message, Me, False)
            log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The reset itself is left to the player control.
    ''' </summary>
    Private Sub btnCropReset_Click(sender As Object, e As EventArgs) Handles btnResetCrop.Click
        player.ResetCrop(True)
    End Sub

#End Region

#Region "Effect"

    ''' <summary>
    ''' Same pattern as the trim and crop checkboxes, applied to the effect panel and
    ''' _effect.Enabled.
    ''' </summary>
    Private Sub cbEffect_CheckedChanged(sender As CheckBox, e As EventArgs) Handles cbEffect.CheckedChanged
        If init = False Then
            If Not _effect Is Nothing Then
                btnResetEffect.Enabled = cbEffect.Checked
                PanelEffect.Enabled = cbEffect.Checked

                _effect.Enabled = cbEffect.Checked
            End If
        End If

    End Sub

    ''' <summary>
    ''' The flag is raised around the numeric-box update, so nudcontrast_ValueChanged skips its own
    ''' apply step. The value then reaches _effect and the live preview once.
    ''' </summary>
    Private Sub TrackBarcontrast_Scroll(sender As Object, e As EventArgs) Handles TrackBarcontrast.Scroll
        If init Then Exit Sub

        isEffect_Trackbar_Scroll = True

        nudcontrast.Value = TrackBarcontrast.Value
        _effect.Contrast = TrackBarcontrast.Value
        Mplayer.SetImageContrast(TrackBarcontrast.Value)

        isEffect_Trackbar_Scroll = False
    End Sub

    ''' <summary>
    ''' Same flow as contrast, for brightness.
    ''' </summary>
    Private Sub TrackBarbrightness_Scroll(sender As Object, e As EventArgs) Handles TrackBarbrightness.Scroll
        If init Then Exit Sub
        isEffect_Trackbar_Scroll = True

        nudbrightness.Value = TrackBarbrightness.Value
        _effect.Brightness = TrackBarbrightness.Value
        Mplayer.SetImageBrightness(TrackBarbrightness.Value)

        isEffect_Trackbar_Scroll = False
    End Sub

    ''' <summary>
    ''' Same flow as contrast, for saturation.
    ''' </summary>
    Private Sub TrackBarsaturation_Scroll(sender As Object, e As EventArgs) Handles TrackBarsaturation.Scroll
        If init Then Exit Sub

        isEffect_Trackbar_Scroll = True

        nudsaturation.Value = TrackBarsaturation.Value
        _effect.Saturation = TrackBarsaturation.Value

        Mplayer.SetImageSaturation(TrackBarsaturation.Value)

        isEffect_Trackbar_Scroll = False
    End Sub

    ''' <summary>
    ''' Handles typed values. TrackBar.Scroll fires only on user movement, so setting
    ''' TrackBarcontrast.Value here does not call back into the scroll handler. The stored value is
    ''' read back from the trackbar after the assignment.
    ''' </summary>
    Private Sub nudcontrast_ValueChanged(sender As Object, e As EventArgs) Handles nudcontrast.ValueChanged
        If init Then Exit Sub

        If Not isEffect_Trackbar_Scroll Then
            TrackBarcontrast.Value = nudcontrast.Value
            _effect.Contrast = TrackBarcontrast.Value
            Mplayer.SetImageContrast(TrackBarcontrast.Value)
        End If
    End Sub

    ''' <summary>
    ''' Same flow as nudcontrast_ValueChanged, for brightness.
    ''' </summary>
    Private Sub nudbrightness_ValueChanged(sender As Object, e As EventArgs) Handles nudbrightness.ValueChanged
        If init Then Exit Sub

        If Not isEffect_Trackbar_Scroll Then
            TrackBarbrightness.Value = nudbrightness.Value
            _effect.Brightness = TrackBarbrightness.Value
            Mplayer.SetImageBrightness(TrackBarbrightness.Value)
        End If
    End Sub

    ''' <summary>
    ''' Same flow as nudcontrast_ValueChanged, for saturation.
    ''' </summary>
    Private Sub nudsaturation_ValueChanged(sender As Object, e As EventArgs) Handles nudsaturation.ValueChanged
        If init Then Exit Sub

        If Not isEffect_Trackbar_Scroll Then
            TrackBarsaturation.Value = nudsaturation.Value
            _effect.Saturation = TrackBarsaturation.Value
            Mplayer.SetImageSaturation(TrackBarsaturation.Value)
        End If
    End Sub

    ''' <summary>
    ''' Audio delay has no trackbar partner, so the box value goes straight to _effect and the
    ''' player.
    ''' </summary>
    Private Sub nudAudioDelay_ValueChanged(sender As Object, e As EventArgs) Handles nudAudioDelay.ValueChanged
        If init Then Exit Sub

        _effect.AudioDelay = nudAudioDelay.Value
        Mplayer.SetAudioDelay(nudAudioDelay.Value)
    End Sub

    ''' <summary>
    ''' Setting the trackbars raises no Scroll event. The zeros reach _effect and the preview
    ''' through the numeric boxes' ValueChanged handlers, which fire only for boxes whose value
    ''' actually changes.
    ''' </summary>
    Private Sub btnResetEffect_Click(sender As Object, e As EventArgs) Handles btnResetEffect.Click
        Me.TrackBarcontrast.Value = 0
        Me.TrackBarbrightness.Value = 0
        Me.TrackBarsaturation.Value = 0
        Me.nudsaturation.Value = 0
        Me.nudcontrast.Value = 0
        Me.nudbrightness.Value = 0
        Me.nudAudioDelay.Value = 0
    End Sub

#End Region

#Region "Subtitle"

    ''' <summary>
    ''' Loads the embedded code-page list from the /root/item nodes and fills cbCodePage with each
    ''' item's trimmed text. An empty SubtitleEncoding is first replaced by the configured default,
    ''' and that value is also kept in Config. Matching is by prefix, so a stored number also
    ''' matches longer entries that begin with the same digits, and the last match wins. With no
    ''' match, the list stays unselected after Clear.
    ''' </summary>
    Public Sub GetSystemCodePage_And_SetDefaultSubtitleCodePage()
        Try
            Dim doc As XmlDocument = New XmlDocument()
            Using stream As IO.Stream = Tools.GetResource("ANSI-Code-Page.xml")
                doc.Load(stream)
            End Using

            Dim nodes As XmlNodeList = doc.SelectNodes("/root/item")

            With cbCodePage
                ' BeginUpdate and EndUpdate stop the combo box redrawing once per added item.
                .BeginUpdate()
                .Items.Clear()
                Dim i As Integer = 0
                If Config.SubtitleEncoding = "" Then Config.SubtitleEncoding = Config.default_subtitle_codepage
                For Each it As XmlNode In nodes
                    Dim t As String = it.InnerText.Trim
                    .Items.Add(t)
                    If t.StartsWith(Config.SubtitleEncoding) Then .SelectedIndex = i

                    i += 1
                Next

                .EndUpdate()
            End With
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Only the digits that regGet pulls from the selected text are stored, in Config and in
    ''' _subtitle when li is set. The preview then restarts so it reloads subtitles with the new
    ''' encoding.
    ''' </summary>
    Private Sub cbCodePage_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbCodePage.SelectedIndexChanged
        Try
            If Not init Then
                Dim str As String

                str = Tools.Regex.regGet(cbCodePage.Text, "\d+")

                Config.SubtitleEncoding = str

                If Not li Is Nothing Then
                    _subtitle.Encoding = str
                End If


                RestartPlay()
            End If
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The built-in option is enabled only when MI reports at least one text stream. Opening or
    ''' closing subtitles on the preview still runs when _subtitle is Nothing.
    ''' </summary>
    Private Sub cbSubtitle_CheckedChanged(sender As CheckBox, e As EventArgs) Handles cbSubtitle.CheckedChanged
        If init = False Then
            If Not _subtitle Is Nothing Then
                PanelSubtitle.Enabled = cbSubtitle.Checked
                rbSubtitlePlugIn.Enabled = cbSubtitle.Checked
                rbSubtitleBuildIn.Enabled = MI.TextCount > 0

                If Not li Is Nothing Then
                    _subtitle.Enabled = cbSubtitle.Checked
                End If
            End If

            If Not Mplayer Is Nothing Then
                If cbSubtitle.Checked = True Then
                    Mplayer.OpenSubtitle()
                Else
                    Mplayer.CloseSubtitle()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Using disposes the dialog. A chosen .srt or .ass path becomes the subtitle file, and
    ''' UseSubtitleID is cleared so the external file is used instead of an embedded stream. The
    ''' preview then restarts so it loads that file.
    ''' </summary>
    Private Sub btnBrowseSubtitle_Click(sender As Object, e As EventArgs) Handles btnBrowseSubtitle.Click
        Try
            Using ofd As New OpenFileDialog()

            With ofd
                .Multiselect = False
                .Filter = Lang.convertSupportedSubtitleFiles + "(*.srt,*.ass)|*.srt;*.ass"

                If .ShowDialog() = Windows.Forms.DialogResult.OK Then

                    Dim file = .FileName

                    If Not li Is Nothing Then
                        _subtitle.SubtitleFile = file
                        _subtitle.UseSubtitleID = False
                    End If

                    txtSubtitlePath.Text = file

                    RestartPlay()
                End If

            End With
            End Using
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The live size change is sent only while the player process is still running; the value is
    ''' stored in _subtitle whenever li is set.
    ''' </summary>
    Private Sub nudSubtitleSize_ValueChanged(sender As Object, e As EventArgs) Handles nudSubtitleSize.ValueChanged
        If Not Mplayer Is Nothing Then
            If Mplayer.HasExited = False Then
                Mplayer.SubtitleSize(nudSubtitleSize.Value)
            End If

            If Not li Is Nothing Then
                _subtitle.Size = nudSubtitleSize.Value
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the size box, for subtitle delay.
    ''' </summary>
    Private Sub nudSubtitleDelay_ValueChanged(sender As Object, e As EventArgs) Handles nudSubtitleDelay.ValueChanged
        If Not Mplayer Is Nothing Then
            If Mplayer.HasExited = False Then
                Mplayer.SubtitleDelay(nudSubtitleDelay.Value)
            End If

            If Not li Is Nothing Then
                _subtitle.Delay = nudSubtitleDelay.Value
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike size and delay, a position change also restarts the preview when li is set.
    ''' </summary>
    Private Sub nudSubtitlePos_ValueChanged(sender As Object, e As EventArgs) Handles nudSubtitlePos.ValueChanged
        If Not Mplayer Is Nothing Then
            If Mplayer.HasExited = False Then
                Mplayer.SubtitlePosition(nudSubtitlePos.Value)
                If Not li Is Nothing Then
                    RestartPlay()
                End If
            End If

            _subtitle.Pos = nudSubtitlePos.Value
        End If
    End Sub

    ''' <summary>
    ''' The combo index is passed unchanged as the subtitle ID, so the list order must match the
    ''' player's stream numbering; entry 0 means ID 0.
    ''' </summary>
    Private Sub cbSubtitleBuildIn_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbSubtitleBuildIn.SelectedIndexChanged
        Try
            If Not init Then
                If Not Mplayer Is Nothing Then
                    With cbSubtitleBuildIn
                        Mplayer.SetSubtitleID(.SelectedIndex)

                        If Not li Is Nothing Then
                            _subtitle.UseSubtitleID = True
                            _subtitle.SubtitleID = .SelectedIndex
                        End If
                    End With
                End If
            End If
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Enables the path box and browse button only for an external subtitle file, and clears
    ''' UseSubtitleID each time this button's state changes.
    ''' </summary>
    Private Sub rbSubtitlePlugIn_CheckedChanged(sender As Object, e As EventArgs) Handles rbSubtitlePlugIn.CheckedChanged
        Try
            txtSubtitlePath.Enabled = rbSubtitlePlugIn.Checked
            btnBrowseSubtitle.Enabled = rbSubtitlePlugIn.Checked


            If Not li Is Nothing Then
                _subtitle.UseSubtitleID = False
            End If
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Enables the embedded-track list, and sets UseSubtitleID each time this button's state
    ''' changes.
    ''' </summary>
    Private Sub rbSubtitleBuildIn_CheckedChanged(sender As Object, e As EventArgs) Handles rbSubtitleBuildIn.CheckedChanged
        cbSubtitleBuildIn.Enabled = rbSubtitleBuildIn.Checked

        If Not li Is Nothing Then
            _subtitle.UseSubtitleID = True
        End If
    End Sub

    ''' <summary>
    ''' Each Config.AllFonts entry is "name#path", for example "Foo#fonts\foo.ttf", which splits
    ''' into "Foo" and "fonts\foo.ttf". The first entry whose name equals the chosen text sets the
    ''' font name and path in _subtitle and Config, then restarts the preview and returns. With no
    ''' match, an error is shown only when subtitles are enabled.
    ''' </summary>
    Private Sub fontComboBoxSubtitle_SelectedIndexChanged(sender As Object, e As EventArgs) Handles fontComboBoxSubtitle.SelectedIndexChanged
        Try
            If Not init Then
                Dim fontName As String = fontComboBoxSubtitle.Text.Trim

                If Not Config.AllFonts Is Nothing Then
                    For Each item As String In Config.AllFonts
                        Dim s2 = item.Split("#")
                        Dim iName = s2(0)
                        Dim iPath = s2(1)
                        If fontName = iName Then
                            If Not li Is Nothing Then
                                _subtitle.FontName = iName
                            End If

                            If Not li Is Nothing Then
                                _subtitle.FontPath = iPath
                            End If

                            Config.SubtitleFontFile = iPath
                            Config.SubtitleFontName = iName
                            RestartPlay()
                            Exit Sub
                        End If
                    Next
                End If

                If Not li Is Nothing Then
                    If _subtitle.Enabled Then
                        messageBox.showErrorMessagebox(Lang.commInvalidFontName.Replace("[#FontName#]", fontName), Me, False)
                    End If
                End If
            End If
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub

    Private Sub llShowLogs_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llShowLogs.LinkClicked

    End Sub

#End Region

#Region "OK/Cancel"

    ''' <summary>
    ''' Crop.Enabled is copied from the checkbox here because player_Crop can replace _crop with a
    ''' fresh CropInfo. The working objects are then assigned onto li, and the OK result tells the
    ''' caller to read them.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        _crop.Enabled = cbCrop.Checked

        With li
            .Trim = _trim
            .Crop = _crop
            .Effect = _effect
            .Subtitle = _subtitle
            .Audio = _audio
        End With

        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' li's properties are not reassigned, so the edits kept in the working objects are not handed
    ''' back.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

#End Region

    ''' <summary>
    ''' Opens a code-page help page; any failure to open it is ignored.
    ''' </summary>
    Private Sub llCodePageHelp_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llCodePageHelp.LinkClicked
        Try
            Open("http://msdn.microsoft.com/en-us/library/dd317756.aspx")
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' A paused player shows the pause-play images and any other state the play images; 3 is the
    ''' pressed variant, 2 the hover one and 1 the normal one.
    ''' </summary>
    Private Sub btnPlay_MouseDown(sender As Object, e As MouseEventArgs) Handles btnStartPlay.MouseDown
        Select Case Mplayer.PlayStatus
            Case Zenvitor.Mplayer.MediaStatus.Stopped, Zenvitor.Mplayer.MediaStatus.Playing
                btnStartPlay.Image = My.Resources.play_3
            Case Zenvitor.Mplayer.MediaStatus.Paused
                btnStartPlay.Image = My.Resources.pauseplay3
        End Select
    End Sub

    Private Sub btnPlay_MouseEnter(sender As Object, e As EventArgs) Handles btnStartPlay.MouseEnter
        Select Case Mplayer.PlayStatus
            Case Zenvitor.Mplayer.MediaStatus.Paused
                btnStartPlay.Image = My.Resources.pauseplay2
            Case Zenvitor.Mplayer.MediaStatus.Stopped, Zenvitor.Mplayer.MediaStatus.Playing
                btnStartPlay.Image = My.Resources.play_2
        End Select
    End Sub

    Private Sub btnPlay_MouseLeave(sender As Object, e As EventArgs) Handles btnStartPlay.MouseLeave
        Select Case Mplayer.PlayStatus
            Case Zenvitor.Mplayer.MediaStatus.Paused
                btnStartPlay.Image = My.Resources.pauseplay1
            Case Zenvitor.Mplayer.MediaStatus.Stopped, Zenvitor.Mplayer.MediaStatus.Playing
                btnStartPlay.Image = My.Resources.play_1
        End Select
    End Sub

    ''' <summary>
    ''' The stop button uses the same numbering, and MouseUp and MouseLeave both restore the normal
    ''' image.
    ''' </summary>
    Private Sub btnStop_MouseDown(sender As Object, e As MouseEventArgs) Handles btnStopPlay.MouseDown
        btnStopPlay.Image = My.Resources.stopplay3
    End Sub

    Private Sub btnStop_MouseEnter(sender As Object, e As EventArgs) Handles btnStopPlay.MouseEnter
        btnStopPlay.Image = My.Resources.stopplay2
    End Sub

    Private Sub btnStop_MouseLeave(sender As Object, e As EventArgs) Handles btnStopPlay.MouseLeave
        btnStopPlay.Image = My.Resources.stopplay1
    End Sub

    Private Sub btnStop_MouseUp(sender As Object, e As MouseEventArgs) Handles btnStopPlay.MouseUp
        btnStopPlay.Image = My.Resources.stopplay1
    End Sub

    ''' <summary>
    ''' Scrubbing seeks to the trackbar position on its own scale and resumes a paused player.
    ''' </summary>
    Private Sub player_trackbar_Scroll(sender As Object, e As EventArgs) Handles player_trackbar.Scroll
        If Not Mplayer Is Nothing Then
            Mplayer.SetSeek(player_trackbar.Value, player_trackbar.Max, False)
            btnStartPlay.Image = My.Resources.pauseplay1
            If Mplayer.PlayStatus = Zenvitor.Mplayer.MediaStatus.Paused Then
                Mplayer.PlayStatus = Zenvitor.Mplayer.MediaStatus.Playing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does the same as btnBrowseSubtitle_Click but has no Handles clause, so it runs only when
    ''' wired or called elsewhere.
    ''' </summary>
    Private Sub btnBrowseSubtitle_MyClick(sender As Object, e As EventArgs)
        Try
            Using ofd As New OpenFileDialog()

            With ofd
                .Multiselect = False
                .Filter = Lang.convertSupportedSubtitleFiles + "(*.srt,*.ass)|*.srt;*.ass"

                If .ShowDialog() = Windows.Forms.DialogResult.OK Then

                    Dim file = .FileName

                    If Not li Is Nothing Then
                        _subtitle.SubtitleFile = file
                        _subtitle.UseSubtitleID = False
                    End If

                    txtSubtitlePath.Text = file

                    RestartPlay()
                End If

            End With
            End Using
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs before the focused control sees the key. Up and Down step the volume by one within 0 to
    ''' myVolume.Maximum and call the scroll handler directly, because setting Value raises no
    ''' Scroll. keyData carries modifier bits, so Shift+M or Ctrl+Up match no case. Returning True
    ''' consumes the key; other keys return False without calling the base method. On an exception
    ''' the key is also consumed.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        Try
            bHandled = False
            Select Case keyData
                Case Keys.Up
                    If TrackBarVolume.Value < myVolume.Maximum Then TrackBarVolume.Value += 1 : TrackBarVolume_Scroll(Nothing, Nothing)
                    bHandled = True


                Case Keys.Down
                    If TrackBarVolume.Value > 0 Then TrackBarVolume.Value -= 1 : TrackBarVolume_Scroll(Nothing, Nothing)
                    bHandled = True

                Case Keys.Escape
                    Me.Close()
                    bHandled = True

                Case Keys.M
                    btnVolume_MouseDown(Nothing, Nothing)
                    bHandled = True

                Case Keys.Space
                    StartPlay()
                    bHandled = True

            End Select

            Return bHandled

        Catch ex As Exception
            log(ex.ToString)
            Return True
        End Try
    End Function


    ''' <summary>
    ''' Each wheel notch changes the volume one step, whatever the size of Delta. A Delta of zero
    ''' falls into the lowering branch.
    ''' </summary>
    Private Sub frmEditVideo_MouseWheel(sender As Object, e1 As MouseEventArgs) Handles MyBase.MouseWheel


        If e1.Delta > 0 Then

            If TrackBarVolume.Value < myVolume.Maximum Then TrackBarVolume.Value += 1 : TrackBarVolume_Scroll(Nothing, Nothing)

        Else

            If TrackBarVolume.Value > 0 Then TrackBarVolume.Value -= 1 : TrackBarVolume_Scroll(Nothing, Nothing)

        End If
    End Sub

End Class
