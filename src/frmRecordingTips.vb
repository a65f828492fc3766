''' <summary>
''' Shows recording tips whose text, visible labels, height and start position depend on the tip
''' type passed to the constructor. Hotkey lines are filled from the configured keys and hidden when
''' hotkeys are disabled. The constructor lays out the content and wires the Load and OK handlers;
''' Load then sets the localized captions and plays a sound, and OK reports the don't-show-again
''' choice to the caller through DialogResult.
''' </summary>
Public Class frmRecordingTips
    ''' <summary>
    ''' Win32 class style bit that gives the window a drop shadow when OR-ed into CreateParams.
    ''' </summary>
    Private Const CS_DROPSHADOW = &H20000
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim result = MyBase.CreateParams
            ' OR keeps every base class style and adds only the shadow bit.
            result.ClassStyle = result.ClassStyle Or CS_DROPSHADOW
            Return result
        End Get
    End Property

    Private Sub ChangeLanguageText()
        Me.Text = App.Name
        Me.p.Text = Me.Text
        Me.Icon = My.Resources.logo
        btnOK.Text = Lang.btnOK
        cbDontShow.Text = Lang.commDontShowAgain
    End Sub


    Public Sub New(ByVal type As ScreenRecording.recordingTipsType)
        InitializeComponent()

        Try

            ' Placeholder tokens in the localized strings are replaced with the user's configured
            ' hotkeys; if a token is absent, the text stays unchanged.
            lblPauseHotkey.Text = Lang.recordTipsHotkey_Pause.Replace("[#F10#]", Config.hotkeyRecordingPause)
            lblStopHotkey.Text = Lang.recordTipsHotkey_Stop.Replace("[#F7#]", Config.hotkeyRecordingStop)
            lblShowControlbar.Text = Lang.recordTipsHotkey_ShowControlBar.Replace("[#F11#]", Config.hotkeyEditToggle)
            lblPauseHotkey.Visible = Config.hotkeyEnabled
            lblStopHotkey.Visible = Config.hotkeyEnabled
            lblShowControlbar.Visible = Config.hotkeyEnabled

            Select Case type

                Case ScreenRecording.recordingTipsType.fullscreenOnly
                    lblContent.Text = Lang.recordTipsFullscreen.Replace("[#NewLine#]", vbCrLf)
                    lblContent.Visible = True
                    Me.StartPosition = FormStartPosition.CenterScreen
                    If Config.hotkeyEnabled Then
                        Me.Height = 225
                    Else
                        Me.Height = 180
                    End If


                Case ScreenRecording.recordingTipsType.webcam
                    lblContent.Text = Lang.recordTipsWebcam
                    lblContent.Visible = True
                    Me.StartPosition = FormStartPosition.CenterParent
                    ' Webcam tips hide the control-bar hotkey line even when hotkeys are enabled,
                    ' overriding the setting above.
                    lblShowControlbar.Visible = False
                    Me.Height = 220

                Case ScreenRecording.recordingTipsType.hotKey
                    lblContent.Visible = False

                    ' With lblContent hidden, the hotkey labels move to fixed 20-pixel steps from
                    ' the top so they fit the shorter 150-pixel form.
                    lblPauseHotkey.Top = 20
                    lblStopHotkey.Top = 40
                    lblShowControlbar.Top = 60
                    Me.Height = 150
                    Me.StartPosition = FormStartPosition.CenterScreen

            End Select



            ' These handlers are attached only when the layout code above finishes without
            ' throwing.
            AddHandler Me.Load, AddressOf frmRecordingTips_Load
            AddHandler btnOK.Click, AddressOf btnOK_Click


        Catch ex As Exception
            Tools.log(ex.ToString)
        End Try
    End Sub
    Private Sub frmRecordingTips_Load(ByVal s As Object, ByVal e As EventArgs)
        ' Captions are applied at Load time, after the constructor's layout, and the window title
        ' is copied to p as well.
        Me.ChangeLanguageText()

        Tools.PlaySound.Question()
    End Sub
    Private Sub btnOK_Click(ByVal s As Object, ByVal e As EventArgs)
        ' Yes means the user asked not to see these tips again and No means they did not; setting
        ' DialogResult closes the form when it is shown modally.
        If cbDontShow.Checked Then
            Me.DialogResult = Windows.Forms.DialogResult.Yes
        Else
            Me.DialogResult = Windows.Forms.DialogResult.No
        End If
    End Sub

End Class
