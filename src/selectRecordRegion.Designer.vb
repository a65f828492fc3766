<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class selectRecordRegion
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(selectRecordRegion))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.pButtons = New ScreenRecordingSuite.CaptionFrame()
        Me.pBackground = New System.Windows.Forms.Panel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.cmbResolution = New System.Windows.Forms.ComboBox()
        Me.nudWidth = New System.Windows.Forms.NumericUpDown()
        Me.lblHeight = New System.Windows.Forms.Label()
        Me.lblWidth = New System.Windows.Forms.Label()
        Me.nudHeight = New System.Windows.Forms.NumericUpDown()
        Me.pButtons.ContainerPanel.SuspendLayout
        Me.pBackground.SuspendLayout
        CType(Me.nudWidth,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.nudHeight,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "startRecording.png")
        Me.ImageList1.Images.SetKeyName(1, "convert_complete.png")
        '
        'pButtons
        '
        Me.pButtons.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pButtons.ContainerPanel.BackColor = System.Drawing.Color.White
        Me.pButtons.ContainerPanel.Controls.Add(Me.pBackground)
        Me.pButtons.ContainerPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pButtons.ContainerPanel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pButtons.ContainerPanel.Location = New System.Drawing.Point(0, 24)
        Me.pButtons.ContainerPanel.Name = "pContent"
        Me.pButtons.ContainerPanel.Size = New System.Drawing.Size(460, 39)
        Me.pButtons.ContainerPanel.TabIndex = 10
        Me.pButtons.ContainForm = Me
        Me.pButtons.ContainFormCanClose = true
        Me.pButtons.ContainFormCanMove = false
        Me.pButtons.ContainFormHideInsteadOfClose = false
        Me.pButtons.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pButtons.HelpBox = false
        Me.pButtons.Location = New System.Drawing.Point(170, 248)
        Me.pButtons.MinimizeBox = false
        Me.pButtons.Name = "pButtons"
        Me.pButtons.Size = New System.Drawing.Size(462, 65)
        Me.pButtons.TabIndex = 1
        Me.pButtons.Text = "Select region"
        '
        'pBackground
        '
        Me.pBackground.Controls.Add(Me.btnOK)
        Me.pBackground.Controls.Add(Me.cmbResolution)
        Me.pBackground.Controls.Add(Me.nudWidth)
        Me.pBackground.Controls.Add(Me.lblHeight)
        Me.pBackground.Controls.Add(Me.lblWidth)
        Me.pBackground.Controls.Add(Me.nudHeight)
        Me.pBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pBackground.Location = New System.Drawing.Point(0, 0)
        Me.pBackground.Name = "pBackground"
        Me.pBackground.Size = New System.Drawing.Size(460, 39)
        Me.pBackground.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnOK.AutoSize = true
        Me.btnOK.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnOK.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.ImageIndex = 0
        Me.btnOK.ImageList = Me.ImageList1
        Me.btnOK.Location = New System.Drawing.Point(396, 10)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(57, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "Start"
        Me.btnOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnOK.UseVisualStyleBackColor = true
        '
        'cmbResolution
        '
        Me.cmbResolution.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbResolution.FormattingEnabled = true
        Me.cmbResolution.Location = New System.Drawing.Point(217, 11)
        Me.cmbResolution.Name = "cmbResolution"
        Me.cmbResolution.Size = New System.Drawing.Size(174, 21)
        Me.cmbResolution.TabIndex = 7
        '
        'nudWidth
        '
        Me.nudWidth.Location = New System.Drawing.Point(49, 11)
        Me.nudWidth.Maximum = New Decimal(New Integer() {2048, 0, 0, 0})
        Me.nudWidth.Minimum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.nudWidth.Name = "nudWidth"
        Me.nudWidth.Size = New System.Drawing.Size(48, 21)
        Me.nudWidth.TabIndex = 3
        Me.nudWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudWidth.Value = New Decimal(New Integer() {640, 0, 0, 0})
        '
        'lblHeight
        '
        Me.lblHeight.AutoSize = true
        Me.lblHeight.Location = New System.Drawing.Point(110, 14)
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.Size = New System.Drawing.Size(42, 13)
        Me.lblHeight.TabIndex = 6
        Me.lblHeight.Text = "Height:"
        '
        'lblWidth
        '
        Me.lblWidth.AutoSize = true
        Me.lblWidth.Location = New System.Drawing.Point(6, 14)
        Me.lblWidth.Name = "lblWidth"
        Me.lblWidth.Size = New System.Drawing.Size(39, 13)
        Me.lblWidth.TabIndex = 4
        Me.lblWidth.Text = "Width:"
        '
        'nudHeight
        '
        Me.nudHeight.Location = New System.Drawing.Point(157, 11)
        Me.nudHeight.Maximum = New Decimal(New Integer() {2048, 0, 0, 0})
        Me.nudHeight.Minimum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.nudHeight.Name = "nudHeight"
        Me.nudHeight.Size = New System.Drawing.Size(48, 21)
        Me.nudHeight.TabIndex = 5
        Me.nudHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudHeight.Value = New Decimal(New Integer() {480, 0, 0, 0})
        '
        'selectRecordRegion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(679, 325)
        Me.Controls.Add(Me.pButtons)
        Me.Cursor = System.Windows.Forms.Cursors.Cross
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "selectRecordRegion"
        Me.Text = "selectScreenRegion"
        Me.pButtons.ContainerPanel.ResumeLayout(false)
        Me.pBackground.ResumeLayout(false)
        Me.pBackground.PerformLayout
        CType(Me.nudWidth,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.nudHeight,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblWidth As System.Windows.Forms.Label
    Friend WithEvents nudWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblHeight As System.Windows.Forms.Label
    Friend WithEvents nudHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmbResolution As System.Windows.Forms.ComboBox
    Friend WithEvents pButtons As ScreenRecordingSuite.CaptionFrame
    Friend WithEvents pBackground As System.Windows.Forms.Panel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
End Class
