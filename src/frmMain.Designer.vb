Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.cmsTray = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menuPause = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuStop = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuShowRecordingToolbar = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuOpenMainWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.TrayIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.timerRecording = New System.Windows.Forms.Timer(Me.components)
        Me.cmsListview = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menuPlay = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuRename = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuConvert = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuOpenFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuFileInformation = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.timerReg = New System.Windows.Forms.Timer(Me.components)
        Me.TimerScheduleTasks = New System.Windows.Forms.Timer(Me.components)
        Me.TimerScheduleTasksDuration = New System.Windows.Forms.Timer(Me.components)
        Me.p = New CaptionFrame()
        Me.pBackground = New System.Windows.Forms.Panel()
        Me.pContent = New System.Windows.Forms.Panel()
        Me.editbox = New System.Windows.Forms.TextBox()
        Me.lvRecodList = New lv()
        Me.columnFileName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.columnSize = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.columnDuration = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.MyPanel1 = New myPanel()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.txtOuput = New System.Windows.Forms.TextBox()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.lblOutput = New System.Windows.Forms.Label()
        Me.pControl = New myPanel()
        Me.btnResize = New System.Windows.Forms.PictureBox()
        Me.btnRename = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnConvert = New System.Windows.Forms.Button()
        Me.btnPlay = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.statusStrip = New System.Windows.Forms.StatusStrip()
        Me.lblReadyInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.llScheduleTaskInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.llVersionInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pLatestNews = New System.Windows.Forms.Panel()
        Me.ctlLatestNews = New ctl_get_latest_news()
        Me.asr = New AudioSoundRecorder.AudioSoundRecorder()
        Me.pToolbar = New System.Windows.Forms.Panel()
        Me.toolStrip = New System.Windows.Forms.ToolStrip()
        Me.toolRecord = New System.Windows.Forms.ToolStripSplitButton()
        Me.toolRegion = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolFullScreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolAroundMouse = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolWebcam = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolstripLine1 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolOnlyAudio = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolScreenshot = New System.Windows.Forms.ToolStripSplitButton()
        Me.toolCaptureCursor = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolHideMeWhenScreenshot = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolConverter = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolAudio = New System.Windows.Forms.ToolStripDropDownButton()
        Me.toolNoneAudio = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolstripLine2 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolSystemSound = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolDeviceSound = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolBothSystemSoundAndDeviceSound = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolTools = New System.Windows.Forms.ToolStripDropDownButton()
        Me.toolOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolCreateScheduleRecordTask = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolLanguage = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolShareTo = New System.Windows.Forms.ToolStripDropDownButton()
        Me.toolHelp = New System.Windows.Forms.ToolStripDropDownButton()
        Me.toolOnlineHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolRegister = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolUpdates = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolViewLogs = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolFeedback = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolOpenForum = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsTray.SuspendLayout()
        Me.cmsListview.SuspendLayout()
        Me.p.ContainerPanel.SuspendLayout()
        Me.pBackground.SuspendLayout()
        Me.pContent.SuspendLayout()
        Me.MyPanel1.SuspendLayout()
        Me.pControl.SuspendLayout()
        CType(Me.btnResize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.statusStrip.SuspendLayout()
        Me.pLatestNews.SuspendLayout()
        Me.pToolbar.SuspendLayout()
        Me.toolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmsTray
        '
        Me.cmsTray.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmsTray.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmsTray.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuPause, Me.menuStop, Me.menuShowRecordingToolbar, Me.ToolStripMenuItem1, Me.menuOpenMainWindow, Me.menuExit})
        Me.cmsTray.Name = "cmsTray"
        Me.cmsTray.Size = New System.Drawing.Size(219, 140)
        '
        'menuPause
        '
        Me.menuPause.Image = My.Resources.Resources.pauseRecording
        Me.menuPause.Name = "menuPause"
        Me.menuPause.Size = New System.Drawing.Size(218, 26)
        Me.menuPause.Text = "Pause"
        '
        'menuStop
        '
        Me.menuStop.Image = My.Resources.Resources.stopRecording2
        Me.menuStop.Name = "menuStop"
        Me.menuStop.Size = New System.Drawing.Size(218, 26)
        Me.menuStop.Text = "Stop"
        '
        'menuShowRecordingToolbar
        '
        Me.menuShowRecordingToolbar.Name = "menuShowRecordingToolbar"
        Me.menuShowRecordingToolbar.Size = New System.Drawing.Size(218, 26)
        Me.menuShowRecordingToolbar.Text = "Show Recording Toolbar"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(215, 6)
        '
        'menuOpenMainWindow
        '
        Me.menuOpenMainWindow.Image = My.Resources.Resources.screenLogoSmall
        Me.menuOpenMainWindow.Name = "menuOpenMainWindow"
        Me.menuOpenMainWindow.Size = New System.Drawing.Size(218, 26)
        Me.menuOpenMainWindow.Text = "Open Screen Recording Suite"
        '
        'menuExit
        '
        Me.menuExit.Image = My.Resources.Resources.exitApplication
        Me.menuExit.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.menuExit.Name = "menuExit"
        Me.menuExit.Size = New System.Drawing.Size(218, 26)
        Me.menuExit.Text = "Exit"
        '
        'TrayIcon
        '
        Me.TrayIcon.ContextMenuStrip = Me.cmsTray
        Me.TrayIcon.Visible = True
        '
        'timerRecording
        '
        Me.timerRecording.Interval = 200
        '
        'cmsListview
        '
        Me.cmsListview.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmsListview.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuPlay, Me.menuRename, Me.ToolStripMenuItem3, Me.menuSelectAll, Me.menuRemove, Me.menuDelete, Me.ToolStripMenuItem2, Me.menuConvert, Me.menuOpenFolder, Me.menuFileInformation})
        Me.cmsListview.Name = "cmsListview"
        Me.cmsListview.Size = New System.Drawing.Size(245, 192)
        '
        'menuPlay
        '
        Me.menuPlay.Image = My.Resources.Resources.play
        Me.menuPlay.Name = "menuPlay"
        Me.menuPlay.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.menuPlay.Size = New System.Drawing.Size(244, 22)
        Me.menuPlay.Text = "Play..."
        '
        'menuRename
        '
        Me.menuRename.Image = My.Resources.Resources.rename
        Me.menuRename.Name = "menuRename"
        Me.menuRename.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.menuRename.Size = New System.Drawing.Size(244, 22)
        Me.menuRename.Text = "Rename"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(241, 6)
        '
        'menuSelectAll
        '
        Me.menuSelectAll.Name = "menuSelectAll"
        Me.menuSelectAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.menuSelectAll.Size = New System.Drawing.Size(244, 22)
        Me.menuSelectAll.Text = "Select all"
        '
        'menuRemove
        '
        Me.menuRemove.Image = My.Resources.Resources.remove
        Me.menuRemove.Name = "menuRemove"
        Me.menuRemove.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.menuRemove.Size = New System.Drawing.Size(244, 22)
        Me.menuRemove.Text = "Remove"
        '
        'menuDelete
        '
        Me.menuDelete.Image = My.Resources.Resources.delete
        Me.menuDelete.Name = "menuDelete"
        Me.menuDelete.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Delete), System.Windows.Forms.Keys)
        Me.menuDelete.Size = New System.Drawing.Size(244, 22)
        Me.menuDelete.Text = "Delete from hard disk"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(241, 6)
        '
        'menuConvert
        '
        Me.menuConvert.Image = My.Resources.Resources.convert
        Me.menuConvert.Name = "menuConvert"
        Me.menuConvert.Size = New System.Drawing.Size(244, 22)
        Me.menuConvert.Text = "Add to convert..."
        '
        'menuOpenFolder
        '
        Me.menuOpenFolder.Image = My.Resources.Resources.browser
        Me.menuOpenFolder.Name = "menuOpenFolder"
        Me.menuOpenFolder.Size = New System.Drawing.Size(244, 22)
        Me.menuOpenFolder.Text = "Open folder..."
        '
        'menuFileInformation
        '
        Me.menuFileInformation.Image = My.Resources.Resources.Information
        Me.menuFileInformation.Name = "menuFileInformation"
        Me.menuFileInformation.Size = New System.Drawing.Size(244, 22)
        Me.menuFileInformation.Text = "File information..."
        '
        'timerReg
        '
        Me.timerReg.Interval = 800
        '
        'TimerScheduleTasks
        '
        Me.TimerScheduleTasks.Enabled = True
        Me.TimerScheduleTasks.Interval = 1000
        '
        'TimerScheduleTasksDuration
        '
        Me.TimerScheduleTasksDuration.Interval = 1000
        '
        'p
        '
        Me.p.BackColor = System.Drawing.Color.White
        Me.p.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'p.ContainerPanel
        '
        Me.p.ContainerPanel.Controls.Add(Me.pBackground)
        Me.p.ContainerPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p.ContainerPanel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.p.ContainerPanel.Location = New System.Drawing.Point(0, 24)
        Me.p.ContainerPanel.Name = "Panel1"
        Me.p.ContainerPanel.Size = New System.Drawing.Size(736, 372)
        Me.p.ContainerPanel.TabIndex = 10
        Me.p.ContainForm = Me
        Me.p.ContainFormCanClose = True
        Me.p.ContainFormCanMove = True
        Me.p.ContainFormHideInsteadOfClose = False
        Me.p.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.p.HelpBox = True
        Me.p.Location = New System.Drawing.Point(1, 1)
        Me.p.MinimizeBox = True
        Me.p.Name = "p"
        Me.p.Size = New System.Drawing.Size(738, 398)
        Me.p.TabIndex = 0
        Me.p.Text = "Screen Recording Suite"
        '
        'pBackground
        '
        Me.pBackground.BackColor = System.Drawing.Color.White
        Me.pBackground.Controls.Add(Me.pContent)
        Me.pBackground.Controls.Add(Me.pToolbar)
        Me.pBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pBackground.Location = New System.Drawing.Point(0, 0)
        Me.pBackground.Name = "pBackground"
        Me.pBackground.Size = New System.Drawing.Size(736, 372)
        Me.pBackground.TabIndex = 0
        '
        'pContent
        '
        Me.pContent.Controls.Add(Me.editbox)
        Me.pContent.Controls.Add(Me.lvRecodList)
        Me.pContent.Controls.Add(Me.MyPanel1)
        Me.pContent.Controls.Add(Me.pControl)
        Me.pContent.Controls.Add(Me.asr)
        Me.pContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pContent.Location = New System.Drawing.Point(0, 31)
        Me.pContent.Name = "pContent"
        Me.pContent.Size = New System.Drawing.Size(736, 341)
        Me.pContent.TabIndex = 1
        '
        'editbox
        '
        Me.editbox.BackColor = System.Drawing.Color.Gold
        Me.editbox.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editbox.ForeColor = System.Drawing.Color.Blue
        Me.editbox.Location = New System.Drawing.Point(98, 122)
        Me.editbox.MaxLength = 100
        Me.editbox.Name = "editbox"
        Me.editbox.Size = New System.Drawing.Size(100, 21)
        Me.editbox.TabIndex = 134
        Me.editbox.Visible = False
        '
        'lvRecodList
        '
        Me.lvRecodList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvRecodList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.columnFileName, Me.columnSize, Me.columnDuration})
        Me.lvRecodList.ContextMenuStrip = Me.cmsListview
        Me.lvRecodList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvRecodList.FullRowSelect = True
        Me.lvRecodList.HideSelection = False
        Me.lvRecodList.Location = New System.Drawing.Point(0, 35)
        Me.lvRecodList.Name = "lvRecodList"
        Me.lvRecodList.Size = New System.Drawing.Size(736, 251)
        Me.lvRecodList.TabIndex = 133
        Me.lvRecodList.UseCompatibleStateImageBehavior = False
        Me.lvRecodList.View = System.Windows.Forms.View.Details
        '
        'columnFileName
        '
        Me.columnFileName.Text = "File name"
        Me.columnFileName.Width = 259
        '
        'columnSize
        '
        Me.columnSize.Text = "Size"
        '
        'columnDuration
        '
        Me.columnDuration.Text = "Duration"
        '
        'MyPanel1
        '
        Me.MyPanel1.BackColor = System.Drawing.Color.White
        Me.MyPanel1.Border3DSide = System.Windows.Forms.Border3DSide.Bottom
        Me.MyPanel1.Controls.Add(Me.btnBrowse)
        Me.MyPanel1.Controls.Add(Me.txtOuput)
        Me.MyPanel1.Controls.Add(Me.btnOpen)
        Me.MyPanel1.Controls.Add(Me.lblOutput)
        Me.MyPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.MyPanel1.Location = New System.Drawing.Point(0, 0)
        Me.MyPanel1.Name = "MyPanel1"
        Me.MyPanel1.Size = New System.Drawing.Size(736, 35)
        Me.MyPanel1.TabIndex = 128
        '
        'btnBrowse
        '
        Me.btnBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse.AutoSize = True
        Me.btnBrowse.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnBrowse.Location = New System.Drawing.Point(649, 6)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(29, 23)
        Me.btnBrowse.TabIndex = 2
        Me.btnBrowse.Text = "..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'txtOuput
        '
        Me.txtOuput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOuput.BackColor = System.Drawing.Color.White
        Me.txtOuput.Location = New System.Drawing.Point(62, 7)
        Me.txtOuput.Name = "txtOuput"
        Me.txtOuput.ReadOnly = True
        Me.txtOuput.Size = New System.Drawing.Size(581, 21)
        Me.txtOuput.TabIndex = 1
        '
        'btnOpen
        '
        Me.btnOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpen.AutoSize = True
        Me.btnOpen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnOpen.Location = New System.Drawing.Point(681, 6)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(43, 23)
        Me.btnOpen.TabIndex = 3
        Me.btnOpen.Text = "Open"
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'lblOutput
        '
        Me.lblOutput.AutoSize = True
        Me.lblOutput.Location = New System.Drawing.Point(11, 10)
        Me.lblOutput.Name = "lblOutput"
        Me.lblOutput.Size = New System.Drawing.Size(45, 13)
        Me.lblOutput.TabIndex = 0
        Me.lblOutput.Text = "Output:"
        '
        'pControl
        '
        Me.pControl.BackColor = System.Drawing.SystemColors.Control
        Me.pControl.Border3DSide = System.Windows.Forms.Border3DSide.Top
        Me.pControl.Controls.Add(Me.btnResize)
        Me.pControl.Controls.Add(Me.btnRename)
        Me.pControl.Controls.Add(Me.btnRemove)
        Me.pControl.Controls.Add(Me.btnConvert)
        Me.pControl.Controls.Add(Me.btnPlay)
        Me.pControl.Controls.Add(Me.btnDelete)
        Me.pControl.Controls.Add(Me.statusStrip)
        Me.pControl.Controls.Add(Me.pLatestNews)
        Me.pControl.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pControl.Location = New System.Drawing.Point(0, 286)
        Me.pControl.Name = "pControl"
        Me.pControl.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.pControl.Size = New System.Drawing.Size(736, 55)
        Me.pControl.TabIndex = 130
        '
        'btnResize
        '
        Me.btnResize.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnResize.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.btnResize.Image = My.Resources.Resources.resize
        Me.btnResize.Location = New System.Drawing.Point(727, 46)
        Me.btnResize.Name = "btnResize"
        Me.btnResize.Size = New System.Drawing.Size(8, 8)
        Me.btnResize.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnResize.TabIndex = 3
        Me.btnResize.TabStop = False
        '
        'btnRename
        '
        Me.btnRename.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRename.AutoSize = True
        Me.btnRename.Enabled = False
        Me.btnRename.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.btnRename.Location = New System.Drawing.Point(488, 6)
        Me.btnRename.Name = "btnRename"
        Me.btnRename.Size = New System.Drawing.Size(75, 23)
        Me.btnRename.TabIndex = 5
        Me.btnRename.Text = "Rename"
        Me.btnRename.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        Me.btnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemove.AutoSize = True
        Me.btnRemove.Enabled = False
        Me.btnRemove.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.btnRemove.Location = New System.Drawing.Point(408, 6)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(75, 23)
        Me.btnRemove.TabIndex = 4
        Me.btnRemove.Text = "Remove"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnConvert
        '
        Me.btnConvert.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConvert.AutoSize = True
        Me.btnConvert.Enabled = False
        Me.btnConvert.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.btnConvert.Location = New System.Drawing.Point(648, 6)
        Me.btnConvert.Name = "btnConvert"
        Me.btnConvert.Size = New System.Drawing.Size(75, 23)
        Me.btnConvert.TabIndex = 2
        Me.btnConvert.Text = "Convert"
        Me.btnConvert.UseVisualStyleBackColor = True
        '
        'btnPlay
        '
        Me.btnPlay.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPlay.AutoSize = True
        Me.btnPlay.Enabled = False
        Me.btnPlay.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.btnPlay.Location = New System.Drawing.Point(568, 6)
        Me.btnPlay.Name = "btnPlay"
        Me.btnPlay.Size = New System.Drawing.Size(75, 23)
        Me.btnPlay.TabIndex = 1
        Me.btnPlay.Text = "Play"
        Me.btnPlay.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.AutoSize = True
        Me.btnDelete.Enabled = False
        Me.btnDelete.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.btnDelete.Location = New System.Drawing.Point(328, 6)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete.TabIndex = 0
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'statusStrip
        '
        Me.statusStrip.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.statusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblReadyInfo, Me.ToolStripStatusLabel2, Me.llScheduleTaskInfo, Me.ToolStripStatusLabel3, Me.llVersionInfo})
        Me.statusStrip.Location = New System.Drawing.Point(0, 33)
        Me.statusStrip.Name = "statusStrip"
        Me.statusStrip.Size = New System.Drawing.Size(736, 22)
        Me.statusStrip.SizingGrip = False
        Me.statusStrip.TabIndex = 6
        '
        'lblReadyInfo
        '
        Me.lblReadyInfo.Name = "lblReadyInfo"
        Me.lblReadyInfo.Size = New System.Drawing.Size(38, 17)
        Me.lblReadyInfo.Text = "Ready"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Enabled = False
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(17, 17)
        Me.ToolStripStatusLabel2.Text = " | "
        '
        'llScheduleTaskInfo
        '
        Me.llScheduleTaskInfo.IsLink = True
        Me.llScheduleTaskInfo.Name = "llScheduleTaskInfo"
        Me.llScheduleTaskInfo.Size = New System.Drawing.Size(518, 17)
        Me.llScheduleTaskInfo.Spring = True
        Me.llScheduleTaskInfo.Text = "No schedule task"
        Me.llScheduleTaskInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Enabled = False
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(17, 17)
        Me.ToolStripStatusLabel3.Text = " | "
        '
        'llVersionInfo
        '
        Me.llVersionInfo.ActiveLinkColor = System.Drawing.Color.Black
        Me.llVersionInfo.IsLink = True
        Me.llVersionInfo.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.llVersionInfo.LinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.llVersionInfo.Name = "llVersionInfo"
        Me.llVersionInfo.Size = New System.Drawing.Size(131, 17)
        Me.llVersionInfo.Text = "v3.0.0 (Build 01/20/2013)"
        '
        'pLatestNews
        '
        Me.pLatestNews.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pLatestNews.Controls.Add(Me.ctlLatestNews)
        Me.pLatestNews.Dock = System.Windows.Forms.DockStyle.Top
        Me.pLatestNews.Location = New System.Drawing.Point(0, 2)
        Me.pLatestNews.Name = "pLatestNews"
        Me.pLatestNews.Size = New System.Drawing.Size(736, 20)
        Me.pLatestNews.TabIndex = 8
        '
        'ctlLatestNews
        '
        Me.ctlLatestNews.BackColor = System.Drawing.Color.Transparent
        Me.ctlLatestNews.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlLatestNews.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlLatestNews.Location = New System.Drawing.Point(0, 0)
        Me.ctlLatestNews.Name = "ctlLatestNews"
        Me.ctlLatestNews.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.ctlLatestNews.Size = New System.Drawing.Size(736, 20)
        Me.ctlLatestNews.TabIndex = 0
        Me.ctlLatestNews.Visible = False
        '
        'asr
        '
        Me.asr.EncodeAacCustomString = Nothing
        Me.asr.EncodeAacMode = AudioSoundRecorder.enumAacEncodeModes.QuailityBased
        Me.asr.EncodeAacQuality = 0!
        Me.asr.EncodeAacWrapInMP4 = False
        Me.asr.EncodeFormatForCdRipping = AudioSoundRecorder.enumEncodingFormats.Mp3
        Me.asr.EncodeFormatForExporting = AudioSoundRecorder.enumEncodingFormats.Mp3
        Me.asr.EncodeFormatForRecording = AudioSoundRecorder.enumEncodingFormats.Mp3
        Me.asr.EncodeMp3ABR = 0
        Me.asr.EncodeMp3CBR = 0
        Me.asr.EncodeMp3CustomString = Nothing
        Me.asr.EncodeMp3Downmix = False
        Me.asr.EncodeMp3Mode = AudioSoundRecorder.enumMp3EncodeModes.CBR
        Me.asr.EncodeMp3Presets = AudioSoundRecorder.enumMp3EncodePresets.None
        Me.asr.EncodeOggBitrate = -1
        Me.asr.EncodeOggCustomString = ""
        Me.asr.EncodeOggDownmix = False
        Me.asr.EncodeOggMode = AudioSoundRecorder.enumOggEncodeModes.QualityBased
        Me.asr.EncodeOggQuality = 3.0!
        Me.asr.EncodeOggResampleFreq = -1
        Me.asr.EncodeWmaCBR = -1
        Me.asr.EncodeWmaMode = AudioSoundRecorder.enumWmaEncodeModes.VBR_Quality
        Me.asr.EncodeWmaVBRQuality = 100
        Me.asr.Location = New System.Drawing.Point(216, 101)
        Me.asr.Name = "asr"
        Me.asr.SilenceThreshold = CType(0, Short)
        Me.asr.Size = New System.Drawing.Size(48, 48)
        Me.asr.TabIndex = 127
        '
        'pToolbar
        '
        Me.pToolbar.Controls.Add(Me.toolStrip)
        Me.pToolbar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pToolbar.Location = New System.Drawing.Point(0, 0)
        Me.pToolbar.Name = "pToolbar"
        Me.pToolbar.Size = New System.Drawing.Size(736, 31)
        Me.pToolbar.TabIndex = 0
        '
        'toolStrip
        '
        Me.toolStrip.BackColor = System.Drawing.Color.White
        Me.toolStrip.BackgroundImage = My.Resources.Resources.converterToolbg
        Me.toolStrip.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.toolStrip.GripMargin = New System.Windows.Forms.Padding(0)
        Me.toolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolStrip.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.toolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolRecord, Me.toolScreenshot, Me.toolConverter, Me.ToolStripSeparator2, Me.toolAudio, Me.toolTools, Me.ToolStripSeparator1, Me.toolShareTo, Me.toolHelp})
        Me.toolStrip.Location = New System.Drawing.Point(0, 0)
        Me.toolStrip.Name = "toolStrip"
        Me.toolStrip.Padding = New System.Windows.Forms.Padding(5, 0, 1, 0)
        Me.toolStrip.ShowItemToolTips = False
        Me.toolStrip.Size = New System.Drawing.Size(736, 31)
        Me.toolStrip.TabIndex = 12
        '
        'toolRecord
        '
        Me.toolRecord.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolRegion, Me.toolFullScreen, Me.toolAroundMouse, Me.toolWebcam, Me.toolstripLine1, Me.toolOnlyAudio})
        Me.toolRecord.Image = My.Resources.Resources.startRecording
        Me.toolRecord.Name = "toolRecord"
        Me.toolRecord.Size = New System.Drawing.Size(81, 28)
        Me.toolRecord.Text = "Record"
        '
        'toolRegion
        '
        Me.toolRegion.Checked = True
        Me.toolRegion.CheckState = System.Windows.Forms.CheckState.Checked
        Me.toolRegion.Image = My.Resources.Resources.recordingAreaType_Region
        Me.toolRegion.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.toolRegion.Name = "toolRegion"
        Me.toolRegion.Size = New System.Drawing.Size(158, 24)
        Me.toolRegion.Text = "Region..."
        '
        'toolFullScreen
        '
        Me.toolFullScreen.Image = My.Resources.Resources.recordingAreaType_Fullscreen
        Me.toolFullScreen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.toolFullScreen.Name = "toolFullScreen"
        Me.toolFullScreen.Size = New System.Drawing.Size(158, 24)
        Me.toolFullScreen.Text = "Full Screen"
        '
        'toolAroundMouse
        '
        Me.toolAroundMouse.Image = My.Resources.Resources.recordingAreaType_AroundMouse
        Me.toolAroundMouse.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.toolAroundMouse.Name = "toolAroundMouse"
        Me.toolAroundMouse.Size = New System.Drawing.Size(158, 24)
        Me.toolAroundMouse.Text = "Around mouse"
        '
        'toolWebcam
        '
        Me.toolWebcam.Image = My.Resources.Resources.recordingAreaType_Webcam
        Me.toolWebcam.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.toolWebcam.Name = "toolWebcam"
        Me.toolWebcam.Size = New System.Drawing.Size(158, 24)
        Me.toolWebcam.Text = "Web cam"
        '
        'toolstripLine1
        '
        Me.toolstripLine1.Name = "toolstripLine1"
        Me.toolstripLine1.Size = New System.Drawing.Size(155, 6)
        '
        'toolOnlyAudio
        '
        Me.toolOnlyAudio.Image = My.Resources.Resources.recordingAreaType_OnlyAudio
        Me.toolOnlyAudio.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.toolOnlyAudio.Name = "toolOnlyAudio"
        Me.toolOnlyAudio.Size = New System.Drawing.Size(158, 24)
        Me.toolOnlyAudio.Text = "Only audio (MP3)"
        '
        'toolScreenshot
        '
        Me.toolScreenshot.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolCaptureCursor, Me.toolHideMeWhenScreenshot})
        Me.toolScreenshot.Image = My.Resources.Resources.screenshot1
        Me.toolScreenshot.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolScreenshot.Name = "toolScreenshot"
        Me.toolScreenshot.Size = New System.Drawing.Size(101, 28)
        Me.toolScreenshot.Text = "Screenshot"
        '
        'toolCaptureCursor
        '
        Me.toolCaptureCursor.Name = "toolCaptureCursor"
        Me.toolCaptureCursor.Size = New System.Drawing.Size(197, 22)
        Me.toolCaptureCursor.Text = "Capture Cursor"
        '
        'toolHideMeWhenScreenshot
        '
        Me.toolHideMeWhenScreenshot.Name = "toolHideMeWhenScreenshot"
        Me.toolHideMeWhenScreenshot.Size = New System.Drawing.Size(197, 22)
        Me.toolHideMeWhenScreenshot.Text = "Hide me when screenshot"
        '
        'toolConverter
        '
        Me.toolConverter.Image = My.Resources.Resources.convert
        Me.toolConverter.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.toolConverter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolConverter.Name = "toolConverter"
        Me.toolConverter.Size = New System.Drawing.Size(76, 28)
        Me.toolConverter.Text = "Converter"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 31)
        '
        'toolAudio
        '
        Me.toolAudio.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolNoneAudio, Me.toolstripLine2, Me.toolSystemSound, Me.toolDeviceSound, Me.toolBothSystemSoundAndDeviceSound})
        Me.toolAudio.Image = My.Resources.Resources.microphone
        Me.toolAudio.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolAudio.Name = "toolAudio"
        Me.toolAudio.Size = New System.Drawing.Size(71, 28)
        Me.toolAudio.Text = "Audio"
        '
        'toolNoneAudio
        '
        Me.toolNoneAudio.Name = "toolNoneAudio"
        Me.toolNoneAudio.Size = New System.Drawing.Size(256, 22)
        Me.toolNoneAudio.Text = "None"
        '
        'toolstripLine2
        '
        Me.toolstripLine2.Name = "toolstripLine2"
        Me.toolstripLine2.Size = New System.Drawing.Size(253, 6)
        '
        'toolSystemSound
        '
        Me.toolSystemSound.Checked = True
        Me.toolSystemSound.CheckState = System.Windows.Forms.CheckState.Checked
        Me.toolSystemSound.Name = "toolSystemSound"
        Me.toolSystemSound.Size = New System.Drawing.Size(256, 22)
        Me.toolSystemSound.Text = "System Sound"
        '
        'toolDeviceSound
        '
        Me.toolDeviceSound.Name = "toolDeviceSound"
        Me.toolDeviceSound.Size = New System.Drawing.Size(256, 22)
        Me.toolDeviceSound.Text = "Device Sound"
        '
        'toolBothSystemSoundAndDeviceSound
        '
        Me.toolBothSystemSoundAndDeviceSound.Name = "toolBothSystemSoundAndDeviceSound"
        Me.toolBothSystemSoundAndDeviceSound.Size = New System.Drawing.Size(256, 22)
        Me.toolBothSystemSoundAndDeviceSound.Text = "Both System Sound and Device Sound"
        '
        'toolTools
        '
        Me.toolTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolOptions, Me.toolCreateScheduleRecordTask, Me.toolLanguage})
        Me.toolTools.Image = My.Resources.Resources.settings
        Me.toolTools.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolTools.Name = "toolTools"
        Me.toolTools.Size = New System.Drawing.Size(69, 28)
        Me.toolTools.Text = "Tools"
        '
        'toolOptions
        '
        Me.toolOptions.Image = My.Resources.Resources.options
        Me.toolOptions.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.toolOptions.Name = "toolOptions"
        Me.toolOptions.Size = New System.Drawing.Size(221, 22)
        Me.toolOptions.Text = "Options..."
        '
        'toolCreateScheduleRecordTask
        '
        Me.toolCreateScheduleRecordTask.Image = My.Resources.Resources.calendar1
        Me.toolCreateScheduleRecordTask.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.toolCreateScheduleRecordTask.Name = "toolCreateScheduleRecordTask"
        Me.toolCreateScheduleRecordTask.Size = New System.Drawing.Size(221, 22)
        Me.toolCreateScheduleRecordTask.Text = "Create schedule record task..."
        '
        'toolLanguage
        '
        Me.toolLanguage.Name = "toolLanguage"
        Me.toolLanguage.Size = New System.Drawing.Size(221, 22)
        Me.toolLanguage.Text = "Language"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 31)
        '
        'toolShareTo
        '
        Me.toolShareTo.Image = My.Resources.Resources.shareTo
        Me.toolShareTo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolShareTo.Name = "toolShareTo"
        Me.toolShareTo.Size = New System.Drawing.Size(85, 28)
        Me.toolShareTo.Text = "Share to"
        '
        'toolHelp
        '
        Me.toolHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolOnlineHelp, Me.ToolStripMenuItem4, Me.toolRegister, Me.toolUpdates, Me.ToolStripMenuItem5, Me.toolViewLogs, Me.toolOpenForum, Me.toolFeedback, Me.toolAbout})
        Me.toolHelp.Image = My.Resources.Resources.help
        Me.toolHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolHelp.Name = "toolHelp"
        Me.toolHelp.Size = New System.Drawing.Size(65, 28)
        Me.toolHelp.Text = "Help"
        '
        'toolOnlineHelp
        '
        Me.toolOnlineHelp.Image = My.Resources.Resources.menuHelp
        Me.toolOnlineHelp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.toolOnlineHelp.Name = "toolOnlineHelp"
        Me.toolOnlineHelp.Size = New System.Drawing.Size(174, 22)
        Me.toolOnlineHelp.Text = "Online help"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(171, 6)
        '
        'toolRegister
        '
        Me.toolRegister.Image = My.Resources.Resources.register16
        Me.toolRegister.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.toolRegister.Name = "toolRegister"
        Me.toolRegister.Size = New System.Drawing.Size(174, 22)
        Me.toolRegister.Text = "Register..."
        '
        'toolUpdates
        '
        Me.toolUpdates.Image = My.Resources.Resources.check_for_updates
        Me.toolUpdates.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.toolUpdates.Name = "toolUpdates"
        Me.toolUpdates.Size = New System.Drawing.Size(174, 22)
        Me.toolUpdates.Text = "Check for updates..."
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(171, 6)
        '
        'toolViewLogs
        '
        Me.toolViewLogs.Name = "toolViewLogs"
        Me.toolViewLogs.Size = New System.Drawing.Size(174, 22)
        Me.toolViewLogs.Text = "View logs"
        '
        'toolFeedback
        '
        Me.toolFeedback.Image = My.Resources.Resources.feedback
        Me.toolFeedback.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.toolFeedback.Name = "toolFeedback"
        Me.toolFeedback.Size = New System.Drawing.Size(174, 22)
        Me.toolFeedback.Text = "Feedback..."
        '
        'toolAbout
        '
        Me.toolAbout.Image = My.Resources.Resources.menuAbout
        Me.toolAbout.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.toolAbout.Name = "toolAbout"
        Me.toolAbout.Size = New System.Drawing.Size(174, 22)
        Me.toolAbout.Text = "About..."
        '
        'toolOpenForum
        '
        Me.toolOpenForum.Image = My.Resources.Resources.forum
        Me.toolOpenForum.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.toolOpenForum.Name = "toolOpenForum"
        Me.toolOpenForum.Size = New System.Drawing.Size(174, 22)
        Me.toolOpenForum.Text = "Forum"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(740, 400)
        Me.Controls.Add(Me.p)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Screen Recording Suite"
        Me.cmsTray.ResumeLayout(False)
        Me.cmsListview.ResumeLayout(False)
        Me.p.ContainerPanel.ResumeLayout(False)
        Me.pBackground.ResumeLayout(False)
        Me.pContent.ResumeLayout(False)
        Me.pContent.PerformLayout()
        Me.MyPanel1.ResumeLayout(False)
        Me.MyPanel1.PerformLayout()
        Me.pControl.ResumeLayout(False)
        Me.pControl.PerformLayout()
        CType(Me.btnResize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.statusStrip.ResumeLayout(False)
        Me.statusStrip.PerformLayout()
        Me.pLatestNews.ResumeLayout(False)
        Me.pToolbar.ResumeLayout(False)
        Me.pToolbar.PerformLayout()
        Me.toolStrip.ResumeLayout(False)
        Me.toolStrip.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
