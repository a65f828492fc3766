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
            duration = FormatTimeFromSecondsToHHMMSS(CDbl(Val(mi.General(0).PlayTime)) / 1000)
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

End Class
