Imports System.IO
Imports System.Collections.Specialized
Imports MediaInfoWrapper

Partial Public Class frmMain

#Region "Start"
    Public Sub New()
        InitializeComponent()
        Try
            Me.Icon = My.Resources.logo
            TrayIcon.Icon = My.Resources.logo
            TrayIcon.Text = App.Name
            llVersionInfo.Text = "v" & App.Version
            ChangeLanguageText()
            AddHandler Lang.LanguageChanged, AddressOf ChangeLanguageText
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub

    Private Sub ChangeLanguageText()
        p.Text = App.Name
        Me.Text = App.Name
        toolRecord.Text = Lang.mainRecord
        toolRegion.Text = Lang.mainRecordRegion
        toolFullScreen.Text = Lang.mainRecordFullScreen
        toolAroundMouse.Text = Lang.mainRecordAroundMouse
        toolWebcam.Text = Lang.mainRecordWebcam
        toolOnlyAudio.Text = Lang.mainRecordOnlyAudio
        toolScreenshot.Text = Lang.mainScreenshot
        toolCaptureCursor.Text = Lang.mainCaptureCursor
        toolHideMeWhenScreenshot.Text = Lang.mainHideMeWhenScreenshot
        toolConverter.Text = Lang.mainConverter
        toolAudio.Text = Lang.mainAudio
        toolNoneAudio.Text = Lang.mainNoneAudio
        toolSystemSound.Text = Lang.mainSystemSound
        toolDeviceSound.Text = Lang.mainDeviceSound
        toolBothSystemSoundAndDeviceSound.Text = Lang.mainBothSound
        toolUpdates.Text = Lang.mainCheckUpdates
        lblOutput.Text = Lang.mainOutput
        btnOpen.Text = Lang.btnOpen
        btnPlay.Text = Lang.btnPlay
        btnRename.Text = Lang.btnRename
        btnRemove.Text = Lang.btnRemove
        btnDelete.Text = Lang.btnDelete
        btnConvert.Text = Lang.btnConvert
        columnFileName.Text = Lang.commFileName
        columnSize.Text = Lang.commSize
        columnDuration.Text = Lang.commDuration
        lblReadyInfo.Text = Lang.commReady
        menuPause.Text = Lang.mainPause
        menuStop.Text = Lang.mainStop
        menuShowRecordingToolbar.Text = Lang.mainShowRecordingToolbar
        menuOpenMainWindow.Text = Lang.mainOpenMainWindow.Replace("[#AppName#]", App.Name)
        menuExit.Text = Lang.mainExit
        menuSelectAll.Text = Lang.mainSelectAll
        menuOpenFolder.Text = Lang.mainOpenFolder
        menuFileInformation.Text = Lang.mainFileInformation
        menuConvert.Text = Lang.mainAddToConvert
    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Try
            txtOuput.Text = Config.outputFolder
            LoadRecordingList()
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Recordings list"
    ''' <summary>
    ''' Shows the kept list; files that no longer exist are dropped from it.
    ''' </summary>
    Private Sub LoadRecordingList()
        Dim kept As New StringCollection
        lvRecodList.BeginUpdate()
        lvRecodList.Items.Clear()
        For Each file As String In Config.recordingList
            If IO.File.Exists(file) AndAlso Not kept.Contains(file) Then
                kept.Add(file)
                lvRecodList.Items.Add(CreateListItem(file))
            End If
        Next
        lvRecodList.EndUpdate()
        Config.recordingList = kept
    End Sub

    ''' <summary>
    ''' Puts a recorded file on the list (first) and keeps it there.
    ''' </summary>
    Public Sub AddRecording(ByVal file As String)
        Try
            If Not IO.File.Exists(file) Then Exit Sub
            Dim list As StringCollection = Config.recordingList
            If list.Contains(file) Then Exit Sub
            list.Insert(0, file)
            Config.recordingList = list
            lvRecodList.Items.Insert(0, CreateListItem(file))
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub

    Private Function CreateListItem(ByVal file As String) As ListViewItem
        Dim item As New ListViewItem(Path.GetFileName(file))
        item.Tag = file
        item.ToolTipText = file
        item.SubItems.Add(FormatFileSize(New FileInfo(file).Length))
        Dim duration As String = ""
        Try
            Dim mi As New MediaInfo(file)
            duration = FormatTimeFromSecondsToHHMMSS(Val(mi.General(0).PlayTime) / 1000)
        Catch ex As Exception
            log(ex.ToString)
        End Try
        item.SubItems.Add(duration)
        Return item
    End Function

    ''' <summary>
    ''' 1536 gives "1.5 KB"; bytes below 1 KB are shown as they are.
    ''' </summary>
    Public Shared Function FormatFileSize(ByVal bytes As Long) As String
        Dim units() As String = {"B", "KB", "MB", "GB"}
        Dim size As Double = bytes
        Dim i As Integer = 0
        While size >= 1024 AndAlso i < units.Length - 1
            size /= 1024
            i += 1
        End While
        Return If(i = 0, bytes & " B", size.ToString("0.0") & " " & units(i))
    End Function
#End Region

#Region "Output folder"
    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowse.Click
        Using dlg As New FolderBrowserDialog
            dlg.Description = Lang.commChooseFolder
            dlg.SelectedPath = Config.outputFolder
            If dlg.ShowDialog(Me) = DialogResult.OK Then
                Config.outputFolder = dlg.SelectedPath
                txtOuput.Text = Config.outputFolder
            End If
        End Using
    End Sub

    Private Sub btnOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOpen.Click
        Try
            Directory.CreateDirectory(Config.outputFolder)
            Tools.Open(Config.outputFolder)
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Screenshot"
    Private Sub ScreenshotOptions_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        toolCaptureCursor.Checked = Config.screenshotIncludeMouse
        toolHideMeWhenScreenshot.Checked = Config.screenshotHideMe
    End Sub

    Private Sub toolCaptureCursor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles toolCaptureCursor.Click
        Config.screenshotIncludeMouse = Not Config.screenshotIncludeMouse
        toolCaptureCursor.Checked = Config.screenshotIncludeMouse
    End Sub

    Private Sub toolHideMeWhenScreenshot_Click(ByVal sender As Object, ByVal e As EventArgs) Handles toolHideMeWhenScreenshot.Click
        Config.screenshotHideMe = Not Config.screenshotHideMe
        toolHideMeWhenScreenshot.Checked = Config.screenshotHideMe
    End Sub

    ''' <summary>
    ''' Opens the area picker over a capture of the desktop; with "Hide me when screenshot" the
    ''' main window is out of the way while the desktop is captured and comes back afterwards.
    ''' </summary>
    Private Sub toolScreenshot_ButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles toolScreenshot.ButtonClick
        Dim hidden As Boolean = Config.screenshotHideMe AndAlso Me.Visible
        Try
            If hidden Then
                Me.Hide()
                ' Lets the desktop repaint where the window was before it is captured.
                Application.DoEvents()
                Threading.Thread.Sleep(300)
            End If
            screenCapture = New selectScreenshotRegion()
            screenCapture.ShowDialog()
            ' Image is set once the picture was taken (double click, accept or save); a double
            ' click leaves it to this caller.
            If screenCapture.Image IsNot Nothing Then SetClipboardImage(screenCapture.Image)
        Catch ex As Exception
            log(ex.ToString)
        Finally
            If screenCapture IsNot Nothing Then screenCapture.Dispose()
            screenCapture = Nothing
            If hidden Then Me.Show()
        End Try
    End Sub
#End Region

#Region "Recording"
    Private _regionBox As frmRegionBox
    Private _webcam As frmOverlayWebcam
    Private _webcamEdit As frmWebcamEdit
    Private _controlBar As frmControlBar
    Private _closed As Boolean

    Private Const WM_HOTKEY As Integer = &H312
    Private Const MOD_ALT As UInteger = 1
    Private Const MOD_CONTROL As UInteger = 2
    Private Const MOD_SHIFT As UInteger = 4
    Private Const HotkeyPause As UInteger = 1
    Private Const HotkeyStop As UInteger = 2
    Private Const HotkeyEditToggle As UInteger = 3

    <Runtime.InteropServices.DllImport("user32.dll")> _
    Private Shared Function RegisterHotKey(ByVal hWnd As IntPtr, ByVal id As Integer, ByVal fsModifiers As UInteger, ByVal vk As UInteger) As Boolean
    End Function

    <Runtime.InteropServices.DllImport("user32.dll")> _
    Private Shared Function UnregisterHotKey(ByVal hWnd As IntPtr, ByVal id As Integer) As Boolean
    End Function

    Private Sub RecordingOptions_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ShowAudioSource()
    End Sub

    Private Sub toolRegion_Click(ByVal sender As Object, ByVal e As EventArgs) Handles toolRecord.ButtonClick, toolRegion.Click
        RecordSelectedArea(ScreenRecording.recordingType.region)
    End Sub

    Private Sub toolWebcam_Click(ByVal sender As Object, ByVal e As EventArgs) Handles toolWebcam.Click
        RecordSelectedArea(ScreenRecording.recordingType.webcam)
    End Sub

    Private Sub toolAroundMouse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles toolAroundMouse.Click
        RecordSelectedArea(ScreenRecording.recordingType.aroundMouse)
    End Sub

    Private Sub toolFullScreen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles toolFullScreen.Click
        If ScreenRecording.Status <> ScreenRecording.recordingStatus.Stopped Then Exit Sub
        If Config.tipsFullscreenShow AndAlso Not ShowRecordingTips(ScreenRecording.recordingTipsType.fullscreenOnly) Then Exit Sub
        HideMainWindow()
        StartScreenRecording(ScreenRecording.recordingType.fullScreen, New Rectangle(0, 0, Var.screenWidth, Var.screenHeight))
    End Sub

    ''' <summary>
    ''' Lets the user pick an area with selectRecordRegion and records it (for aroundMouse: an area
    ''' of its size that follows the pointer).
    ''' </summary>
    Private Sub RecordSelectedArea(ByVal type As ScreenRecording.recordingType)
        If ScreenRecording.Status <> ScreenRecording.recordingStatus.Stopped Then Exit Sub
        Try
            HideMainWindow()
            selectRecordRegion = New selectRecordRegion()
            Dim accepted As Boolean = (selectRecordRegion.ShowDialog() = DialogResult.OK)
            Dim area As Rectangle = selectRecordRegion.SelectedImageRect
            selectRecordRegion.Dispose()
            selectRecordRegion = Nothing
            If accepted AndAlso area.Width > 0 AndAlso area.Height > 0 Then
                StartScreenRecording(type, area)
            Else
                ShowMainWindow()
            End If
        Catch ex As Exception
            log(ex.ToString)
            ShowMainWindow()
        End Try
    End Sub

    ''' <summary>
    ''' Shows the notice; True when the user goes on. "Don't show this again" turns it off.
    ''' </summary>
    Private Function ShowRecordingTips(ByVal type As ScreenRecording.recordingTipsType) As Boolean
        Using tips As New frmRecordingTips(type)
            Dim result As DialogResult = tips.ShowDialog()
            If result = DialogResult.Yes Then
                Select Case type
                    Case ScreenRecording.recordingTipsType.fullscreenOnly : Config.tipsFullscreenShow = False
                    Case ScreenRecording.recordingTipsType.webcam : Config.tipsWebcamShow = False
                    Case Else : Config.tipsHotkeyShow = False
                End Select
            End If
            Return result = DialogResult.Yes OrElse result = DialogResult.No
        End Using
    End Function

    ''' <summary>
    ''' Starts the recording with the main window hidden: the region box frames the area, the
    ''' hotkeys are registered and the control bar sits beside the area (or in a corner).
    ''' </summary>
    Private Sub StartScreenRecording(ByVal type As ScreenRecording.recordingType, ByVal area As Rectangle)
        Try
            ' The webcam notice tells the hotkeys too, so it stands for the hotkey notice.
            If type = ScreenRecording.recordingType.webcam AndAlso Config.tipsWebcamShow Then
                If Not ShowRecordingTips(ScreenRecording.recordingTipsType.webcam) Then
                    ShowMainWindow()
                    Exit Sub
                End If
            ElseIf type <> ScreenRecording.recordingType.fullScreen AndAlso Config.hotkeyEnabled AndAlso Config.tipsHotkeyShow Then
                If Not ShowRecordingTips(ScreenRecording.recordingTipsType.hotKey) Then
                    ShowMainWindow()
                    Exit Sub
                End If
            End If
            AddHandler ScreenRecording.eventStopped, AddressOf ScreenRecordingStopped
            If Not ScreenRecording.StartRecording(type, area, ScreenRecording.getAutoName(type, True)) Then
                RemoveHandler ScreenRecording.eventStopped, AddressOf ScreenRecordingStopped
                ShowMainWindow()
                Exit Sub
            End If
            _regionBox = New frmRegionBox(ScreenRecording.CaptureRect, ScreenRecording.OutputFile)
            ' The box places itself on Load (Mono would centre it after Load).
            _regionBox.StartPosition = FormStartPosition.Manual
            _regionBox.Show()
            ShapeRegionBox()
            ' A box resized by its grips is shaped again.
            AddHandler _regionBox.SizeChanged, AddressOf ShapeRegionBox
            AddHandler ScreenRecording.eventPaused, AddressOf ShapeRegionBox
            AddHandler ScreenRecording.eventRecording, AddressOf ShapeRegionBox
            RegisterHotkeys()
            _controlBar = New frmControlBar()
            If _controlBar.PlaceBeside(ScreenRecording.CaptureRect) Then
                _controlBar.Show()
            Else
                ' No room beside the area: the bar waits in the corner for the tray menu, and
                ' shows there when no hotkey could be registered either.
                _controlBar.Location = New Point(Var.screenWidth - _controlBar.Width, Var.screenHeight - _controlBar.Height)
                If _allHotkeys.Count = 0 Then _controlBar.Show()
            End If
            If type = ScreenRecording.recordingType.webcam Then StartWebcam()
            timerRecording.Enabled = (type = ScreenRecording.recordingType.aroundMouse)
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub

    ''' <summary>The recording ended: its file joins the list and the main window comes back.</summary>
    Private Sub ScreenRecordingStopped()
        RemoveHandler ScreenRecording.eventStopped, AddressOf ScreenRecordingStopped
        timerRecording.Enabled = False
        UnregisterHotkeys()
        If _regionBox IsNot Nothing Then
            ' The box closes itself on this event; later recordings' events must not reach it.
            RemoveHandler ScreenRecording.eventPaused, AddressOf _regionBox.PauseRecording
            RemoveHandler ScreenRecording.eventRecording, AddressOf _regionBox.ResumeRecording
            RemoveHandler ScreenRecording.eventStopped, AddressOf _regionBox.Close
            RemoveHandler ScreenRecording.eventPaused, AddressOf ShapeRegionBox
            RemoveHandler ScreenRecording.eventRecording, AddressOf ShapeRegionBox
            _regionBox = Nothing
        End If
        _controlBar = Nothing
        StopWebcam()
        ' Shown first: Mono drops the list's header when a row is added while it is hidden.
        If Not _closed Then ShowMainWindow()
        AddRecording(ScreenRecording.OutputFile)
    End Sub

    ''' <summary>
    ''' A webcam recording: the webcam window in the recorded area, and its edit popup behind the
    ''' control bar's Web cam button; what the popup holds goes onto the webcam picture.
    ''' </summary>
    Private Sub StartWebcam()
        Try
            _webcamEdit = New frmWebcamEdit()
            _controlBar.webcamEdit = _webcamEdit
            _webcam = New frmOverlayWebcam(ScreenRecording.CaptureRect)
            _webcam.webcamEdit = _webcamEdit
            _webcam.Show()
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub

    ''' <summary>The webcam window first: its camera stops before the popup it draws from goes.</summary>
    Private Sub StopWebcam()
        If _webcam IsNot Nothing Then _webcam.Close()
        _webcam = Nothing
        If _webcamEdit IsNot Nothing Then
            _webcamEdit.Close()
            _webcamEdit.Dispose()
        End If
        _webcamEdit = Nothing
    End Sub

    Private Sub HideMainWindow()
        Me.Hide()
        Application.DoEvents()
    End Sub

    Private Sub ShowMainWindow()
        Me.Show()
        Me.Activate()
    End Sub

    ''' <summary>Around the mouse: the region box follows the pointer as the captured area does.</summary>
    Private Sub timerRecording_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timerRecording.Tick
        If _regionBox Is Nothing Then Exit Sub
        Dim area As Rectangle = ScreenRecording.CaptureRect
        Dim pointer As Point = Control.MousePosition
        Dim x As Integer = Math.Max(0, Math.Min(pointer.X - area.Width \ 2, Var.screenWidth - area.Width))
        Dim y As Integer = Math.Max(0, Math.Min(pointer.Y - area.Height \ 2, Var.screenHeight - area.Height))
        _regionBox.Location = New Point(x - ScreenRecording.RegionBolderWidth, y - ScreenRecording.RegionBolderWidth)
    End Sub

#Region "Region box on X11"
    ' X11 (Mono) keeps no TransparencyKey, so the box would hide the recorded area: its window
    ' gets the shape of the frame, and of the paused notice while paused (X shape extension).
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential)> _
    Private Structure XRectangle
        Public X, Y As Short
        Public Width, Height As UShort
        Public Sub New(ByVal r As Rectangle)
            X = CShort(r.X) : Y = CShort(r.Y) : Width = CUShort(r.Width) : Height = CUShort(r.Height)
        End Sub
    End Structure

    <Runtime.InteropServices.DllImport("libX11.so.6")> _
    Private Shared Function XOpenDisplay(ByVal name As IntPtr) As IntPtr
    End Function

    <Runtime.InteropServices.DllImport("libX11.so.6")> _
    Private Shared Function XCloseDisplay(ByVal display As IntPtr) As Integer
    End Function

    <Runtime.InteropServices.DllImport("libX11.so.6")> _
    Private Shared Function XQueryTree(ByVal display As IntPtr, ByVal w As IntPtr, ByRef root As IntPtr, ByRef parent As IntPtr, ByRef children As IntPtr, ByRef count As Integer) As Integer
    End Function

    <Runtime.InteropServices.DllImport("libX11.so.6")> _
    Private Shared Function XFree(ByVal data As IntPtr) As Integer
    End Function

    <Runtime.InteropServices.DllImport("libXext.so.6")> _
    Private Shared Sub XShapeCombineRectangles(ByVal display As IntPtr, ByVal w As IntPtr, ByVal kind As Integer, ByVal x As Integer, ByVal y As Integer, ByVal rects() As XRectangle, ByVal count As Integer, ByVal op As Integer, ByVal ordering As Integer)
    End Sub

    Private Sub ShapeRegionBox()
        If _regionBox Is Nothing OrElse Environment.OSVersion.Platform <> PlatformID.Unix Then Exit Sub
        Try
            Dim b As Integer = ScreenRecording.RegionBolderWidth
            Dim w As Integer = _regionBox.Width
            Dim h As Integer = _regionBox.Height
            Dim rects As New List(Of XRectangle) From {
                New XRectangle(New Rectangle(0, 0, w, b)), New XRectangle(New Rectangle(0, h - b, w, b)),
                New XRectangle(New Rectangle(0, 0, b, h)), New XRectangle(New Rectangle(w - b, 0, b, h))}
            If ScreenRecording.Status = ScreenRecording.recordingStatus.Paused Then
                Using pausedFont As New Font(_regionBox.Font.FontFamily, 15, FontStyle.Regular, GraphicsUnit.Point)
                    rects.Add(New XRectangle(New Rectangle(New Point(b, b), TextRenderer.MeasureText(Lang.commPaused, pausedFont))))
                End Using
            End If
            Dim display As IntPtr = XOpenDisplay(IntPtr.Zero)
            If display = IntPtr.Zero Then Exit Sub
            ' The top-level X window of the form (the child of the root window).
            Dim window As IntPtr = _regionBox.Handle
            Dim root, parent, children As IntPtr
            Dim count As Integer
            While XQueryTree(display, window, root, parent, children, count) <> 0
                If children <> IntPtr.Zero Then XFree(children)
                If parent = root Then Exit While
                window = parent
            End While
            ' ShapeBounding, ShapeSet, Unsorted
            XShapeCombineRectangles(display, window, 0, 0, 0, rects.ToArray, rects.Count, 0, 0)
            XCloseDisplay(display)
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Tray menu"
    Private Sub cmsTray_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsTray.Opening
        Dim recording As Boolean = ScreenRecording.Status <> ScreenRecording.recordingStatus.Stopped
        menuPause.Enabled = recording
        menuPause.Text = If(ScreenRecording.Status = ScreenRecording.recordingStatus.Paused, Lang.mainResume, Lang.mainPause)
        menuStop.Enabled = recording
        menuShowRecordingToolbar.Enabled = recording AndAlso _controlBar IsNot Nothing
    End Sub

    Private Sub menuPause_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuPause.Click
        ScreenRecording.PauseOrResumeRecording()
    End Sub

    Private Sub menuStop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuStop.Click
        ScreenRecording.StopRecording()
    End Sub

    Private Sub menuShowRecordingToolbar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuShowRecordingToolbar.Click
        If _controlBar IsNot Nothing Then _controlBar.Show()
    End Sub

    Private Sub menuOpenMainWindow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuOpenMainWindow.Click
        ShowMainWindow()
    End Sub

    Private Sub menuExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuExit.Click
        Me.Close()
    End Sub

    ''' <summary>Ending the program ends the recording too; its file is kept on the list.</summary>
    Private Sub Recording_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        _closed = True
        ScreenRecording.StopRecording()
    End Sub
#End Region

#Region "Audio source"
    Private ReadOnly Property AudioSourceItems As ToolStripMenuItem()
        Get
            Return New ToolStripMenuItem() {toolNoneAudio, toolSystemSound, toolDeviceSound, toolBothSystemSoundAndDeviceSound}
        End Get
    End Property

    ''' <summary>Config.audioSource: 0 none, 1 system sound, 2 device sound, 3 both.</summary>
    Private Sub toolAudioSource_Click(ByVal sender As Object, ByVal e As EventArgs) Handles toolNoneAudio.Click, toolSystemSound.Click, toolDeviceSound.Click, toolBothSystemSoundAndDeviceSound.Click
        Config.audioSource = Array.IndexOf(AudioSourceItems, sender)
        ShowAudioSource()
    End Sub

    Private Sub ShowAudioSource()
        Dim items() As ToolStripMenuItem = AudioSourceItems
        For i As Integer = 0 To items.Length - 1
            items(i).Checked = (i = Config.audioSource)
        Next
    End Sub
#End Region

#Region "Hotkeys"
    ''' <summary>
    ''' Registers the configured pause, stop and edit-toggle keys (e.g. "Ctrl+Shift+F10") with
    ''' Windows; the registered ones are kept in _allHotkeys (id, key).
    ''' </summary>
    Private Sub RegisterHotkeys()
        _allHotkeys = New Dictionary(Of UInteger, String)
        If Not Config.hotkeyEnabled Then Exit Sub
        Dim hotkeys As New Dictionary(Of UInteger, String) From {
            {HotkeyPause, Config.hotkeyRecordingPause}, {HotkeyStop, Config.hotkeyRecordingStop}, {HotkeyEditToggle, Config.hotkeyEditToggle}}
        Try
            For Each id As UInteger In hotkeys.Keys
                If String.IsNullOrEmpty(hotkeys(id)) Then Continue For
                Dim modifiers As UInteger = 0
                Dim key As Keys = Windows.Forms.Keys.None
                For Each part As String In hotkeys(id).Split("+"c)
                    Select Case part.Trim.ToLower
                        Case "ctrl", "control" : modifiers = modifiers Or MOD_CONTROL
                        Case "shift" : modifiers = modifiers Or MOD_SHIFT
                        Case "alt" : modifiers = modifiers Or MOD_ALT
                        Case Else : key = CType([Enum].Parse(GetType(Keys), part.Trim, True), Keys)
                    End Select
                Next
                If RegisterHotKey(Me.Handle, CInt(id), modifiers, CUInt(key)) Then
                    _allHotkeys.Add(id, hotkeys(id))
                Else
                    log("The hotkey " & hotkeys(id) & " could not be registered.")
                End If
            Next
        Catch ex As Exception
            ' No user32 (Mono): the control bar and the tray menu serve.
            log(ex.ToString)
        End Try
    End Sub

    Private Sub UnregisterHotkeys()
        If _allHotkeys Is Nothing Then Exit Sub
        Try
            For Each id As UInteger In _allHotkeys.Keys
                UnregisterHotKey(Me.Handle, CInt(id))
            Next
        Catch ex As Exception
            log(ex.ToString)
        End Try
        _allHotkeys.Clear()
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        If m.Msg = WM_HOTKEY AndAlso _allHotkeys IsNot Nothing AndAlso _allHotkeys.ContainsKey(CUInt(m.WParam)) Then
            Select Case CUInt(m.WParam)
                Case HotkeyPause
                    ScreenRecording.PauseOrResumeRecording()
                Case HotkeyStop
                    ScreenRecording.StopRecording()
                Case HotkeyEditToggle
                    If _controlBar IsNot Nothing Then _controlBar.toggleEditor()
            End Select
        End If
        MyBase.WndProc(m)
    End Sub
#End Region
#End Region

#Region "Audio only"
    Private _audioBar As frmControlBar
    Private _audioFile As String = ""
    Private WithEvents timerAudio As New Timer With {.Interval = 250}

    ''' <summary>
    ''' Records the Audio menu's source into a new MP3 in the output folder with the main window
    ''' hidden; the control bar and the tray menu pause, resume and stop it, as for the screen.
    ''' </summary>
    Private Sub toolOnlyAudio_Click(ByVal sender As Object, ByVal e As EventArgs) Handles toolOnlyAudio.Click
        If ScreenRecording.Status <> ScreenRecording.recordingStatus.Stopped OrElse asr.Status <> AudioSoundRecorder.enumRecorderStates.Stopped Then Exit Sub
        Try
            Dim file As String = ScreenRecording.getAutoName(ScreenRecording.recordingType.audioOnly, True)
            Directory.CreateDirectory(Path.GetDirectoryName(file))
            asr.StartRecording(CType(Config.audioSource, AudioSoundRecorder.enumAudioSources), file)
            _audioFile = file
        Catch ex As Exception
            log(ex.ToString)
            Exit Sub
        End Try
        ' No screen recording starts beside it.
        toolRecord.Enabled = False
        HideMainWindow()
        ' The bar shows ScreenRecording's time and state by itself; here it shows the recorder's.
        _audioBar = New frmControlBar()
        _audioBar.timerElapsed.Enabled = False
        ' Nothing on the screen is recorded, so there is nothing to draw on.
        _audioBar.btnEdit.Visible = False
        AddHandler _audioBar.btnPause.Click, AddressOf AudioPauseOrResume
        AddHandler _audioBar.btnStop.Click, AddressOf StopAudioRecording
        _audioBar.Location = New Point(Var.screenWidth - _audioBar.Width, Var.screenHeight - _audioBar.Height)
        _audioBar.Show()
        ShowAudioStatus()
        timerAudio.Start()
    End Sub

    Private Sub ShowAudioStatus()
        If _audioBar Is Nothing Then Exit Sub
        If asr.Status = AudioSoundRecorder.enumRecorderStates.Paused Then
            _audioBar.btnPause.Text = Lang.mainResume
            _audioBar.btnPause.Image = My.Resources.startRecording
        Else
            _audioBar.btnPause.Text = Lang.mainPause
            _audioBar.btnPause.Image = My.Resources.pauseRecording
        End If
        _audioBar.lblTime.Text = FormatTimeFromSecondsToHHMMSS(asr.RecordedSeconds)
    End Sub

    ''' <summary>The elapsed time; an unregistered copy stops at ScreenRecording.RecordLimitSeconds.</summary>
    Private Sub timerAudio_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timerAudio.Tick
        Dim limit As Integer = ScreenRecording.RecordLimitSeconds
        If limit > 0 AndAlso asr.RecordedSeconds >= limit Then StopAudioRecording() Else ShowAudioStatus()
    End Sub

    Private Sub AudioPauseOrResume() Handles menuPause.Click
        Try
            If asr.Status = AudioSoundRecorder.enumRecorderStates.Recording Then asr.Pause() Else asr.Resume()
        Catch ex As Exception
            ' No new piece could start: the recording ends with what it has.
            log(ex.ToString)
            StopAudioRecording()
            Exit Sub
        End Try
        ShowAudioStatus()
    End Sub

    Private Sub StopAudioRecording() Handles menuStop.Click
        EndAudioRecording()
    End Sub

    ''' <summary>
    ''' Ends the audio recording, shows the main window (unless the program is closing) and puts
    ''' the MP3 on its list.
    ''' </summary>
    Private Sub EndAudioRecording()
        If asr.Status = AudioSoundRecorder.enumRecorderStates.Stopped Then Exit Sub
        timerAudio.Stop()
        Try
            asr.Stop()
        Catch ex As Exception
            log(ex.ToString)
        End Try
        If _audioBar IsNot Nothing Then _audioBar.Close()
        _audioBar = Nothing
        toolRecord.Enabled = True
        ' Shown first: Mono drops the list's header when a row is added while it is hidden.
        If Not _closed Then ShowMainWindow()
        AddRecording(_audioFile)
    End Sub

    ''' <summary>
    ''' During an audio recording the tray menu acts on it (the Recording region's handlers act on
    ''' screen recordings, and do nothing while none runs).
    ''' </summary>
    Private Sub AudioOnly_TrayOpening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsTray.Opening
        If asr.Status = AudioSoundRecorder.enumRecorderStates.Stopped Then Exit Sub
        menuPause.Enabled = True
        menuPause.Text = If(asr.Status = AudioSoundRecorder.enumRecorderStates.Paused, Lang.mainResume, Lang.mainPause)
        menuStop.Enabled = True
        menuShowRecordingToolbar.Enabled = _audioBar IsNot Nothing
    End Sub

    Private Sub AudioOnly_ShowRecordingToolbar() Handles menuShowRecordingToolbar.Click
        If _audioBar IsNot Nothing Then _audioBar.Show()
    End Sub

    ''' <summary>Ending the program ends the audio recording too; its file is kept on the list.</summary>
    Private Sub AudioOnly_FormClosed() Handles Me.FormClosed
        EndAudioRecording()
    End Sub
#End Region

#Region "Player, file information and list"
    Private renamingItem As ListViewItem = Nothing

    ''' <summary>The file of the first selected recording ("" when none is selected).</summary>
    Private Function SelectedFile() As String
        If lvRecodList.SelectedItems.Count = 0 Then Return ""
        Return CStr(lvRecodList.SelectedItems(0).Tag)
    End Function

    ''' <summary>
    ''' The selected recording's file while it is on the disk; else "" (and a message when it is
    ''' gone).
    ''' </summary>
    Private Function SelectedExistingFile() As String
        Dim file As String = SelectedFile()
        If file = "" OrElse IO.File.Exists(file) Then Return file
        Tools.messageBox.showErrorMessagebox(Lang.mainFileNotExist, Me, False)
        Return ""
    End Function

    ''' <summary>
    ''' The list's buttons and menu entries act on the selection, so they are enabled only with one.
    ''' </summary>
    Private Sub UpdateListButtons() Handles lvRecodList.SelectedIndexChanged, cmsListview.Opening
        Dim selected As Boolean = lvRecodList.SelectedItems.Count > 0
        btnPlay.Enabled = selected
        btnRename.Enabled = selected
        btnRemove.Enabled = selected
        btnDelete.Enabled = selected
        btnConvert.Enabled = selected
        menuPlay.Enabled = selected
        menuRename.Enabled = selected
        menuRemove.Enabled = selected
        menuDelete.Enabled = selected
        menuOpenFolder.Enabled = selected
        menuFileInformation.Enabled = selected
        menuSelectAll.Enabled = lvRecodList.Items.Count > 0
    End Sub

    ''' <summary>
    ''' Opens the player with the selected recording and starts playing it (a file with neither
    ''' video nor sound is shown, not played).
    ''' </summary>
    Private Sub btnPlay_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPlay.Click, menuPlay.Click, lvRecodList.DoubleClick
        Try
            Dim file As String = SelectedExistingFile()
            If file = "" Then Exit Sub
            Dim player As New frmFullPlayer
            player.Init(file)
            player.Show()
            If player.MediaType <> Zenvitor.Mplayer.MediaFileType.Invalid Then player.PlayVideo()
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub

    Private Sub menuFileInformation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuFileInformation.Click
        Try
            Dim file As String = SelectedExistingFile()
            If file = "" Then Exit Sub
            Dim info As New frmFileInformation(file)
            info.Show(Me)
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub

    Private Sub menuOpenFolder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuOpenFolder.Click
        Dim file As String = SelectedFile()
        If file <> "" Then Tools.OpenFolderAndSelectedFile(file)
    End Sub

    Private Sub menuSelectAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuSelectAll.Click
        For Each item As ListViewItem In lvRecodList.Items
            item.Selected = True
        Next
        lvRecodList.Focus()
    End Sub

    ''' <summary>Puts editbox over the selected recording's name to edit it in place.</summary>
    Private Sub btnRename_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRename.Click, menuRename.Click
        If lvRecodList.SelectedItems.Count = 0 Then Exit Sub
        renamingItem = lvRecodList.SelectedItems(0)
        renamingItem.EnsureVisible()
        Dim r As Rectangle = renamingItem.GetBounds(ItemBoundsPortion.Label)
        editbox.SetBounds(lvRecodList.Left + r.Left, lvRecodList.Top + r.Top + (r.Height - editbox.Height) \ 2, columnFileName.Width, editbox.Height)
        editbox.Text = renamingItem.Text
        editbox.Visible = True
        editbox.BringToFront()
        editbox.Focus()
        editbox.Select(0, Path.GetFileNameWithoutExtension(editbox.Text).Length)
    End Sub

    Private Sub editbox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles editbox.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.SuppressKeyPress = True
                EndRename(True)
            Case Keys.Escape
                e.SuppressKeyPress = True
                EndRename(False)
        End Select
    End Sub

    Private Sub editbox_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles editbox.Leave
        EndRename(True)
    End Sub

    ''' <summary>
    ''' Ends the editing. Accepted, a new name renames the file in its folder, and the list item
    ''' and the kept list follow; a failure (e.g. the name is taken) is shown and changes nothing.
    ''' </summary>
    Private Sub EndRename(ByVal accept As Boolean)
        If renamingItem Is Nothing Then Exit Sub
        Dim item As ListViewItem = renamingItem
        renamingItem = Nothing
        editbox.Visible = False
        lvRecodList.Focus()
        Dim newName As String = editbox.Text.Trim()
        If Not accept OrElse newName = "" OrElse newName = item.Text Then Exit Sub
        Try
            Dim oldFile As String = CStr(item.Tag)
            Dim newFile As String = Path.Combine(Path.GetDirectoryName(oldFile), newName)
            IO.File.Move(oldFile, newFile)
            item.Text = Path.GetFileName(newFile)
            item.Tag = newFile
            item.ToolTipText = newFile
            Dim list As StringCollection = Config.recordingList
            Dim i As Integer = list.IndexOf(oldFile)
            If i >= 0 Then list(i) = newFile Else list.Add(newFile)
            Config.recordingList = list
        Catch ex As Exception
            log(ex.ToString)
            Tools.messageBox.showErrorMessagebox(ex.Message, Me, False)
        End Try
    End Sub

    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemove.Click, menuRemove.Click
        RemoveSelected(False)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.Click, menuDelete.Click
        If lvRecodList.SelectedItems.Count = 0 Then Exit Sub
        If System.Windows.Forms.MessageBox.Show(Me, Lang.mainDeleteConfirm, App.Name, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        RemoveSelected(True)
    End Sub

    ''' <summary>
    ''' Takes the selected recordings off the list and the kept list; with deleteFiles their files
    ''' are deleted from the disk first (a file that cannot be deleted stays on the list).
    ''' </summary>
    Private Sub RemoveSelected(ByVal deleteFiles As Boolean)
        Dim list As StringCollection = Config.recordingList
        For Each item As ListViewItem In lvRecodList.SelectedItems.Cast(Of ListViewItem).ToList()
            Dim file As String = CStr(item.Tag)
            Try
                If deleteFiles AndAlso IO.File.Exists(file) Then IO.File.Delete(file)
                lvRecodList.Items.Remove(item)
                list.Remove(file)
            Catch ex As Exception
                log(ex.ToString)
                Tools.messageBox.showErrorMessagebox(ex.Message, Me, False)
            End Try
        Next
        Config.recordingList = list
        UpdateListButtons()
    End Sub
#End Region

#Region "Converter"
    Private converter As frmConverter = Nothing

    ''' <summary>The converter window (made again once it was closed).</summary>
    Private Function ShowConverter() As frmConverter
        If converter Is Nothing OrElse converter.IsDisposed Then converter = New frmConverter
        converter.Show()
        converter.Activate()
        Return converter
    End Function

    Private Sub toolConverter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles toolConverter.Click
        ShowConverter()
    End Sub

    ''' <summary>Convert and Add to convert...: the selected recordings join the converter's list.</summary>
    Private Sub btnConvert_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnConvert.Click, menuConvert.Click
        Try
            Dim files As List(Of String) = lvRecodList.SelectedItems.Cast(Of ListViewItem).Select(Function(i) CStr(i.Tag)).Where(Function(f) IO.File.Exists(f)).ToList()
            If files.Count = 0 Then Exit Sub
            ShowConverter().AddFiles(files)
        Catch ex As Exception
            log(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Updates"
    ''' <summary>
    ''' The user asked, so the check ends either in the new version's text or in the
    ''' latest-version message.
    ''' </summary>
    Private Sub toolUpdates_Click(ByVal sender As Object, ByVal e As EventArgs) Handles toolUpdates.Click
        AddHandler Updates.NewVersion, AddressOf Updates_NewVersion
        AddHandler Updates.LatestVersion, AddressOf Updates_LatestVersion
        Updates.fireLatestVersionEnvent = True
        Updates.CheckUpdates()
    End Sub

    ''' <summary>
    ''' The events come from the checking thread: the message is shown on the window's thread.
    ''' </summary>
    Private Sub Updates_NewVersion()
        RemoveUpdatesHandlers()
        BeginInvoke(New MethodInvoker(Sub() Tools.messageBox.showInformationMessagebox(Updates.UpdatesContent, Me)))
    End Sub

    Private Sub Updates_LatestVersion()
        RemoveUpdatesHandlers()
        BeginInvoke(New MethodInvoker(Sub() Tools.messageBox.showInformationMessagebox(Lang.mainLatestVersion.Replace("[#AppName#]", App.Name), Me)))
    End Sub

    Private Sub RemoveUpdatesHandlers()
        RemoveHandler Updates.NewVersion, AddressOf Updates_NewVersion
        RemoveHandler Updates.LatestVersion, AddressOf Updates_LatestVersion
    End Sub
#End Region

End Class
