''' <summary>
''' The recording's control bar: elapsed time, pause/resume and stop. It acts on ScreenRecording
''' and follows its events; it closes when the recording stops.
''' </summary>
Public Class frmControlBar

    Private Sub ChangeLanguageText()
        Me.Text = App.Name
        Me.p.Text = App.Name
        Me.Icon = My.Resources.logo
        btnStop.Text = Lang.mainStop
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

    Private Sub frmControlBar_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        RemoveHandler Lang.LanguageChanged, AddressOf ChangeLanguageText
        RemoveHandler ScreenRecording.eventRecording, AddressOf ShowStatus
        RemoveHandler ScreenRecording.eventPaused, AddressOf ShowStatus
        RemoveHandler ScreenRecording.eventStopped, AddressOf Close
    End Sub

End Class
