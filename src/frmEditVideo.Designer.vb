Partial Class frmEditVideo
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditVideo))
        Me.llShowLogs = New System.Windows.Forms.LinkLabel()
        Me.PanelLeftMenu = New System.Windows.Forms.Panel()
        Me.Ctl_options_menu_Subtitle = New ScreenRecordingSuite.ctl_options_menu()
        Me.Ctl_options_menu_Effect = New ScreenRecordingSuite.ctl_options_menu()
        Me.Ctl_options_menu_Crop = New ScreenRecordingSuite.ctl_options_menu()
        Me.Ctl_options_menu_Trim = New ScreenRecordingSuite.ctl_options_menu()
        Me.PanelBOTTOM = New System.Windows.Forms.Panel()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.PanelRight = New System.Windows.Forms.Panel()
        Me.TabControlActions = New System.Windows.Forms.TabControl()
        Me.TabPageTrim = New System.Windows.Forms.TabPage()
        Me.cbTrim = New System.Windows.Forms.CheckBox()
        Me.PanelTrim = New System.Windows.Forms.Panel()
        Me.btnResetTrim = New System.Windows.Forms.Button()
        Me.btnPlaySelection = New System.Windows.Forms.Button()
        Me.dtpTrimEndTime = New System.Windows.Forms.DateTimePicker()
        Me.dtpTrimStartTime = New System.Windows.Forms.DateTimePicker()
        Me.lblTrimDuration = New System.Windows.Forms.Label()
        Me.lblDuration = New System.Windows.Forms.Label()
        Me.lblTrimStartTime = New System.Windows.Forms.Label()
        Me.lblTrimEndTime = New System.Windows.Forms.Label()
        Me.TabPageCrop = New System.Windows.Forms.TabPage()
        Me.cbCrop = New System.Windows.Forms.CheckBox()
        Me.PanelCrop = New System.Windows.Forms.Panel()
        Me.nudTopMargin = New System.Windows.Forms.NumericUpDown()
        Me.nudLeftMargin = New System.Windows.Forms.NumericUpDown()
        Me.nudCropAreaHeight = New System.Windows.Forms.NumericUpDown()
        Me.nudCropAreaWidth = New System.Windows.Forms.NumericUpDown()
        Me.btnResetCrop = New System.Windows.Forms.Button()
        Me.lblTopMargin = New System.Windows.Forms.Label()
        Me.lblOriginalSize = New System.Windows.Forms.Label()
        Me.lblLeftMargin = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblCropAreaSize = New System.Windows.Forms.Label()
        Me.lblPositionCropArea = New System.Windows.Forms.Label()
        Me.lblOrginalSize = New System.Windows.Forms.Label()
        Me.TabPageEffects = New System.Windows.Forms.TabPage()
        Me.cbEffect = New System.Windows.Forms.CheckBox()
        Me.PanelEffect = New System.Windows.Forms.Panel()
        Me.nudAudioDelay = New System.Windows.Forms.NumericUpDown()
        Me.nudsaturation = New System.Windows.Forms.NumericUpDown()
        Me.nudcontrast = New System.Windows.Forms.NumericUpDown()
        Me.nudbrightness = New System.Windows.Forms.NumericUpDown()
        Me.btnResetEffect = New System.Windows.Forms.Button()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.lblAudioDelayTips = New System.Windows.Forms.Label()
        Me.lblDelay = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.lblContrast = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lblBrightness = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblSaturation = New System.Windows.Forms.Label()
        Me.TrackBarcontrast = New System.Windows.Forms.TrackBar()
        Me.TrackBarbrightness = New System.Windows.Forms.TrackBar()
        Me.TrackBarsaturation = New System.Windows.Forms.TrackBar()
        Me.TabPageSubtitles = New System.Windows.Forms.TabPage()
        Me.cbSubtitle = New System.Windows.Forms.CheckBox()
        Me.PanelSubtitle = New System.Windows.Forms.Panel()
        Me.nudSubtitlePos = New System.Windows.Forms.NumericUpDown()
        Me.nudSubtitleDelay = New System.Windows.Forms.NumericUpDown()
        Me.nudSubtitleSize = New System.Windows.Forms.NumericUpDown()
        Me.cbCodePage = New System.Windows.Forms.ComboBox()
        Me.fontComboBoxSubtitle = New System.Windows.Forms.ComboBox()
        Me.cbSubtitleBuildIn = New System.Windows.Forms.ComboBox()
        Me.txtSubtitlePath = New System.Windows.Forms.TextBox()
        Me.rbSubtitleBuildIn = New System.Windows.Forms.RadioButton()
        Me.rbSubtitlePlugIn = New System.Windows.Forms.RadioButton()
        Me.btnBrowseSubtitle = New System.Windows.Forms.Button()
        Me.llCodePageHelp = New System.Windows.Forms.LinkLabel()
        Me.lblSubtitlePos = New System.Windows.Forms.Label()
        Me.lblCodePage = New System.Windows.Forms.Label()
        Me.lblSubtitleSize = New System.Windows.Forms.Label()
        Me.lblSubtitleDelay = New System.Windows.Forms.Label()
        Me.lblFontName = New System.Windows.Forms.Label()
        Me.PanelTOP = New System.Windows.Forms.Panel()
        Me.PanelPlayer = New System.Windows.Forms.Panel()
        Me.player = New ScreenRecordingSuite.ctl_player()
        Me.PanelControl = New System.Windows.Forms.Panel()
        Me.player_trackbar = New ScreenRecordingSuite.ctl_player_trackbar()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.btnStopPlay = New System.Windows.Forms.PictureBox()
        Me.btnStartPlay = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.btnVolume = New System.Windows.Forms.PictureBox()
        Me.TrackBarVolume = New ScreenRecordingSuite.myVolume()
        Me.lblPlayedTime = New System.Windows.Forms.Label()
        Me.panelTrimBar = New System.Windows.Forms.Panel()
        Me.trimBar = New ScreenRecordingSuite.ApowersoftRangeBar()
        Me.btnResize = New System.Windows.Forms.PictureBox()
        Me.TimerOpacity = New System.Windows.Forms.Timer(Me.components)
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.p = New ScreenRecordingSuite.CaptionFrame()
        Me.cbKeepAspect = New System.Windows.Forms.CheckBox()
        Me.PanelLeftMenu.SuspendLayout()
        Me.PanelBOTTOM.SuspendLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelRight.SuspendLayout()
        Me.TabControlActions.SuspendLayout()
        Me.TabPageTrim.SuspendLayout()
        Me.PanelTrim.SuspendLayout()
        Me.TabPageCrop.SuspendLayout()
        Me.PanelCrop.SuspendLayout()
        CType(Me.nudTopMargin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLeftMargin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCropAreaHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCropAreaWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageEffects.SuspendLayout()
        Me.PanelEffect.SuspendLayout()
        CType(Me.nudAudioDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudsaturation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudcontrast, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudbrightness, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarcontrast, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarbrightness, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarsaturation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageSubtitles.SuspendLayout()
        Me.PanelSubtitle.SuspendLayout()
        CType(Me.nudSubtitlePos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSubtitleDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSubtitleSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelTOP.SuspendLayout()
        Me.PanelPlayer.SuspendLayout()
        Me.PanelControl.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnStopPlay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnStartPlay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelTrimBar.SuspendLayout()
        CType(Me.btnResize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'llShowLogs
        '
        Me.llShowLogs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.llShowLogs.AutoSize = True
        Me.llShowLogs.Location = New System.Drawing.Point(173, 566)
        Me.llShowLogs.Name = "llShowLogs"
        Me.llShowLogs.Size = New System.Drawing.Size(55, 13)
        Me.llShowLogs.TabIndex = 123
        Me.llShowLogs.TabStop = True
        Me.llShowLogs.Text = "Show logs"
        Me.llShowLogs.Visible = False
        '
        'PanelLeftMenu
        '
        Me.PanelLeftMenu.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.PanelLeftMenu.Controls.Add(Me.Ctl_options_menu_Subtitle)
        Me.PanelLeftMenu.Controls.Add(Me.Ctl_options_menu_Effect)
        Me.PanelLeftMenu.Controls.Add(Me.Ctl_options_menu_Crop)
        Me.PanelLeftMenu.Controls.Add(Me.Ctl_options_menu_Trim)
        Me.PanelLeftMenu.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelLeftMenu.ForeColor = System.Drawing.Color.Black
        Me.PanelLeftMenu.Location = New System.Drawing.Point(0, 0)
        Me.PanelLeftMenu.Name = "PanelLeftMenu"
        Me.PanelLeftMenu.Size = New System.Drawing.Size(124, 110)
        Me.PanelLeftMenu.TabIndex = 2
        '
        'Ctl_options_menu_Subtitle
        '
        Me.Ctl_options_menu_Subtitle.BackColor = System.Drawing.Color.Transparent
        Me.Ctl_options_menu_Subtitle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ctl_options_menu_Subtitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.Ctl_options_menu_Subtitle.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Ctl_options_menu_Subtitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Ctl_options_menu_Subtitle.Location = New System.Drawing.Point(0, 84)
        Me.Ctl_options_menu_Subtitle.MenuImage = My.Resources.Resources.edit_menu_subtitle
        Me.Ctl_options_menu_Subtitle.MenuTitle = "Subtitle"
        Me.Ctl_options_menu_Subtitle.Name = "Ctl_options_menu_Subtitle"
        Me.Ctl_options_menu_Subtitle.Padding = New System.Windows.Forms.Padding(2)
        Me.Ctl_options_menu_Subtitle.Selected = False
        Me.Ctl_options_menu_Subtitle.Size = New System.Drawing.Size(124, 28)
        Me.Ctl_options_menu_Subtitle.TabIndex = 3
        '
        'Ctl_options_menu_Effect
        '
        Me.Ctl_options_menu_Effect.BackColor = System.Drawing.Color.Transparent
        Me.Ctl_options_menu_Effect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ctl_options_menu_Effect.Dock = System.Windows.Forms.DockStyle.Top
        Me.Ctl_options_menu_Effect.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Ctl_options_menu_Effect.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Ctl_options_menu_Effect.Location = New System.Drawing.Point(0, 56)
        Me.Ctl_options_menu_Effect.MenuImage = My.Resources.Resources.edit_menu_effects
        Me.Ctl_options_menu_Effect.MenuTitle = "Effect"
        Me.Ctl_options_menu_Effect.Name = "Ctl_options_menu_Effect"
        Me.Ctl_options_menu_Effect.Padding = New System.Windows.Forms.Padding(2)
        Me.Ctl_options_menu_Effect.Selected = False
        Me.Ctl_options_menu_Effect.Size = New System.Drawing.Size(124, 28)
        Me.Ctl_options_menu_Effect.TabIndex = 2
        '
        'Ctl_options_menu_Crop
        '
        Me.Ctl_options_menu_Crop.BackColor = System.Drawing.Color.Transparent
        Me.Ctl_options_menu_Crop.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ctl_options_menu_Crop.Dock = System.Windows.Forms.DockStyle.Top
        Me.Ctl_options_menu_Crop.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Ctl_options_menu_Crop.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Ctl_options_menu_Crop.Location = New System.Drawing.Point(0, 28)
        Me.Ctl_options_menu_Crop.MenuImage = My.Resources.Resources.edit_menu_crop
        Me.Ctl_options_menu_Crop.MenuTitle = "Crop"
        Me.Ctl_options_menu_Crop.Name = "Ctl_options_menu_Crop"
        Me.Ctl_options_menu_Crop.Padding = New System.Windows.Forms.Padding(2)
        Me.Ctl_options_menu_Crop.Selected = False
        Me.Ctl_options_menu_Crop.Size = New System.Drawing.Size(124, 28)
        Me.Ctl_options_menu_Crop.TabIndex = 1
        '
        'Ctl_options_menu_Trim
        '
        Me.Ctl_options_menu_Trim.BackColor = System.Drawing.Color.Transparent
        Me.Ctl_options_menu_Trim.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ctl_options_menu_Trim.Dock = System.Windows.Forms.DockStyle.Top
        Me.Ctl_options_menu_Trim.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Ctl_options_menu_Trim.Location = New System.Drawing.Point(0, 0)
        Me.Ctl_options_menu_Trim.MenuImage = My.Resources.Resources.edit_menu_trim
        Me.Ctl_options_menu_Trim.MenuTitle = "Trim"
        Me.Ctl_options_menu_Trim.Name = "Ctl_options_menu_Trim"
        Me.Ctl_options_menu_Trim.Padding = New System.Windows.Forms.Padding(2)
        Me.Ctl_options_menu_Trim.Selected = False
        Me.Ctl_options_menu_Trim.Size = New System.Drawing.Size(124, 28)
        Me.Ctl_options_menu_Trim.TabIndex = 0
        '
        'PanelBOTTOM
        '
        Me.PanelBOTTOM.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelBOTTOM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelBOTTOM.Controls.Add(Me.PictureBox8)
        Me.PanelBOTTOM.Controls.Add(Me.PanelRight)
        Me.PanelBOTTOM.Controls.Add(Me.PanelLeftMenu)
        Me.PanelBOTTOM.Location = New System.Drawing.Point(0, 445)
        Me.PanelBOTTOM.Name = "PanelBOTTOM"
        Me.PanelBOTTOM.Size = New System.Drawing.Size(740, 112)
        Me.PanelBOTTOM.TabIndex = 128
        '
        'PictureBox8
        '
        Me.PictureBox8.BackColor = System.Drawing.Color.Silver
        Me.PictureBox8.Dock = System.Windows.Forms.DockStyle.Left
        Me.PictureBox8.Location = New System.Drawing.Point(124, 0)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(2, 110)
        Me.PictureBox8.TabIndex = 4
        Me.PictureBox8.TabStop = False
        '
        'PanelRight
        '
        Me.PanelRight.Controls.Add(Me.TabControlActions)
        Me.PanelRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelRight.Location = New System.Drawing.Point(124, 0)
        Me.PanelRight.Name = "PanelRight"
        Me.PanelRight.Size = New System.Drawing.Size(614, 110)
        Me.PanelRight.TabIndex = 3
        '
        'TabControlActions
        '
        Me.TabControlActions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControlActions.Controls.Add(Me.TabPageTrim)
        Me.TabControlActions.Controls.Add(Me.TabPageCrop)
        Me.TabControlActions.Controls.Add(Me.TabPageEffects)
        Me.TabControlActions.Controls.Add(Me.TabPageSubtitles)
        Me.TabControlActions.Location = New System.Drawing.Point(-11, -26)
        Me.TabControlActions.Name = "TabControlActions"
        Me.TabControlActions.SelectedIndex = 0
        Me.TabControlActions.Size = New System.Drawing.Size(637, 156)
        Me.TabControlActions.TabIndex = 0
        '
        'TabPageTrim
        '
        Me.TabPageTrim.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.TabPageTrim.Controls.Add(Me.cbTrim)
        Me.TabPageTrim.Controls.Add(Me.PanelTrim)
        Me.TabPageTrim.ForeColor = System.Drawing.Color.Black
        Me.TabPageTrim.Location = New System.Drawing.Point(4, 22)
        Me.TabPageTrim.Name = "TabPageTrim"
        Me.TabPageTrim.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageTrim.Size = New System.Drawing.Size(629, 130)
        Me.TabPageTrim.TabIndex = 0
        Me.TabPageTrim.Text = "Trim"
        '
        'cbTrim
        '
        Me.cbTrim.AutoSize = True
        Me.cbTrim.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbTrim.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTrim.Location = New System.Drawing.Point(25, 10)
        Me.cbTrim.Name = "cbTrim"
        Me.cbTrim.Size = New System.Drawing.Size(89, 17)
        Me.cbTrim.TabIndex = 122
        Me.cbTrim.Text = "Enable Trim"
        Me.cbTrim.UseVisualStyleBackColor = True
        '
        'PanelTrim
        '
        Me.PanelTrim.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelTrim.BackColor = System.Drawing.Color.Transparent
        Me.PanelTrim.Controls.Add(Me.btnResetTrim)
        Me.PanelTrim.Controls.Add(Me.btnPlaySelection)
        Me.PanelTrim.Controls.Add(Me.dtpTrimEndTime)
        Me.PanelTrim.Controls.Add(Me.dtpTrimStartTime)
        Me.PanelTrim.Controls.Add(Me.lblTrimDuration)
        Me.PanelTrim.Controls.Add(Me.lblDuration)
        Me.PanelTrim.Controls.Add(Me.lblTrimStartTime)
        Me.PanelTrim.Controls.Add(Me.lblTrimEndTime)
        Me.PanelTrim.Location = New System.Drawing.Point(25, 33)
        Me.PanelTrim.Name = "PanelTrim"
        Me.PanelTrim.Size = New System.Drawing.Size(589, 75)
        Me.PanelTrim.TabIndex = 9
        '
        'btnResetTrim
        '
        Me.btnResetTrim.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnResetTrim.Location = New System.Drawing.Point(502, 42)
        Me.btnResetTrim.Name = "btnResetTrim"
        Me.btnResetTrim.Size = New System.Drawing.Size(75, 24)
        Me.btnResetTrim.TabIndex = 125
        Me.btnResetTrim.Text = "Reset"
        '
        'btnPlaySelection
        '
        Me.btnPlaySelection.Location = New System.Drawing.Point(370, 9)
        Me.btnPlaySelection.Name = "btnPlaySelection"
        Me.btnPlaySelection.Size = New System.Drawing.Size(95, 24)
        Me.btnPlaySelection.TabIndex = 124
        Me.btnPlaySelection.Text = "Play section"
        '
        'dtpTrimEndTime
        '
        Me.dtpTrimEndTime.CustomFormat = "HH:mm:ss"
        Me.dtpTrimEndTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTrimEndTime.Location = New System.Drawing.Point(273, 9)
        Me.dtpTrimEndTime.Name = "dtpTrimEndTime"
        Me.dtpTrimEndTime.ShowUpDown = True
        Me.dtpTrimEndTime.Size = New System.Drawing.Size(82, 21)
        Me.dtpTrimEndTime.TabIndex = 122
        '
        'dtpTrimStartTime
        '
        Me.dtpTrimStartTime.CalendarMonthBackground = System.Drawing.Color.Gray
        Me.dtpTrimStartTime.CustomFormat = "HH:mm:ss"
        Me.dtpTrimStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTrimStartTime.Location = New System.Drawing.Point(96, 9)
        Me.dtpTrimStartTime.Name = "dtpTrimStartTime"
        Me.dtpTrimStartTime.ShowUpDown = True
        Me.dtpTrimStartTime.Size = New System.Drawing.Size(91, 21)
        Me.dtpTrimStartTime.TabIndex = 121
        '
        'lblTrimDuration
        '
        Me.lblTrimDuration.AutoSize = True
        Me.lblTrimDuration.BackColor = System.Drawing.Color.Transparent
        Me.lblTrimDuration.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrimDuration.Location = New System.Drawing.Point(89, 40)
        Me.lblTrimDuration.Name = "lblTrimDuration"
        Me.lblTrimDuration.Size = New System.Drawing.Size(55, 13)
        Me.lblTrimDuration.TabIndex = 119
        Me.lblTrimDuration.Text = "02:00:34"
        '
        'lblDuration
        '
        Me.lblDuration.AutoSize = True
        Me.lblDuration.BackColor = System.Drawing.Color.Transparent
        Me.lblDuration.Location = New System.Drawing.Point(15, 39)
        Me.lblDuration.Name = "lblDuration"
        Me.lblDuration.Size = New System.Drawing.Size(52, 13)
        Me.lblDuration.TabIndex = 118
        Me.lblDuration.Text = "Duration:"
        '
        'lblTrimStartTime
        '
        Me.lblTrimStartTime.AutoEllipsis = True
        Me.lblTrimStartTime.AutoSize = True
        Me.lblTrimStartTime.BackColor = System.Drawing.Color.Transparent
        Me.lblTrimStartTime.Location = New System.Drawing.Point(15, 10)
        Me.lblTrimStartTime.Name = "lblTrimStartTime"
        Me.lblTrimStartTime.Size = New System.Drawing.Size(76, 13)
        Me.lblTrimStartTime.TabIndex = 114
        Me.lblTrimStartTime.Text = "Set start time:"
        '
        'lblTrimEndTime
        '
        Me.lblTrimEndTime.AutoEllipsis = True
        Me.lblTrimEndTime.AutoSize = True
        Me.lblTrimEndTime.BackColor = System.Drawing.Color.Transparent
        Me.lblTrimEndTime.Location = New System.Drawing.Point(193, 13)
        Me.lblTrimEndTime.Name = "lblTrimEndTime"
        Me.lblTrimEndTime.Size = New System.Drawing.Size(71, 13)
        Me.lblTrimEndTime.TabIndex = 115
        Me.lblTrimEndTime.Text = "Set end time:"
        '
        'TabPageCrop
        '
        Me.TabPageCrop.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.TabPageCrop.Controls.Add(Me.cbCrop)
        Me.TabPageCrop.Controls.Add(Me.PanelCrop)
        Me.TabPageCrop.ForeColor = System.Drawing.Color.Black
        Me.TabPageCrop.Location = New System.Drawing.Point(4, 22)
        Me.TabPageCrop.Name = "TabPageCrop"
        Me.TabPageCrop.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageCrop.Size = New System.Drawing.Size(629, 130)
        Me.TabPageCrop.TabIndex = 1
        Me.TabPageCrop.Text = "Crop"
        '
        'cbCrop
        '
        Me.cbCrop.AutoSize = True
        Me.cbCrop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbCrop.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCrop.Location = New System.Drawing.Point(25, 10)
        Me.cbCrop.Name = "cbCrop"
        Me.cbCrop.Size = New System.Drawing.Size(89, 17)
        Me.cbCrop.TabIndex = 118
        Me.cbCrop.Text = "Enable Crop"
        Me.cbCrop.UseVisualStyleBackColor = True
        '
        'PanelCrop
        '
        Me.PanelCrop.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelCrop.BackColor = System.Drawing.Color.Transparent
        Me.PanelCrop.Controls.Add(Me.nudTopMargin)
        Me.PanelCrop.Controls.Add(Me.nudLeftMargin)
        Me.PanelCrop.Controls.Add(Me.nudCropAreaHeight)
        Me.PanelCrop.Controls.Add(Me.nudCropAreaWidth)
        Me.PanelCrop.Controls.Add(Me.btnResetCrop)
        Me.PanelCrop.Controls.Add(Me.lblTopMargin)
        Me.PanelCrop.Controls.Add(Me.lblOriginalSize)
        Me.PanelCrop.Controls.Add(Me.lblLeftMargin)
        Me.PanelCrop.Controls.Add(Me.Label14)
        Me.PanelCrop.Controls.Add(Me.lblCropAreaSize)
        Me.PanelCrop.Controls.Add(Me.lblPositionCropArea)
        Me.PanelCrop.Controls.Add(Me.lblOrginalSize)
        Me.PanelCrop.Location = New System.Drawing.Point(25, 33)
        Me.PanelCrop.Name = "PanelCrop"
        Me.PanelCrop.Size = New System.Drawing.Size(589, 81)
        Me.PanelCrop.TabIndex = 9
        '
        'nudTopMargin
        '
        Me.nudTopMargin.Location = New System.Drawing.Point(414, 48)
        Me.nudTopMargin.Name = "nudTopMargin"
        Me.nudTopMargin.Size = New System.Drawing.Size(61, 21)
        Me.nudTopMargin.TabIndex = 134
        Me.nudTopMargin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'nudLeftMargin
        '
        Me.nudLeftMargin.Location = New System.Drawing.Point(268, 48)
        Me.nudLeftMargin.Name = "nudLeftMargin"
        Me.nudLeftMargin.Size = New System.Drawing.Size(61, 21)
        Me.nudLeftMargin.TabIndex = 133
        Me.nudLeftMargin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'nudCropAreaHeight
        '
        Me.nudCropAreaHeight.Location = New System.Drawing.Point(113, 48)
        Me.nudCropAreaHeight.Name = "nudCropAreaHeight"
        Me.nudCropAreaHeight.Size = New System.Drawing.Size(61, 21)
        Me.nudCropAreaHeight.TabIndex = 132
        Me.nudCropAreaHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'nudCropAreaWidth
        '
        Me.nudCropAreaWidth.Location = New System.Drawing.Point(24, 48)
        Me.nudCropAreaWidth.Name = "nudCropAreaWidth"
        Me.nudCropAreaWidth.Size = New System.Drawing.Size(61, 21)
        Me.nudCropAreaWidth.TabIndex = 131
        Me.nudCropAreaWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnResetCrop
        '
        Me.btnResetCrop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnResetCrop.Location = New System.Drawing.Point(507, 48)
        Me.btnResetCrop.Name = "btnResetCrop"
        Me.btnResetCrop.Size = New System.Drawing.Size(75, 24)
        Me.btnResetCrop.TabIndex = 126
        Me.btnResetCrop.Text = "Reset"
        '
        'lblTopMargin
        '
        Me.lblTopMargin.AutoEllipsis = True
        Me.lblTopMargin.AutoSize = True
        Me.lblTopMargin.BackColor = System.Drawing.Color.Transparent
        Me.lblTopMargin.Location = New System.Drawing.Point(344, 51)
        Me.lblTopMargin.Name = "lblTopMargin"
        Me.lblTopMargin.Size = New System.Drawing.Size(64, 13)
        Me.lblTopMargin.TabIndex = 14
        Me.lblTopMargin.Text = "Top Margin:"
        '
        'lblOriginalSize
        '
        Me.lblOriginalSize.AutoEllipsis = True
        Me.lblOriginalSize.AutoSize = True
        Me.lblOriginalSize.BackColor = System.Drawing.Color.Transparent
        Me.lblOriginalSize.Location = New System.Drawing.Point(21, 6)
        Me.lblOriginalSize.Name = "lblOriginalSize"
        Me.lblOriginalSize.Size = New System.Drawing.Size(69, 13)
        Me.lblOriginalSize.TabIndex = 2
        Me.lblOriginalSize.Text = "Original Size:"
        '
        'lblLeftMargin
        '
        Me.lblLeftMargin.AutoEllipsis = True
        Me.lblLeftMargin.AutoSize = True
        Me.lblLeftMargin.BackColor = System.Drawing.Color.Transparent
        Me.lblLeftMargin.Location = New System.Drawing.Point(197, 51)
        Me.lblLeftMargin.Name = "lblLeftMargin"
        Me.lblLeftMargin.Size = New System.Drawing.Size(65, 13)
        Me.lblLeftMargin.TabIndex = 13
        Me.lblLeftMargin.Text = "Left Margin:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(94, 50)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(13, 13)
        Me.Label14.TabIndex = 9
        Me.Label14.Text = "x"
        '
        'lblCropAreaSize
        '
        Me.lblCropAreaSize.AutoSize = True
        Me.lblCropAreaSize.BackColor = System.Drawing.Color.Transparent
        Me.lblCropAreaSize.Location = New System.Drawing.Point(21, 27)
        Me.lblCropAreaSize.Name = "lblCropAreaSize"
        Me.lblCropAreaSize.Size = New System.Drawing.Size(82, 13)
        Me.lblCropAreaSize.TabIndex = 6
        Me.lblCropAreaSize.Text = "Crop Area Size:"
        '
        'lblPositionCropArea
        '
        Me.lblPositionCropArea.AutoSize = True
        Me.lblPositionCropArea.BackColor = System.Drawing.Color.Transparent
        Me.lblPositionCropArea.Location = New System.Drawing.Point(189, 27)
        Me.lblPositionCropArea.Name = "lblPositionCropArea"
        Me.lblPositionCropArea.Size = New System.Drawing.Size(113, 13)
        Me.lblPositionCropArea.TabIndex = 10
        Me.lblPositionCropArea.Text = "Position of Crop Area:"
        '
        'lblOrginalSize
        '
        Me.lblOrginalSize.AutoSize = True
        Me.lblOrginalSize.BackColor = System.Drawing.Color.Transparent
        Me.lblOrginalSize.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrginalSize.Location = New System.Drawing.Point(105, 6)
        Me.lblOrginalSize.Name = "lblOrginalSize"
        Me.lblOrginalSize.Size = New System.Drawing.Size(56, 13)
        Me.lblOrginalSize.TabIndex = 3
        Me.lblOrginalSize.Text = "720x576"
        '
        'TabPageEffects
        '
        Me.TabPageEffects.Controls.Add(Me.cbEffect)
        Me.TabPageEffects.Controls.Add(Me.PanelEffect)
        Me.TabPageEffects.ForeColor = System.Drawing.Color.Black
        Me.TabPageEffects.Location = New System.Drawing.Point(4, 22)
        Me.TabPageEffects.Name = "TabPageEffects"
        Me.TabPageEffects.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageEffects.Size = New System.Drawing.Size(629, 130)
        Me.TabPageEffects.TabIndex = 2
        Me.TabPageEffects.Text = "Effects"
        '
        'cbEffect
        '
        Me.cbEffect.AutoSize = True
        Me.cbEffect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbEffect.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbEffect.Location = New System.Drawing.Point(25, 10)
        Me.cbEffect.Name = "cbEffect"
        Me.cbEffect.Size = New System.Drawing.Size(95, 17)
        Me.cbEffect.TabIndex = 119
        Me.cbEffect.Text = "Enable Effect"
        Me.cbEffect.UseVisualStyleBackColor = True
        '
        'PanelEffect
        '
        Me.PanelEffect.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelEffect.Controls.Add(Me.nudAudioDelay)
        Me.PanelEffect.Controls.Add(Me.nudsaturation)
        Me.PanelEffect.Controls.Add(Me.nudcontrast)
        Me.PanelEffect.Controls.Add(Me.nudbrightness)
        Me.PanelEffect.Controls.Add(Me.btnResetEffect)
        Me.PanelEffect.Controls.Add(Me.PictureBox4)
        Me.PanelEffect.Controls.Add(Me.lblAudioDelayTips)
        Me.PanelEffect.Controls.Add(Me.lblDelay)
        Me.PanelEffect.Controls.Add(Me.PictureBox3)
        Me.PanelEffect.Controls.Add(Me.lblContrast)
        Me.PanelEffect.Controls.Add(Me.PictureBox2)
        Me.PanelEffect.Controls.Add(Me.lblBrightness)
        Me.PanelEffect.Controls.Add(Me.PictureBox1)
        Me.PanelEffect.Controls.Add(Me.lblSaturation)
        Me.PanelEffect.Controls.Add(Me.TrackBarcontrast)
        Me.PanelEffect.Controls.Add(Me.TrackBarbrightness)
        Me.PanelEffect.Controls.Add(Me.TrackBarsaturation)
        Me.PanelEffect.Location = New System.Drawing.Point(25, 33)
        Me.PanelEffect.Name = "PanelEffect"
        Me.PanelEffect.Size = New System.Drawing.Size(585, 81)
        Me.PanelEffect.TabIndex = 9
        '
        'nudAudioDelay
        '
        Me.nudAudioDelay.Location = New System.Drawing.Point(496, 11)
        Me.nudAudioDelay.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.nudAudioDelay.Name = "nudAudioDelay"
        Me.nudAudioDelay.Size = New System.Drawing.Size(48, 21)
        Me.nudAudioDelay.TabIndex = 132
        Me.nudAudioDelay.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'nudsaturation
        '
        Me.nudsaturation.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudsaturation.Location = New System.Drawing.Point(326, 53)
        Me.nudsaturation.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
        Me.nudsaturation.Minimum = New Decimal(New Integer() {90, 0, 0, -2147483648})
        Me.nudsaturation.Name = "nudsaturation"
        Me.nudsaturation.Size = New System.Drawing.Size(51, 21)
        Me.nudsaturation.TabIndex = 131
        Me.nudsaturation.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'nudcontrast
        '
        Me.nudcontrast.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudcontrast.Location = New System.Drawing.Point(326, 5)
        Me.nudcontrast.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
        Me.nudcontrast.Minimum = New Decimal(New Integer() {90, 0, 0, -2147483648})
        Me.nudcontrast.Name = "nudcontrast"
        Me.nudcontrast.Size = New System.Drawing.Size(51, 21)
        Me.nudcontrast.TabIndex = 120
        Me.nudcontrast.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'nudbrightness
        '
        Me.nudbrightness.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudbrightness.Location = New System.Drawing.Point(326, 29)
        Me.nudbrightness.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
        Me.nudbrightness.Minimum = New Decimal(New Integer() {90, 0, 0, -2147483648})
        Me.nudbrightness.Name = "nudbrightness"
        Me.nudbrightness.Size = New System.Drawing.Size(51, 21)
        Me.nudbrightness.TabIndex = 130
        Me.nudbrightness.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnResetEffect
        '
        Me.btnResetEffect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnResetEffect.Location = New System.Drawing.Point(498, 49)
        Me.btnResetEffect.Name = "btnResetEffect"
        Me.btnResetEffect.Size = New System.Drawing.Size(75, 24)
        Me.btnResetEffect.TabIndex = 129
        Me.btnResetEffect.Text = "Reset"
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = My.Resources.Resources.Audio_Delay
        Me.PictureBox4.Location = New System.Drawing.Point(405, 11)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox4.TabIndex = 124
        Me.PictureBox4.TabStop = False
        '
        'lblAudioDelayTips
        '
        Me.lblAudioDelayTips.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAudioDelayTips.AutoEllipsis = True
        Me.lblAudioDelayTips.BackColor = System.Drawing.Color.Transparent
        Me.lblAudioDelayTips.Location = New System.Drawing.Point(402, 35)
        Me.lblAudioDelayTips.Name = "lblAudioDelayTips"
        Me.lblAudioDelayTips.Size = New System.Drawing.Size(171, 34)
        Me.lblAudioDelayTips.TabIndex = 123
        Me.lblAudioDelayTips.Text = "Negative values delay the audio, and positive values delay the video."
        '
        'lblDelay
        '
        Me.lblDelay.AutoSize = True
        Me.lblDelay.BackColor = System.Drawing.Color.Transparent
        Me.lblDelay.Location = New System.Drawing.Point(432, 15)
        Me.lblDelay.Name = "lblDelay"
        Me.lblDelay.Size = New System.Drawing.Size(62, 13)
        Me.lblDelay.TabIndex = 121
        Me.lblDelay.Text = "Delay(sec):"
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = My.Resources.Resources.Saturation
        Me.PictureBox3.Location = New System.Drawing.Point(15, 50)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 120
        Me.PictureBox3.TabStop = False
        '
        'lblContrast
        '
        Me.lblContrast.AutoSize = True
        Me.lblContrast.BackColor = System.Drawing.Color.Transparent
        Me.lblContrast.Location = New System.Drawing.Point(52, 7)
        Me.lblContrast.Name = "lblContrast"
        Me.lblContrast.Size = New System.Drawing.Size(53, 13)
        Me.lblContrast.TabIndex = 12
        Me.lblContrast.Text = "Contrast:"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.Brightness
        Me.PictureBox2.Location = New System.Drawing.Point(15, 26)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 119
        Me.PictureBox2.TabStop = False
        '
        'lblBrightness
        '
        Me.lblBrightness.AutoSize = True
        Me.lblBrightness.BackColor = System.Drawing.Color.Transparent
        Me.lblBrightness.Location = New System.Drawing.Point(52, 31)
        Me.lblBrightness.Name = "lblBrightness"
        Me.lblBrightness.Size = New System.Drawing.Size(61, 13)
        Me.lblBrightness.TabIndex = 13
        Me.lblBrightness.Text = "Brightness:"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.Contrast
        Me.PictureBox1.Location = New System.Drawing.Point(15, 2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 118
        Me.PictureBox1.TabStop = False
        '
        'lblSaturation
        '
        Me.lblSaturation.AutoSize = True
        Me.lblSaturation.BackColor = System.Drawing.Color.Transparent
        Me.lblSaturation.Location = New System.Drawing.Point(52, 55)
        Me.lblSaturation.Name = "lblSaturation"
        Me.lblSaturation.Size = New System.Drawing.Size(61, 13)
        Me.lblSaturation.TabIndex = 14
        Me.lblSaturation.Text = "Saturation:"
        '
        'TrackBarcontrast
        '
        Me.TrackBarcontrast.AutoSize = False
        Me.TrackBarcontrast.Location = New System.Drawing.Point(120, 5)
        Me.TrackBarcontrast.Maximum = 90
        Me.TrackBarcontrast.Minimum = -90
        Me.TrackBarcontrast.Name = "TrackBarcontrast"
        Me.TrackBarcontrast.Size = New System.Drawing.Size(210, 22)
        Me.TrackBarcontrast.TabIndex = 15
        Me.TrackBarcontrast.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'TrackBarbrightness
        '
        Me.TrackBarbrightness.AutoSize = False
        Me.TrackBarbrightness.Location = New System.Drawing.Point(120, 29)
        Me.TrackBarbrightness.Maximum = 90
        Me.TrackBarbrightness.Minimum = -90
        Me.TrackBarbrightness.Name = "TrackBarbrightness"
        Me.TrackBarbrightness.Size = New System.Drawing.Size(210, 22)
        Me.TrackBarbrightness.TabIndex = 16
        Me.TrackBarbrightness.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'TrackBarsaturation
        '
        Me.TrackBarsaturation.AutoSize = False
        Me.TrackBarsaturation.Location = New System.Drawing.Point(120, 53)
        Me.TrackBarsaturation.Maximum = 90
        Me.TrackBarsaturation.Minimum = -90
        Me.TrackBarsaturation.Name = "TrackBarsaturation"
        Me.TrackBarsaturation.Size = New System.Drawing.Size(210, 22)
        Me.TrackBarsaturation.TabIndex = 17
        Me.TrackBarsaturation.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'TabPageSubtitles
        '
        Me.TabPageSubtitles.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.TabPageSubtitles.Controls.Add(Me.cbSubtitle)
        Me.TabPageSubtitles.Controls.Add(Me.PanelSubtitle)
        Me.TabPageSubtitles.ForeColor = System.Drawing.Color.Black
        Me.TabPageSubtitles.Location = New System.Drawing.Point(4, 22)
        Me.TabPageSubtitles.Name = "TabPageSubtitles"
        Me.TabPageSubtitles.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageSubtitles.Size = New System.Drawing.Size(629, 130)
        Me.TabPageSubtitles.TabIndex = 3
        Me.TabPageSubtitles.Text = "Subtitles"
        '
        'cbSubtitle
        '
        Me.cbSubtitle.AutoSize = True
        Me.cbSubtitle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSubtitle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSubtitle.Location = New System.Drawing.Point(25, 10)
        Me.cbSubtitle.Name = "cbSubtitle"
        Me.cbSubtitle.Size = New System.Drawing.Size(107, 17)
        Me.cbSubtitle.TabIndex = 120
        Me.cbSubtitle.Text = "Enable Subtitle"
        Me.cbSubtitle.UseVisualStyleBackColor = True
        '
        'PanelSubtitle
        '
        Me.PanelSubtitle.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelSubtitle.Controls.Add(Me.nudSubtitlePos)
        Me.PanelSubtitle.Controls.Add(Me.nudSubtitleDelay)
        Me.PanelSubtitle.Controls.Add(Me.nudSubtitleSize)
        Me.PanelSubtitle.Controls.Add(Me.cbCodePage)
        Me.PanelSubtitle.Controls.Add(Me.fontComboBoxSubtitle)
        Me.PanelSubtitle.Controls.Add(Me.cbSubtitleBuildIn)
        Me.PanelSubtitle.Controls.Add(Me.txtSubtitlePath)
        Me.PanelSubtitle.Controls.Add(Me.rbSubtitleBuildIn)
        Me.PanelSubtitle.Controls.Add(Me.rbSubtitlePlugIn)
        Me.PanelSubtitle.Controls.Add(Me.btnBrowseSubtitle)
        Me.PanelSubtitle.Controls.Add(Me.llCodePageHelp)
        Me.PanelSubtitle.Controls.Add(Me.lblSubtitlePos)
        Me.PanelSubtitle.Controls.Add(Me.lblCodePage)
        Me.PanelSubtitle.Controls.Add(Me.lblSubtitleSize)
        Me.PanelSubtitle.Controls.Add(Me.lblSubtitleDelay)
        Me.PanelSubtitle.Controls.Add(Me.lblFontName)
        Me.PanelSubtitle.Location = New System.Drawing.Point(25, 33)
        Me.PanelSubtitle.Name = "PanelSubtitle"
        Me.PanelSubtitle.Size = New System.Drawing.Size(589, 87)
        Me.PanelSubtitle.TabIndex = 9
        '
        'nudSubtitlePos
        '
        Me.nudSubtitlePos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudSubtitlePos.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudSubtitlePos.Location = New System.Drawing.Point(510, 56)
        Me.nudSubtitlePos.Name = "nudSubtitlePos"
        Me.nudSubtitlePos.Size = New System.Drawing.Size(51, 21)
        Me.nudSubtitlePos.TabIndex = 177
        Me.nudSubtitlePos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudSubtitlePos.Value = New Decimal(New Integer() {95, 0, 0, 0})
        '
        'nudSubtitleDelay
        '
        Me.nudSubtitleDelay.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudSubtitleDelay.Location = New System.Drawing.Point(380, 56)
        Me.nudSubtitleDelay.Maximum = New Decimal(New Integer() {1200, 0, 0, 0})
        Me.nudSubtitleDelay.Minimum = New Decimal(New Integer() {1200, 0, 0, -2147483648})
        Me.nudSubtitleDelay.Name = "nudSubtitleDelay"
        Me.nudSubtitleDelay.Size = New System.Drawing.Size(51, 21)
        Me.nudSubtitleDelay.TabIndex = 176
        Me.nudSubtitleDelay.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'nudSubtitleSize
        '
        Me.nudSubtitleSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudSubtitleSize.Location = New System.Drawing.Point(222, 56)
        Me.nudSubtitleSize.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudSubtitleSize.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSubtitleSize.Name = "nudSubtitleSize"
        Me.nudSubtitleSize.Size = New System.Drawing.Size(51, 21)
        Me.nudSubtitleSize.TabIndex = 175
        Me.nudSubtitleSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudSubtitleSize.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'cbCodePage
        '
        Me.cbCodePage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbCodePage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCodePage.FormattingEnabled = True
        Me.cbCodePage.Location = New System.Drawing.Point(442, 28)
        Me.cbCodePage.Name = "cbCodePage"
        Me.cbCodePage.Size = New System.Drawing.Size(118, 21)
        Me.cbCodePage.TabIndex = 174
        '
        'fontComboBoxSubtitle
        '
        Me.fontComboBoxSubtitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fontComboBoxSubtitle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.fontComboBoxSubtitle.FormattingEnabled = True
        Me.fontComboBoxSubtitle.Location = New System.Drawing.Point(380, 4)
        Me.fontComboBoxSubtitle.Name = "fontComboBoxSubtitle"
        Me.fontComboBoxSubtitle.Size = New System.Drawing.Size(180, 21)
        Me.fontComboBoxSubtitle.TabIndex = 173
        '
        'cbSubtitleBuildIn
        '
        Me.cbSubtitleBuildIn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSubtitleBuildIn.FormattingEnabled = True
        Me.cbSubtitleBuildIn.Location = New System.Drawing.Point(79, 32)
        Me.cbSubtitleBuildIn.Name = "cbSubtitleBuildIn"
        Me.cbSubtitleBuildIn.Size = New System.Drawing.Size(241, 21)
        Me.cbSubtitleBuildIn.TabIndex = 134
        '
        'txtSubtitlePath
        '
        Me.txtSubtitlePath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSubtitlePath.Location = New System.Drawing.Point(79, 6)
        Me.txtSubtitlePath.Name = "txtSubtitlePath"
        Me.txtSubtitlePath.ReadOnly = True
        Me.txtSubtitlePath.Size = New System.Drawing.Size(211, 21)
        Me.txtSubtitlePath.TabIndex = 172
        '
        'rbSubtitleBuildIn
        '
        Me.rbSubtitleBuildIn.AutoSize = True
        Me.rbSubtitleBuildIn.Location = New System.Drawing.Point(14, 33)
        Me.rbSubtitleBuildIn.Name = "rbSubtitleBuildIn"
        Me.rbSubtitleBuildIn.Size = New System.Drawing.Size(59, 17)
        Me.rbSubtitleBuildIn.TabIndex = 171
        Me.rbSubtitleBuildIn.TabStop = True
        Me.rbSubtitleBuildIn.Text = "Build-in"
        Me.rbSubtitleBuildIn.UseVisualStyleBackColor = True
        '
        'rbSubtitlePlugIn
        '
        Me.rbSubtitlePlugIn.AutoSize = True
        Me.rbSubtitlePlugIn.Location = New System.Drawing.Point(14, 7)
        Me.rbSubtitlePlugIn.Name = "rbSubtitlePlugIn"
        Me.rbSubtitlePlugIn.Size = New System.Drawing.Size(57, 17)
        Me.rbSubtitlePlugIn.TabIndex = 169
        Me.rbSubtitlePlugIn.TabStop = True
        Me.rbSubtitlePlugIn.Text = "Plug-in"
        Me.rbSubtitlePlugIn.UseVisualStyleBackColor = True
        '
        'btnBrowseSubtitle
        '
        Me.btnBrowseSubtitle.Location = New System.Drawing.Point(297, 6)
        Me.btnBrowseSubtitle.Name = "btnBrowseSubtitle"
        Me.btnBrowseSubtitle.Size = New System.Drawing.Size(24, 20)
        Me.btnBrowseSubtitle.TabIndex = 162
        Me.btnBrowseSubtitle.Text = "..."
        Me.btnBrowseSubtitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBrowseSubtitle.UseVisualStyleBackColor = True
        '
        'llCodePageHelp
        '
        Me.llCodePageHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llCodePageHelp.AutoSize = True
        Me.llCodePageHelp.BackColor = System.Drawing.Color.Transparent
        Me.llCodePageHelp.Location = New System.Drawing.Point(566, 32)
        Me.llCodePageHelp.Name = "llCodePageHelp"
        Me.llCodePageHelp.Size = New System.Drawing.Size(12, 13)
        Me.llCodePageHelp.TabIndex = 128
        Me.llCodePageHelp.TabStop = True
        Me.llCodePageHelp.Text = "?"
        '
        'lblSubtitlePos
        '
        Me.lblSubtitlePos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSubtitlePos.AutoSize = True
        Me.lblSubtitlePos.BackColor = System.Drawing.Color.Transparent
        Me.lblSubtitlePos.Location = New System.Drawing.Point(456, 60)
        Me.lblSubtitlePos.Name = "lblSubtitlePos"
        Me.lblSubtitlePos.Size = New System.Drawing.Size(48, 13)
        Me.lblSubtitlePos.TabIndex = 125
        Me.lblSubtitlePos.Text = "Position:"
        '
        'lblCodePage
        '
        Me.lblCodePage.AutoEllipsis = True
        Me.lblCodePage.AutoSize = True
        Me.lblCodePage.BackColor = System.Drawing.Color.Transparent
        Me.lblCodePage.Location = New System.Drawing.Point(337, 33)
        Me.lblCodePage.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCodePage.Name = "lblCodePage"
        Me.lblCodePage.Size = New System.Drawing.Size(93, 13)
        Me.lblCodePage.TabIndex = 123
        Me.lblCodePage.Text = "Subtitle encoding:"
        '
        'lblSubtitleSize
        '
        Me.lblSubtitleSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSubtitleSize.AutoSize = True
        Me.lblSubtitleSize.BackColor = System.Drawing.Color.Transparent
        Me.lblSubtitleSize.Location = New System.Drawing.Point(186, 60)
        Me.lblSubtitleSize.Name = "lblSubtitleSize"
        Me.lblSubtitleSize.Size = New System.Drawing.Size(30, 13)
        Me.lblSubtitleSize.TabIndex = 21
        Me.lblSubtitleSize.Text = "Size:"
        '
        'lblSubtitleDelay
        '
        Me.lblSubtitleDelay.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSubtitleDelay.AutoSize = True
        Me.lblSubtitleDelay.BackColor = System.Drawing.Color.Transparent
        Me.lblSubtitleDelay.Location = New System.Drawing.Point(292, 60)
        Me.lblSubtitleDelay.Name = "lblSubtitleDelay"
        Me.lblSubtitleDelay.Size = New System.Drawing.Size(85, 13)
        Me.lblSubtitleDelay.TabIndex = 22
        Me.lblSubtitleDelay.Text = "Delay(seconds):"
        '
        'lblFontName
        '
        Me.lblFontName.AutoSize = True
        Me.lblFontName.BackColor = System.Drawing.Color.Transparent
        Me.lblFontName.Location = New System.Drawing.Point(337, 8)
        Me.lblFontName.Name = "lblFontName"
        Me.lblFontName.Size = New System.Drawing.Size(33, 13)
        Me.lblFontName.TabIndex = 26
        Me.lblFontName.Text = "Font:"
        '
        'PanelTOP
        '
        Me.PanelTOP.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelTOP.Controls.Add(Me.PanelPlayer)
        Me.PanelTOP.Controls.Add(Me.panelTrimBar)
        Me.PanelTOP.Location = New System.Drawing.Point(1, 24)
        Me.PanelTOP.Name = "PanelTOP"
        Me.PanelTOP.Size = New System.Drawing.Size(738, 422)
        Me.PanelTOP.TabIndex = 130
        '
        'PanelPlayer
        '
        Me.PanelPlayer.Controls.Add(Me.player)
        Me.PanelPlayer.Controls.Add(Me.PanelControl)
        Me.PanelPlayer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelPlayer.Location = New System.Drawing.Point(0, 0)
        Me.PanelPlayer.Name = "PanelPlayer"
        Me.PanelPlayer.Size = New System.Drawing.Size(738, 402)
        Me.PanelPlayer.TabIndex = 130
        '
        'player
        '
        Me.player.cInfo = Nothing
        Me.player.Dock = System.Windows.Forms.DockStyle.Fill
        Me.player.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.player.KeepAspect = True
        Me.player.LineWidth = 3
        Me.player.Location = New System.Drawing.Point(0, 0)
        Me.player.MediaInfo = Nothing
        Me.player.MediaType = ScreenRecordingSuite.Zenvitor.Mplayer.MediaFileType.BothVideoAndAudio
        Me.player.Name = "player"
        Me.player.PlayedSeconds = 0
        Me.player.ShowCrop = False
        Me.player.Size = New System.Drawing.Size(738, 382)
        Me.player.TabIndex = 8
        Me.player.VideoHeight = 720
        Me.player.VideoWidth = 1280
        '
        'PanelControl
        '
        Me.PanelControl.BackColor = System.Drawing.Color.FromArgb(CType(CType(24, Byte), Integer), CType(CType(24, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.PanelControl.BackgroundImage = My.Resources.Resources.player_control_bg
        Me.PanelControl.Controls.Add(Me.player_trackbar)
        Me.PanelControl.Controls.Add(Me.PictureBox7)
        Me.PanelControl.Controls.Add(Me.PictureBox6)
        Me.PanelControl.Controls.Add(Me.btnStopPlay)
        Me.PanelControl.Controls.Add(Me.btnStartPlay)
        Me.PanelControl.Controls.Add(Me.PictureBox5)
        Me.PanelControl.Controls.Add(Me.btnVolume)
        Me.PanelControl.Controls.Add(Me.TrackBarVolume)
        Me.PanelControl.Controls.Add(Me.lblPlayedTime)
        Me.PanelControl.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelControl.Location = New System.Drawing.Point(0, 382)
        Me.PanelControl.Name = "PanelControl"
        Me.PanelControl.Size = New System.Drawing.Size(738, 20)
        Me.PanelControl.TabIndex = 7
        '
        'player_trackbar
        '
        Me.player_trackbar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.player_trackbar.BackColor = System.Drawing.Color.Black
        Me.player_trackbar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.player_trackbar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.player_trackbar.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.player_trackbar.Location = New System.Drawing.Point(58, 6)
        Me.player_trackbar.Max = 100
        Me.player_trackbar.Min = 0
        Me.player_trackbar.Name = "player_trackbar"
        Me.player_trackbar.Size = New System.Drawing.Size(481, 8)
        Me.player_trackbar.TabIndex = 124
        Me.player_trackbar.Value = 20
        '
        'PictureBox7
        '
        Me.PictureBox7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox7.Image = My.Resources.Resources.player_control_line
        Me.PictureBox7.Location = New System.Drawing.Point(20, 0)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(2, 20)
        Me.PictureBox7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox7.TabIndex = 130
        Me.PictureBox7.TabStop = False
        '
        'PictureBox6
        '
        Me.PictureBox6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox6.Image = My.Resources.Resources.player_control_line
        Me.PictureBox6.Location = New System.Drawing.Point(47, 0)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(2, 20)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox6.TabIndex = 129
        Me.PictureBox6.TabStop = False
        '
        'btnStopPlay
        '
        Me.btnStopPlay.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnStopPlay.BackColor = System.Drawing.Color.Transparent
        Me.btnStopPlay.Image = My.Resources.Resources.stopplay1
        Me.btnStopPlay.Location = New System.Drawing.Point(21, 0)
        Me.btnStopPlay.Name = "btnStopPlay"
        Me.btnStopPlay.Size = New System.Drawing.Size(22, 20)
        Me.btnStopPlay.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnStopPlay.TabIndex = 128
        Me.btnStopPlay.TabStop = False
        '
        'btnStartPlay
        '
        Me.btnStartPlay.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnStartPlay.Image = My.Resources.Resources.play_1
        Me.btnStartPlay.Location = New System.Drawing.Point(1, 0)
        Me.btnStartPlay.Name = "btnStartPlay"
        Me.btnStartPlay.Size = New System.Drawing.Size(21, 20)
        Me.btnStartPlay.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnStartPlay.TabIndex = 127
        Me.btnStartPlay.TabStop = False
        '
        'PictureBox5
        '
        Me.PictureBox5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox5.Image = My.Resources.Resources.player_control_line
        Me.PictureBox5.Location = New System.Drawing.Point(651, 0)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(2, 20)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox5.TabIndex = 126
        Me.PictureBox5.TabStop = False
        '
        'btnVolume
        '
        Me.btnVolume.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnVolume.Image = My.Resources.Resources.volume_normal
        Me.btnVolume.Location = New System.Drawing.Point(658, 0)
        Me.btnVolume.Name = "btnVolume"
        Me.btnVolume.Size = New System.Drawing.Size(22, 20)
        Me.btnVolume.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnVolume.TabIndex = 125
        Me.btnVolume.TabStop = False
        '
        'TrackBarVolume
        '
        Me.TrackBarVolume.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TrackBarVolume.BackgroundImage = CType(resources.GetObject("TrackBarVolume.BackgroundImage"), System.Drawing.Image)
        Me.TrackBarVolume.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TrackBarVolume.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.TrackBarVolume.Location = New System.Drawing.Point(690, 7)
        Me.TrackBarVolume.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TrackBarVolume.Name = "TrackBarVolume"
        Me.TrackBarVolume.Size = New System.Drawing.Size(41, 8)
        Me.TrackBarVolume.TabIndex = 124
        Me.TrackBarVolume.Value = 10
        '
        'lblPlayedTime
        '
        Me.lblPlayedTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPlayedTime.AutoSize = True
        Me.lblPlayedTime.BackColor = System.Drawing.Color.Transparent
        Me.lblPlayedTime.ForeColor = System.Drawing.Color.Silver
        Me.lblPlayedTime.Location = New System.Drawing.Point(543, 3)
        Me.lblPlayedTime.Name = "lblPlayedTime"
        Me.lblPlayedTime.Size = New System.Drawing.Size(105, 13)
        Me.lblPlayedTime.TabIndex = 11
        Me.lblPlayedTime.Text = "00:02:22 / 01:54:34"
        '
        'panelTrimBar
        '
        Me.panelTrimBar.BackColor = System.Drawing.Color.Gainsboro
        Me.panelTrimBar.Controls.Add(Me.trimBar)
        Me.panelTrimBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panelTrimBar.Location = New System.Drawing.Point(0, 402)
        Me.panelTrimBar.Name = "panelTrimBar"
        Me.panelTrimBar.Size = New System.Drawing.Size(738, 20)
        Me.panelTrimBar.TabIndex = 9
        Me.panelTrimBar.Visible = False
        '
        'trimBar
        '
        Me.trimBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trimBar.BackColor = System.Drawing.Color.Gainsboro
        Me.trimBar.DivisionNum = 1
        Me.trimBar.HeightOfBar = 8
        Me.trimBar.HeightOfMark = 20
        Me.trimBar.HeightOfTick = 1
        Me.trimBar.InnerColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.trimBar.Location = New System.Drawing.Point(58, 0)
        Me.trimBar.Name = "trimBar"
        Me.trimBar.Orientation = ScreenRecordingSuite.ApowersoftRangeBar.RangeBarOrientation.horizontal
        Me.trimBar.RangeMaximum = 10
        Me.trimBar.RangeMinimum = 0
        Me.trimBar.ScaleOrientation = ScreenRecordingSuite.ApowersoftRangeBar.TopBottomOrientation.bottom
        Me.trimBar.Size = New System.Drawing.Size(481, 20)
        Me.trimBar.TabIndex = 0
        Me.trimBar.TotalMaximum = 100
        Me.trimBar.TotalMinimum = 0
        '
        'btnResize
        '
        Me.btnResize.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnResize.BackColor = System.Drawing.Color.Transparent
        Me.btnResize.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.btnResize.Image = My.Resources.Resources.resize
        Me.btnResize.Location = New System.Drawing.Point(729, 576)
        Me.btnResize.Name = "btnResize"
        Me.btnResize.Size = New System.Drawing.Size(8, 8)
        Me.btnResize.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnResize.TabIndex = 132
        Me.btnResize.TabStop = False
        '
        'TimerOpacity
        '
        Me.TimerOpacity.Interval = 1
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(569, 560)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 24)
        Me.btnOK.TabIndex = 126
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(650, 560)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 24)
        Me.btnCancel.TabIndex = 125
        Me.btnCancel.Text = "Cancel"
        '
        'p
        '
        Me.p.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'p.ContainerPanel
        '
        Me.p.ContainerPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p.ContainerPanel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.p.ContainerPanel.Location = New System.Drawing.Point(0, 24)
        Me.p.ContainerPanel.Name = "pContent"
        Me.p.ContainerPanel.Size = New System.Drawing.Size(738, 561)
        Me.p.ContainerPanel.TabIndex = 10
        Me.p.ContainForm = Me
        Me.p.ContainFormCanClose = True
        Me.p.ContainFormCanMove = True
        Me.p.ContainFormHideInsteadOfClose = False
        Me.p.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.p.HelpBox = False
        Me.p.Location = New System.Drawing.Point(0, 0)
        Me.p.MinimizeBox = False
        Me.p.Name = "p"
        Me.p.Size = New System.Drawing.Size(740, 587)
        Me.p.TabIndex = 1
        Me.p.Text = "Video Edit"
        '
        'cbKeepAspect
        '
        Me.cbKeepAspect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbKeepAspect.AutoSize = True
        Me.cbKeepAspect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbKeepAspect.ForeColor = System.Drawing.Color.Black
        Me.cbKeepAspect.Location = New System.Drawing.Point(10, 563)
        Me.cbKeepAspect.Name = "cbKeepAspect"
        Me.cbKeepAspect.Size = New System.Drawing.Size(148, 17)
        Me.cbKeepAspect.TabIndex = 133
        Me.cbKeepAspect.Text = "Keep aspect when playing"
        Me.cbKeepAspect.UseVisualStyleBackColor = True
        '
        'frmEditVideo
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(740, 587)
        Me.Controls.Add(Me.cbKeepAspect)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnResize)
        Me.Controls.Add(Me.PanelTOP)
        Me.Controls.Add(Me.PanelBOTTOM)
        Me.Controls.Add(Me.llShowLogs)
        Me.Controls.Add(Me.p)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(740, 587)
        Me.Name = "frmEditVideo"
        Me.Opacity = 0R
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Video Eidt"
        Me.PanelLeftMenu.ResumeLayout(False)
        Me.PanelBOTTOM.ResumeLayout(False)
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelRight.ResumeLayout(False)
        Me.TabControlActions.ResumeLayout(False)
        Me.TabPageTrim.ResumeLayout(False)
        Me.TabPageTrim.PerformLayout()
        Me.PanelTrim.ResumeLayout(False)
        Me.PanelTrim.PerformLayout()
        Me.TabPageCrop.ResumeLayout(False)
        Me.TabPageCrop.PerformLayout()
        Me.PanelCrop.ResumeLayout(False)
        Me.PanelCrop.PerformLayout()
        CType(Me.nudTopMargin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLeftMargin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCropAreaHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCropAreaWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageEffects.ResumeLayout(False)
        Me.TabPageEffects.PerformLayout()
        Me.PanelEffect.ResumeLayout(False)
        Me.PanelEffect.PerformLayout()
        CType(Me.nudAudioDelay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudsaturation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudcontrast, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudbrightness, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarcontrast, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarbrightness, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarsaturation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageSubtitles.ResumeLayout(False)
        Me.TabPageSubtitles.PerformLayout()
        Me.PanelSubtitle.ResumeLayout(False)
        Me.PanelSubtitle.PerformLayout()
        CType(Me.nudSubtitlePos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSubtitleDelay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSubtitleSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelTOP.ResumeLayout(False)
        Me.PanelPlayer.ResumeLayout(False)
        Me.PanelControl.ResumeLayout(False)
        Me.PanelControl.PerformLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnStopPlay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnStartPlay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnVolume, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelTrimBar.ResumeLayout(False)
        CType(Me.btnResize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents llShowLogs As System.Windows.Forms.LinkLabel
    Friend WithEvents PanelLeftMenu As System.Windows.Forms.Panel
    Friend WithEvents Ctl_options_menu_Subtitle As ScreenRecordingSuite.ctl_options_menu
    Friend WithEvents Ctl_options_menu_Effect As ScreenRecordingSuite.ctl_options_menu
    Friend WithEvents Ctl_options_menu_Crop As ScreenRecordingSuite.ctl_options_menu
    Friend WithEvents Ctl_options_menu_Trim As ScreenRecordingSuite.ctl_options_menu
    Friend WithEvents PanelBOTTOM As System.Windows.Forms.Panel
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents PanelRight As System.Windows.Forms.Panel
    Friend WithEvents TabControlActions As System.Windows.Forms.TabControl
    Friend WithEvents TabPageTrim As System.Windows.Forms.TabPage
    Friend WithEvents cbTrim As System.Windows.Forms.CheckBox
    Friend WithEvents PanelTrim As System.Windows.Forms.Panel
    Friend WithEvents btnResetTrim As System.Windows.Forms.Button
    Friend WithEvents btnPlaySelection As System.Windows.Forms.Button
    Friend WithEvents dtpTrimEndTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpTrimStartTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblTrimDuration As System.Windows.Forms.Label
    Friend WithEvents lblDuration As System.Windows.Forms.Label
    Friend WithEvents lblTrimStartTime As System.Windows.Forms.Label
    Friend WithEvents lblTrimEndTime As System.Windows.Forms.Label
    Friend WithEvents TabPageCrop As System.Windows.Forms.TabPage
    Friend WithEvents cbCrop As System.Windows.Forms.CheckBox
    Friend WithEvents PanelCrop As System.Windows.Forms.Panel
    Friend WithEvents nudTopMargin As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudLeftMargin As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudCropAreaHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudCropAreaWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnResetCrop As System.Windows.Forms.Button
    Friend WithEvents lblTopMargin As System.Windows.Forms.Label
    Friend WithEvents lblOriginalSize As System.Windows.Forms.Label
    Friend WithEvents lblLeftMargin As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblCropAreaSize As System.Windows.Forms.Label
    Friend WithEvents lblPositionCropArea As System.Windows.Forms.Label
    Friend WithEvents lblOrginalSize As System.Windows.Forms.Label
    Friend WithEvents TabPageEffects As System.Windows.Forms.TabPage
    Friend WithEvents cbEffect As System.Windows.Forms.CheckBox
    Friend WithEvents PanelEffect As System.Windows.Forms.Panel
    Friend WithEvents nudAudioDelay As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudsaturation As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudcontrast As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudbrightness As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnResetEffect As System.Windows.Forms.Button
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents lblAudioDelayTips As System.Windows.Forms.Label
    Friend WithEvents lblDelay As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents lblContrast As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblBrightness As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblSaturation As System.Windows.Forms.Label
    Friend WithEvents TrackBarcontrast As System.Windows.Forms.TrackBar
    Friend WithEvents TrackBarbrightness As System.Windows.Forms.TrackBar
    Friend WithEvents TrackBarsaturation As System.Windows.Forms.TrackBar
    Friend WithEvents TabPageSubtitles As System.Windows.Forms.TabPage
    Friend WithEvents cbSubtitle As System.Windows.Forms.CheckBox
    Friend WithEvents PanelSubtitle As System.Windows.Forms.Panel
    Friend WithEvents nudSubtitlePos As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudSubtitleDelay As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudSubtitleSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents cbCodePage As System.Windows.Forms.ComboBox
    Friend WithEvents fontComboBoxSubtitle As System.Windows.Forms.ComboBox
    Friend WithEvents cbSubtitleBuildIn As System.Windows.Forms.ComboBox
    Friend WithEvents txtSubtitlePath As System.Windows.Forms.TextBox
    Friend WithEvents rbSubtitleBuildIn As System.Windows.Forms.RadioButton
    Friend WithEvents rbSubtitlePlugIn As System.Windows.Forms.RadioButton
    Friend WithEvents btnBrowseSubtitle As System.Windows.Forms.Button
    Friend WithEvents llCodePageHelp As System.Windows.Forms.LinkLabel
    Friend WithEvents lblSubtitlePos As System.Windows.Forms.Label
    Friend WithEvents lblCodePage As System.Windows.Forms.Label
    Friend WithEvents lblSubtitleSize As System.Windows.Forms.Label
    Friend WithEvents lblSubtitleDelay As System.Windows.Forms.Label
    Friend WithEvents lblFontName As System.Windows.Forms.Label
    Friend WithEvents PanelTOP As System.Windows.Forms.Panel
    Friend WithEvents PanelPlayer As System.Windows.Forms.Panel
    Friend WithEvents player As ScreenRecordingSuite.ctl_player
    Friend WithEvents PanelControl As System.Windows.Forms.Panel
    Friend WithEvents player_trackbar As ScreenRecordingSuite.ctl_player_trackbar
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents btnStopPlay As System.Windows.Forms.PictureBox
    Friend WithEvents btnStartPlay As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents btnVolume As System.Windows.Forms.PictureBox
    Friend WithEvents TrackBarVolume As ScreenRecordingSuite.myVolume
    Friend WithEvents lblPlayedTime As System.Windows.Forms.Label
    Friend WithEvents panelTrimBar As System.Windows.Forms.Panel
    Friend WithEvents trimBar As ScreenRecordingSuite.ApowersoftRangeBar
    Friend WithEvents btnResize As System.Windows.Forms.PictureBox
    Friend WithEvents TimerOpacity As System.Windows.Forms.Timer
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents p As ScreenRecordingSuite.CaptionFrame
    Friend WithEvents cbKeepAspect As System.Windows.Forms.CheckBox

End Class
