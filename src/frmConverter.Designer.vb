<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConverter
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.p = New ScreenRecordingSuite.CaptionFrame()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnVideoEdit = New System.Windows.Forms.Button()
        Me.ctlGettingStarted = New ScreenRecordingSuite.ctl_getting_started()
        Me.lvConvertList = New ScreenRecordingSuite.lv()
        Me.columnFileName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.columnDuration = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.columnStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ImageListThumbnails = New System.Windows.Forms.ImageList(Me.components)
        Me.lblProfile = New System.Windows.Forms.Label()
        Me.cbProfile = New System.Windows.Forms.ComboBox()
        Me.lblOutputFolder = New System.Windows.Forms.Label()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.SuspendLayout()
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
        Me.p.ContainerPanel.Size = New System.Drawing.Size(638, 434)
        Me.p.ContainerPanel.TabIndex = 10
        Me.p.ContainForm = Me
        Me.p.ContainFormCanClose = True
        Me.p.ContainFormCanMove = True
        Me.p.ContainFormHideInsteadOfClose = False
        Me.p.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.p.HelpBox = False
        Me.p.Location = New System.Drawing.Point(0, 0)
        Me.p.MinimizeBox = True
        Me.p.Name = "p"
        Me.p.Size = New System.Drawing.Size(640, 460)
        Me.p.TabIndex = 0
        Me.p.Text = "Converter"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(10, 32)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(90, 26)
        Me.btnAdd.TabIndex = 1
        Me.btnAdd.Text = "Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnVideoEdit
        '
        Me.btnVideoEdit.Enabled = False
        Me.btnVideoEdit.Location = New System.Drawing.Point(106, 32)
        Me.btnVideoEdit.Name = "btnVideoEdit"
        Me.btnVideoEdit.Size = New System.Drawing.Size(90, 26)
        Me.btnVideoEdit.TabIndex = 2
        Me.btnVideoEdit.Text = "Video Edit"
        Me.btnVideoEdit.UseVisualStyleBackColor = True
        '
        'ctlGettingStarted
        '
        Me.ctlGettingStarted.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlGettingStarted.Location = New System.Drawing.Point(10, 66)
        Me.ctlGettingStarted.Name = "ctlGettingStarted"
        Me.ctlGettingStarted.Size = New System.Drawing.Size(620, 300)
        Me.ctlGettingStarted.TabIndex = 3
        '
        'lvConvertList
        '
        Me.lvConvertList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvConvertList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.columnFileName, Me.columnDuration, Me.columnStatus})
        Me.lvConvertList.FullRowSelect = True
        Me.lvConvertList.HideSelection = False
        Me.lvConvertList.Location = New System.Drawing.Point(10, 66)
        Me.lvConvertList.MultiSelect = False
        Me.lvConvertList.Name = "lvConvertList"
        Me.lvConvertList.Size = New System.Drawing.Size(620, 300)
        Me.lvConvertList.SmallImageList = Me.ImageListThumbnails
        Me.lvConvertList.TabIndex = 4
        Me.lvConvertList.UseCompatibleStateImageBehavior = False
        Me.lvConvertList.View = System.Windows.Forms.View.Details
        '
        'columnFileName
        '
        Me.columnFileName.Text = "File name"
        Me.columnFileName.Width = 340
        '
        'columnDuration
        '
        Me.columnDuration.Text = "Duration"
        Me.columnDuration.Width = 90
        '
        'columnStatus
        '
        Me.columnStatus.Text = "Status"
        Me.columnStatus.Width = 160
        '
        'ImageListThumbnails
        '
        Me.ImageListThumbnails.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageListThumbnails.ImageSize = New System.Drawing.Size(64, 48)
        Me.ImageListThumbnails.TransparentColor = System.Drawing.Color.Transparent
        '
        'lblProfile
        '
        Me.lblProfile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblProfile.AutoSize = True
        Me.lblProfile.Location = New System.Drawing.Point(10, 380)
        Me.lblProfile.Name = "lblProfile"
        Me.lblProfile.Size = New System.Drawing.Size(80, 13)
        Me.lblProfile.TabIndex = 5
        Me.lblProfile.Text = "Output profile:"
        '
        'cbProfile
        '
        Me.cbProfile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbProfile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbProfile.FormattingEnabled = True
        Me.cbProfile.Location = New System.Drawing.Point(110, 376)
        Me.cbProfile.Name = "cbProfile"
        Me.cbProfile.Size = New System.Drawing.Size(300, 21)
        Me.cbProfile.TabIndex = 6
        '
        'lblOutputFolder
        '
        Me.lblOutputFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblOutputFolder.AutoEllipsis = True
        Me.lblOutputFolder.Location = New System.Drawing.Point(10, 410)
        Me.lblOutputFolder.Name = "lblOutputFolder"
        Me.lblOutputFolder.Size = New System.Drawing.Size(510, 40)
        Me.lblOutputFolder.TabIndex = 7
        Me.lblOutputFolder.Text = "Output:"
        '
        'btnStart
        '
        Me.btnStart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStart.Enabled = False
        Me.btnStart.Location = New System.Drawing.Point(530, 416)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(100, 32)
        Me.btnStart.TabIndex = 8
        Me.btnStart.Text = "Start"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'frmConverter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 460)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.lblOutputFolder)
        Me.Controls.Add(Me.cbProfile)
        Me.Controls.Add(Me.lblProfile)
        Me.Controls.Add(Me.ctlGettingStarted)
        Me.Controls.Add(Me.lvConvertList)
        Me.Controls.Add(Me.btnVideoEdit)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.p)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.Name = "frmConverter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Converter"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents p As ScreenRecordingSuite.CaptionFrame
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnVideoEdit As System.Windows.Forms.Button
    Friend WithEvents ctlGettingStarted As ScreenRecordingSuite.ctl_getting_started
    Friend WithEvents lvConvertList As ScreenRecordingSuite.lv
    Friend WithEvents columnFileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents columnDuration As System.Windows.Forms.ColumnHeader
    Friend WithEvents columnStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents ImageListThumbnails As System.Windows.Forms.ImageList
    Friend WithEvents lblProfile As System.Windows.Forms.Label
    Friend WithEvents cbProfile As System.Windows.Forms.ComboBox
    Friend WithEvents lblOutputFolder As System.Windows.Forms.Label
    Friend WithEvents btnStart As System.Windows.Forms.Button
End Class
