''' <summary>
''' The program's texts (English). Placeholders such as [#AppName#] or [#NewLine#] are replaced by the callers.
''' </summary>
Public Class Lang

    ''' <summary>Raised when the texts change; the forms then set their captions again.</summary>
    Public Shared Event LanguageChanged()

#Region "Buttons"
    ''' <summary>
    ''' Align2RightWindow measures button captions like these, so a longer text makes a button that
    ''' is not AutoSize wider instead of cutting the text off.
    ''' </summary>
    Public Shared ReadOnly Property btnOK As String = "OK"
    Public Shared ReadOnly Property btnCancel As String = "Cancel"
    Public Shared ReadOnly Property btnClose As String = "Close"
    Public Shared ReadOnly Property btnAdd As String = "Add"
    Public Shared ReadOnly Property btnClear As String = "Clear"
    Public Shared ReadOnly Property btnReset As String = "Reset"
    Public Shared ReadOnly Property btnStart As String = "Start"
    Public Shared ReadOnly Property btnVideoEdit As String = "Video Edit"
    Public Shared ReadOnly Property btnOpenFolder As String = "Open folder"
    Public Shared ReadOnly Property btnPlaySection As String = "Play section"
    Public Shared ReadOnly Property btnCopyToClipboard As String = "Copy to clipboard"
    ''' <summary>
    ''' The shortest caption here, so Align2RightWindow gives it MinButtonWidth rather than a width
    ''' from its text.
    ''' </summary>
    Public Shared ReadOnly Property btnBrowse As String = "..."
    Public Shared ReadOnly Property btnOpen As String = "Open"
    Public Shared ReadOnly Property btnPlay As String = "Play"
    Public Shared ReadOnly Property btnRename As String = "Rename"
    Public Shared ReadOnly Property btnRemove As String = "Remove"
    Public Shared ReadOnly Property btnDelete As String = "Delete"
    Public Shared ReadOnly Property btnConvert As String = "Convert"
#End Region

#Region "Common"
    Public Shared ReadOnly Property commDelay As String = "Delay"
    Public Shared ReadOnly Property commSeconds As String = "seconds"
    Public Shared ReadOnly Property commDontShowAgain As String = "Don't show this again."
    Public Shared ReadOnly Property commDuration As String = "Duration"
    Public Shared ReadOnly Property commFinished As String = "Finished"
    Public Shared ReadOnly Property commWidth As String = "Width"
    Public Shared ReadOnly Property commHeight As String = "Height"
    Public Shared ReadOnly Property commSize As String = "Size"
    ''' <summary>
    ''' The doubled quotes are VB's escape for a literal quote mark, so the font name put in for
    ''' [#FontName#] appears in quotes in the message.
    ''' </summary>
    Public Shared ReadOnly Property commInvalidFontName As String = "The font ""[#FontName#]"" is not installed or cannot be used. Please choose another font."
    Public Shared ReadOnly Property commLoading As String = "Loading"
    Public Shared ReadOnly Property commPaused As String = "Paused"
    Public Shared ReadOnly Property commSaveAs As String = "Save as..."
    Public Shared ReadOnly Property commCopiedToClipboard As String = "Copied to clipboard."
    Public Shared ReadOnly Property commFileInformation As String = "File information"
    Public Shared ReadOnly Property commFileName As String = "File name"
    Public Shared ReadOnly Property commReady As String = "Ready"
    Public Shared ReadOnly Property commChooseFolder As String = "Choose the output folder"
#End Region

#Region "Converter"
    ''' <summary>
    ''' [#Count#] stands for a number of tasks, and the wording "task(s)" lets one text serve both
    ''' one task and many.
    ''' </summary>
    Public Shared ReadOnly Property convertFinishedTips As String = "[#Count#] task(s) has been finished."
    Public Shared ReadOnly Property convertGettingStarted As String = "Getting Started"
    ''' <summary>
    ''' The bracketed names in this step and in steps 2 and 4 match the captions btnAdd,
    ''' btnVideoEdit and btnStart.
    ''' </summary>
    Public Shared ReadOnly Property convertGettingStarted1 As String = "Click [#Add#] button to add videos."
    Public Shared ReadOnly Property convertGettingStarted2 As String = "Click [#Video Edit#] button to edit video"
    Public Shared ReadOnly Property convertGettingStarted3 As String = "Select output profile"
    Public Shared ReadOnly Property convertGettingStarted4 As String = "Click [#Start#] button to start convert"
    Public Shared ReadOnly Property convertSupportedSubtitleFiles As String = "Supported subtitle files"
    Public Shared ReadOnly Property convertSupportedMediaFiles As String = "Supported media files"
    Public Shared ReadOnly Property convertOutputProfile As String = "Output profile"
    Public Shared ReadOnly Property convertStatus As String = "Status"
    Public Shared ReadOnly Property convertWaiting As String = "Waiting"
    Public Shared ReadOnly Property convertConverting As String = "Converting"
    Public Shared ReadOnly Property convertFailed As String = "Failed"
#End Region

#Region "Video edit"
    Public Shared ReadOnly Property veTrim As String = "Trim"
    Public Shared ReadOnly Property veCrop As String = "Crop"
    Public Shared ReadOnly Property veEffect As String = "Effect"
    Public Shared ReadOnly Property veSubtitle As String = "Subtitles"
    Public Shared ReadOnly Property veEnableTrim As String = "Enable Trim"
    Public Shared ReadOnly Property veEnableCrop As String = "Enable Crop"
    Public Shared ReadOnly Property veEnableEffect As String = "Enable Effect"
    Public Shared ReadOnly Property veEnableSubtitle As String = "Enable Subtitle"
    Public Shared ReadOnly Property veStartTime As String = "Set start time"
    Public Shared ReadOnly Property veEndTime As String = "Set end time"
    Public Shared ReadOnly Property veOriginalSize As String = "Original Size"
    Public Shared ReadOnly Property veCropAreaSize As String = "Crop Area Size"
    Public Shared ReadOnly Property vePositionCropArea As String = "Position of Crop Area"
    Public Shared ReadOnly Property veLeftMargin As String = "Left Margin"
    Public Shared ReadOnly Property veTopMargin As String = "Top Margin"
    Public Shared ReadOnly Property veContrast As String = "Contrast"
    Public Shared ReadOnly Property veBrightness As String = "Brightness"
    Public Shared ReadOnly Property veSaturation As String = "Saturation"
    ''' <summary>
    ''' [#NewLine#] splits the tip over two lines. ListItem passes the delay value unchanged to the
    ''' encoder's -delay argument when effects are switched on.
    ''' </summary>
    Public Shared ReadOnly Property veDelayTips As String = "Negative values delay the audio,[#NewLine#]and positive values delay the video."
    Public Shared ReadOnly Property vePlugIn As String = "Plug-in"
    Public Shared ReadOnly Property veBuildIn As String = "Build-in"
    Public Shared ReadOnly Property veFont As String = "Font"
    Public Shared ReadOnly Property veEncoding As String = "Subtitle encoding"
    Public Shared ReadOnly Property vePosition As String = "Position"
    Public Shared ReadOnly Property veKeepAspect As String = "Keep aspect when playing"
#End Region

#Region "Editor"
    Public Shared ReadOnly Property editorText As String = "Text"
    Public Shared ReadOnly Property editorImage As String = "Image"
    Public Shared ReadOnly Property editorUndo As String = "Undo"
    Public Shared ReadOnly Property editorDraw As String = "Draw"
#End Region

#Region "Player"
    Public Shared ReadOnly Property PlayerShortcutKyes As String = "Shortcut Keys"
    Public Shared ReadOnly Property PlayerHalfSize As String = "Half size"
    Public Shared ReadOnly Property PlayerNormalfSize As String = "Normal size"
    Public Shared ReadOnly Property PlayerDoubleSize As String = "Double size"
    Public Shared ReadOnly Property PlayerForwards As String = "Forwards"
    Public Shared ReadOnly Property PlayerBackwards As String = "Backwards"
    Public Shared ReadOnly Property PlayerVolumeDown As String = "Volume down"
    Public Shared ReadOnly Property PlayerVolumeUp As String = "Volume up"
    Public Shared ReadOnly Property PlayerMute As String = "Mute"
    Public Shared ReadOnly Property PlayerPlayPause As String = "Play/Pause"
    Public Shared ReadOnly Property PlayerFullScreen As String = "Full screen"
#End Region

#Region "Recording"
    ''' <summary>
    ''' [#NewLine#] puts the selection instructions and the handle instructions on separate lines,
    ''' and recordTipsFullscreen below is split the same way.
    ''' </summary>
    Public Shared ReadOnly Property recordHowtoTips As String = "Drag the mouse to select a region, or click to select the window under the cursor.[#NewLine#]Drag the handles to resize it, double click inside it to accept, right click to cancel."
    Public Shared ReadOnly Property recordTipsFullscreen As String = "No space to display recording toolbar. It will be hidden.[#NewLine#]You can still use hotkeys or tray icon menu commands to pause or stop recording."
    Public Shared ReadOnly Property webcamNotFound As String = "No webcam was found."
    Public Shared ReadOnly Property recordTipsWebcam As String = "The webcam window is inside the recording region. You can move and resize it, and right click it for more options."
    ''' <summary>
    ''' The bracketed key names in these three hotkey tips use the same [#...#] placeholder form as
    ''' the other texts.
    ''' </summary>
    Public Shared ReadOnly Property recordTipsHotkey_Pause As String = "[#F10#]: pause recording."
    Public Shared ReadOnly Property recordTipsHotkey_Stop As String = "[#F7#]: stop recording."
    Public Shared ReadOnly Property recordTipsHotkey_ShowControlBar As String = "[#F11#]: show or hide the drawing tools."
    Public Shared ReadOnly Property scheduleSelectRegion As String = "Select region"
    Public Shared ReadOnly Property regTrialVersion As String = "Trial version"
    Public Shared ReadOnly Property upDetectedNewVersion As String = "A new version of [#AppName#] has been detected.[#NewLine#]Please download and install it to get the latest features and fixes."
#End Region

#Region "Main window"
    Public Shared ReadOnly Property mainRecord As String = "Record"
    ''' <summary>
    ''' The trailing "..." here and on mainOpenFolder, mainFileInformation, mainAddToConvert and
    ''' mainCheckUpdates is the only difference between some of these menu texts and the button
    ''' captions, such as btnOpenFolder.
    ''' </summary>
    Public Shared ReadOnly Property mainRecordRegion As String = "Region..."
    Public Shared ReadOnly Property mainRecordFullScreen As String = "Full Screen"
    Public Shared ReadOnly Property mainRecordAroundMouse As String = "Around mouse"
    Public Shared ReadOnly Property mainRecordWebcam As String = "Web cam"
    Public Shared ReadOnly Property mainRecordOnlyAudio As String = "Only audio (MP3)"
    Public Shared ReadOnly Property mainScreenshot As String = "Screenshot"
    Public Shared ReadOnly Property mainCaptureCursor As String = "Capture Cursor"
    Public Shared ReadOnly Property mainHideMeWhenScreenshot As String = "Hide me when screenshot"
    Public Shared ReadOnly Property mainConverter As String = "Converter"
    Public Shared ReadOnly Property mainAudio As String = "Audio"
    Public Shared ReadOnly Property mainNoneAudio As String = "None"
    Public Shared ReadOnly Property mainSystemSound As String = "System Sound"
    Public Shared ReadOnly Property mainDeviceSound As String = "Device Sound"
    Public Shared ReadOnly Property mainBothSound As String = "Both System Sound and Device Sound"
    ''' <summary>
    ''' The text already ends in its colon.
    ''' </summary>
    Public Shared ReadOnly Property mainOutput As String = "Output:"
    Public Shared ReadOnly Property mainDeleteConfirm As String = "Delete the selected files from the disk?"
    Public Shared ReadOnly Property mainFileNotExist As String = "The file does not exist."
    Public Shared ReadOnly Property mainLatestVersion As String = "You are using the latest version of [#AppName#]."
    Public Shared ReadOnly Property mainPause As String = "Pause"
    Public Shared ReadOnly Property mainResume As String = "Resume"
    Public Shared ReadOnly Property mainStop As String = "Stop"
    Public Shared ReadOnly Property mainShowRecordingToolbar As String = "Show Recording Toolbar"
    Public Shared ReadOnly Property mainOpenMainWindow As String = "Open [#AppName#]"
    Public Shared ReadOnly Property mainExit As String = "Exit"
    Public Shared ReadOnly Property mainSelectAll As String = "Select all"
    Public Shared ReadOnly Property mainOpenFolder As String = "Open folder..."
    Public Shared ReadOnly Property mainFileInformation As String = "File information..."
    Public Shared ReadOnly Property mainAddToConvert As String = "Add to convert..."
    Public Shared ReadOnly Property mainCheckUpdates As String = "Check for updates..."
#End Region

    ''' <summary>
    ''' Moves controls after their texts changed.
    ''' </summary>
    Public Class Layout

        ''' <summary>
        ''' Space in pixels between neighbouring buttons in Align2RightWindow. Row does not use it
        ''' and has its own gaps of 4 and 12.
        ''' </summary>
        Private Const ButtonGap As Integer = 6
        ''' <summary>
        ''' The smallest width a button can get, so short captions such as btnOK keep a standard
        ''' width. For example, a 20-pixel text needs 36 pixels, so the button gets 75.
        ''' </summary>
        Private Const MinButtonWidth As Integer = 75

        ''' <summary>
        ''' Fits each button to its text and lines them up from the right: the first button keeps its
        ''' right edge (the window's margin), the next ones go to its left. Nothing entries are skipped.
        ''' </summary>
        Public Shared Sub Align2RightWindow(ByVal form As Form, ByVal ParamArray buttons() As Control)
            ' Any exception is logged and not rethrown. Buttons handled before the failure keep
            ' their new size and place, and the later ones stay as they were.
            Try
                ' -1 means no anchor yet. The first button that is not Nothing sets it, so Nothing
                ' entries at the start of the list change nothing.
                Dim right As Integer = -1
                For Each btn As Control In buttons
                    If btn Is Nothing Then Continue For
                    ' AutoSize buttons size themselves, so they are only moved, never resized.
                    If Not btn.AutoSize Then
                        ' The measured text gets 16 pixels of room added. With a 50-pixel text, 66
                        ' pixels are needed, and MinButtonWidth raises that to 75.
                        Dim needed As Integer = TextRenderer.MeasureText(btn.Text, btn.Font).Width + 16
                        Dim b As ButtonBase = TryCast(btn, ButtonBase)
                        ' A button with a picture also needs the picture's width plus a 4-pixel
                        ' gap. A 40-pixel text with a 16-pixel image needs 40+16+16+4 = 76, which
                        ' is above the minimum.
                        If b IsNot Nothing AndAlso b.Image IsNot Nothing Then needed += b.Image.Width + 4
                        btn.Width = Math.Max(MinButtonWidth, needed)
                    End If
                    ' The anchor is the first button's right edge as it was before the call, taken
                    ' after that button has been resized.
                    If right < 0 Then
                        right = btn.Right
                        ' The anchor is clamped to the form's client width only when the button
                        ' sits directly on the form. A button inside a panel uses the panel's
                        ' coordinates, so the form's width would not apply to it.
                        If btn.Parent Is form AndAlso form IsNot Nothing AndAlso right > form.ClientSize.Width Then right = form.ClientSize.Width
                    End If
                    ' Only Left changes and Top is kept. If the first button's right edge is 500
                    ' and its width is 75, its Left becomes 425 and the next right edge is 419. A
                    ' 90-wide second button then goes at 329, and the next right edge is 323.
                    btn.Left = right - btn.Width
                    right = btn.Left - ButtonGap
                Next
            Catch ex As Exception
                log(ex.ToString)
            End Try
        End Sub

        ''' <summary>
        ''' Lays out a row of controls from the first one's left edge: labels take the width of their
        ''' text, a label's own control follows it closely and the next pair follows after a wider gap.
        ''' Nothing entries are skipped.
        ''' </summary>
        Public Shared Sub Row(ByVal ParamArray controls() As Control)
            ' As in Align2RightWindow, an exception is logged and the controls already placed stay
            ' where they were put.
            Try
                ' -1 means the first control that is not Nothing keeps its Left and anchors the
                ' row.
                Dim x As Integer = -1
                For Each ctl As Control In controls
                    If ctl Is Nothing Then Continue For
                    Dim lbl As Label = TryCast(ctl, Label)
                    ' An AutoSize label is set to its preferred width so that its Right edge
                    ' matches the new text. A label that is not AutoSize keeps its width.
                    If lbl IsNot Nothing AndAlso lbl.AutoSize Then lbl.Width = lbl.PreferredWidth
                    ' Only Left is set, so the controls must already share a Top for the result to
                    ' look like a row.
                    If x >= 0 Then ctl.Left = x
                    ' The gap is 4 after a label and 12 after any other control. A label at 10
                    ' that is 40 wide ends at 50, so the next control goes at 54. A 100-wide box
                    ' placed there ends at 154, so the next pair starts at 166.
                    x = ctl.Right + If(lbl IsNot Nothing, 4, 12)
                Next
            Catch ex As Exception
                log(ex.ToString)
            End Try
        End Sub

    End Class

End Class
