''' <summary>
''' The recording's control bar: elapsed time, pause/resume, stop and the drawing editor's toggle.
''' It acts on ScreenRecording and follows its events; it closes when the recording stops.
''' </summary>
Public Class frmControlBar

    Private Sub ChangeLanguageText()
        Me.Text = App.Name
        Me.p.Text = App.Name
        Me.Icon = My.Resources.logo
        btnStop.Text = Lang.mainStop
        btnWebcam.Text = Lang.mainRecordWebcam
        btnEdit.Text = Lang.editorDraw
        ShowStatus()
    End Sub

    Public Sub New()
        InitializeComponent()
        Try
            Me.Size = New Size(Var.ControlBarWidth, Var.ControlBarMinimizedHieght)
            ChangeLanguageText()
            AddHandler Lang.LanguageChanged, AddressOf ChangeLanguageText
            AddHandler ScreenRecording.eventRecording, AddressOf ShowStatus
            AddHandler ScreenRecording.eventPaused, AddressOf ShowStatus
            AddHandler ScreenRecording.eventStopped, AddressOf Close
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Places the bar under the recorded area, or above it when there is no room below; Nothing
    ''' fits (full screen) gives False and the bar stays where it is.
    ''' </summary>
    Public Function PlaceBeside(ByVal area As Rectangle) As Boolean
        Dim border As Integer = ScreenRecording.RegionBolderWidth
        Dim x As Integer = Math.Max(0, Math.Min(area.Left - border, Var.screenWidth - Me.Width))
        If area.Bottom + border + Me.Height <= Var.screenHeight Then
            Me.Location = New Point(x, area.Bottom + border)
        ElseIf area.Top - border - Me.Height >= 0 Then
            Me.Location = New Point(x, area.Top - border - Me.Height)
        Else
            Return False
        End If
        Return True
    End Function

    Private Sub ShowStatus()
        If ScreenRecording.Status = ScreenRecording.recordingStatus.Paused Then
            btnPause.Text = Lang.mainResume
            btnPause.Image = My.Resources.startRecording
        Else
            btnPause.Text = Lang.mainPause
            btnPause.Image = My.Resources.pauseRecording
        End If
        lblTime.Text = FormatTimeFromSecondsToHHMMSS(ScreenRecording.RecordedSeconds)
    End Sub

    Private Sub timerElapsed_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timerElapsed.Tick
        lblTime.Text = FormatTimeFromSecondsToHHMMSS(ScreenRecording.RecordedSeconds)
    End Sub

    Private Sub btnPause_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPause.Click
        ScreenRecording.PauseOrResumeRecording()
    End Sub

    Private Sub btnStop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnStop.Click
        ScreenRecording.StopRecording()
    End Sub

    Private _editor As editRecordRegion

    ''' <summary>
    ''' Opens the drawing editor over the recorded area, the bar growing to show the draw tools and
    ''' the colour selector; or closes it, the marks going with it and the bar shrinking again.
    ''' </summary>
    Public Sub toggleEditor()
        Try
            If _editor Is Nothing Then _editor = New editRecordRegion(ScreenRecording.CaptureRect, drawToolsRecord, colorSelector, Me)
            Dim open As Boolean = Not _editor.Visible
            drawToolsRecord.Visible = open
            colorSelector.Visible = open
            Dim bottom As Integer = Me.Bottom
            Me.Height = If(open, Var.ControlBarNormalHeight, Var.ControlBarMinimizedHieght)
            ' Above the area (or at the foot of the screen) the bar grows upward.
            If Me.Top < ScreenRecording.CaptureRect.Top OrElse Me.Bottom > Var.screenHeight Then Me.Top = bottom - Me.Height
            If open Then
                ' The editor takes its picture of the area before it shows.
                _editor.StartPaint()
                _editor.Show()
                Me.Show()
                Me.BringToFront()
                _editor.Focus()
            Else
                _editor.StopPaint()
                _editor.Hide()
            End If
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub

    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEdit.Click, drawToolsRecord.EventButtonExitClick
        toggleEditor()
    End Sub

    Private _webcamEdit As frmWebcamEdit

    ''' <summary>
    ''' The edit popup of a webcam recording: once set, the bar's Web cam button (in its caption)
    ''' shows the popup under the bar (beside it without room below), or hides it again.
    ''' </summary>
    Public Property webcamEdit As frmWebcamEdit
        Get
            Return _webcamEdit
        End Get
        Set(ByVal value As frmWebcamEdit)
            _webcamEdit = value
            btnWebcam.Visible = value IsNot Nothing
        End Set
    End Property

    Private Sub btnWebcam_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnWebcam.Click
        Try
            If _webcamEdit Is Nothing Then Exit Sub
            If _webcamEdit.Visible Then
                _webcamEdit.Hide()
                Exit Sub
            End If
            Dim w As Integer = _webcamEdit.Width
            Dim h As Integer = _webcamEdit.Height
            If Me.Bottom + h <= Var.screenHeight Then
                ' The popup's pointer (its top middle) points at the button.
                Dim button As Rectangle = btnWebcam.RectangleToScreen(btnWebcam.ClientRectangle)
                _webcamEdit.Location = New Point(Math.Max(0, Math.Min(button.Left + button.Width \ 2 - w \ 2, Var.screenWidth - w)), Me.Bottom)
            Else
                ' No room below: beside the bar (right, else left), kept on the screen.
                _webcamEdit.Location = New Point(If(Me.Right + w <= Var.screenWidth, Me.Right, Math.Max(0, Me.Left - w)), Math.Max(0, Math.Min(Me.Top, Var.screenHeight - h)))
            End If
            _webcamEdit.TopMost = True
            _webcamEdit.Show()
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub

    Private Sub frmControlBar_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        If _editor IsNot Nothing Then _editor.Dispose()
        RemoveHandler Lang.LanguageChanged, AddressOf ChangeLanguageText
        RemoveHandler ScreenRecording.eventRecording, AddressOf ShowStatus
        RemoveHandler ScreenRecording.eventPaused, AddressOf ShowStatus
        RemoveHandler ScreenRecording.eventStopped, AddressOf Close
    End Sub

End Class
