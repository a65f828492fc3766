<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmWebcamEdit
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
        Me.pContent = New System.Windows.Forms.Panel
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tabText = New System.Windows.Forms.TabPage
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.btnClearText = New System.Windows.Forms.Button
        Me.rtbText = New System.Windows.Forms.RichTextBox
        Me.toolstripText = New System.Windows.Forms.ToolStrip
        Me.toolBold = New System.Windows.Forms.ToolStripButton
        Me.toolItalic = New System.Windows.Forms.ToolStripButton
        Me.toolUnderline = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.toolFontColor = New System.Windows.Forms.ToolStripButton
        Me.toolFontBackcolor = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.lblFontSize = New System.Windows.Forms.ToolStripLabel
        Me.cmbFontSize = New System.Windows.Forms.ToolStripComboBox
        Me.PositionText = New ScreenRecordingSuite.ctlPosition
        Me.lblPosition1 = New System.Windows.Forms.Label
        Me.tabImage = New System.Windows.Forms.TabPage
        Me.btnCustomImage = New System.Windows.Forms.Button
        Me.btnClearImage = New System.Windows.Forms.Button
        Me.lblPosition2 = New System.Windows.Forms.Label
        Me.flpImages = New System.Windows.Forms.FlowLayoutPanel
        Me.PositionImage = New ScreenRecordingSuite.ctlPosition
        Me.tabEffect = New System.Windows.Forms.TabPage
        Me.flpImageEffect = New System.Windows.Forms.FlowLayoutPanel
        Me.p = New ScreenRecordingSuite.CaptionFrame
        Me.pContent.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tabText.SuspendLayout()
        Me.toolstripText.SuspendLayout()
        Me.tabImage.SuspendLayout()
        Me.tabEffect.SuspendLayout()
        Me.SuspendLayout()
        '
        'pContent
        '
        Me.pContent.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pContent.BackColor = System.Drawing.Color.White
        Me.pContent.Controls.Add(Me.TabControl1)
        Me.pContent.Location = New System.Drawing.Point(1, 34)
        Me.pContent.Name = "pContent"
        Me.pContent.Padding = New System.Windows.Forms.Padding(3)
        Me.pContent.Size = New System.Drawing.Size(336, 157)
        Me.pContent.TabIndex = 1
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabText)
        Me.TabControl1.Controls.Add(Me.tabImage)
        Me.TabControl1.Controls.Add(Me.tabEffect)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(3, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(330, 151)
        Me.TabControl1.TabIndex = 0
        '
        'tabText
        '
        Me.tabText.Controls.Add(Me.LinkLabel3)
        Me.tabText.Controls.Add(Me.LinkLabel2)
        Me.tabText.Controls.Add(Me.LinkLabel1)
        Me.tabText.Controls.Add(Me.btnClearText)
        Me.tabText.Controls.Add(Me.rtbText)
        Me.tabText.Controls.Add(Me.toolstripText)
        Me.tabText.Controls.Add(Me.PositionText)
        Me.tabText.Controls.Add(Me.lblPosition1)
        Me.tabText.Location = New System.Drawing.Point(4, 22)
        Me.tabText.Name = "tabText"
        Me.tabText.Padding = New System.Windows.Forms.Padding(3)
        Me.tabText.Size = New System.Drawing.Size(322, 125)
        Me.tabText.TabIndex = 0
        Me.tabText.Text = "Text"
        Me.tabText.UseVisualStyleBackColor = True
        '
        'LinkLabel3
        '
        Me.LinkLabel3.AutoSize = True
        Me.LinkLabel3.Location = New System.Drawing.Point(149, 103)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(76, 13)
        Me.LinkLabel3.TabIndex = 8
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "%shortTime%"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Location = New System.Drawing.Point(7, 103)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(65, 13)
        Me.LinkLabel2.TabIndex = 7
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "%fullTime%"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(75, 103)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(71, 13)
        Me.LinkLabel1.TabIndex = 6
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "%longTime%"
        '
        'btnClearText
        '
        Me.btnClearText.Location = New System.Drawing.Point(241, 95)
        Me.btnClearText.Name = "btnClearText"
        Me.btnClearText.Size = New System.Drawing.Size(75, 23)
        Me.btnClearText.TabIndex = 5
        Me.btnClearText.Text = "Clear"
        Me.btnClearText.UseVisualStyleBackColor = True
        '
        'rtbText
        '
        Me.rtbText.ForeColor = System.Drawing.Color.Red
        Me.rtbText.Location = New System.Drawing.Point(7, 35)
        Me.rtbText.Name = "rtbText"
        Me.rtbText.Size = New System.Drawing.Size(230, 65)
        Me.rtbText.TabIndex = 4
        Me.rtbText.Text = ""
        '
        'toolstripText
        '
        Me.toolstripText.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.toolstripText.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripText.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolBold, Me.toolItalic, Me.toolUnderline, Me.ToolStripSeparator1, Me.toolFontColor, Me.toolFontBackcolor, Me.ToolStripSeparator2, Me.lblFontSize, Me.cmbFontSize})
        Me.toolstripText.Location = New System.Drawing.Point(3, 3)
        Me.toolstripText.Name = "toolstripText"
        Me.toolstripText.Size = New System.Drawing.Size(316, 25)
        Me.toolstripText.TabIndex = 3
        '
        'toolBold
        '
        Me.toolBold.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolBold.Image = My.Resources.Resources.fontBold
        Me.toolBold.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolBold.Name = "toolBold"
        Me.toolBold.Size = New System.Drawing.Size(23, 22)
        Me.toolBold.Text = "ToolStripButton1"
        '
        'toolItalic
        '
        Me.toolItalic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolItalic.Image = My.Resources.Resources.fontItalic
        Me.toolItalic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolItalic.Name = "toolItalic"
        Me.toolItalic.Size = New System.Drawing.Size(23, 22)
        Me.toolItalic.Text = "ToolStripButton2"
        '
        'toolUnderline
        '
        Me.toolUnderline.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolUnderline.Image = My.Resources.Resources.fontUnderline
        Me.toolUnderline.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolUnderline.Name = "toolUnderline"
        Me.toolUnderline.Size = New System.Drawing.Size(23, 22)
        Me.toolUnderline.Text = "ToolStripButton3"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'toolFontColor
        '
        Me.toolFontColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolFontColor.Image = My.Resources.Resources.fontColor
        Me.toolFontColor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolFontColor.Name = "toolFontColor"
        Me.toolFontColor.Size = New System.Drawing.Size(23, 22)
        Me.toolFontColor.Text = "ToolStripButton4"
        '
        'toolFontBackcolor
        '
        Me.toolFontBackcolor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolFontBackcolor.Image = My.Resources.Resources.backColor
        Me.toolFontBackcolor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolFontBackcolor.Name = "toolFontBackcolor"
        Me.toolFontBackcolor.Size = New System.Drawing.Size(23, 22)
        Me.toolFontBackcolor.Text = "ToolStripButton5"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'lblFontSize
        '
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.Size = New System.Drawing.Size(30, 22)
        Me.lblFontSize.Text = "Size:"
        '
        'cmbFontSize
        '
        Me.cmbFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFontSize.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFontSize.Items.AddRange(New Object() {"8", "9", "10", "11", "12", "15", "18", "20", "30", "40", "50"})
        Me.cmbFontSize.Name = "cmbFontSize"
        Me.cmbFontSize.Size = New System.Drawing.Size(75, 25)
        '
        'PositionText
        '
        Me.PositionText.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PositionText.Location = New System.Drawing.Point(244, 46)
        Me.PositionText.Name = "PositionText"
        Me.PositionText.Position = ScreenRecordingSuite.Var.Position.TopLeft
        Me.PositionText.Size = New System.Drawing.Size(63, 42)
        Me.PositionText.TabIndex = 2
        '
        'lblPosition1
        '
        Me.lblPosition1.AutoSize = True
        Me.lblPosition1.Location = New System.Drawing.Point(243, 30)
        Me.lblPosition1.Name = "lblPosition1"
        Me.lblPosition1.Size = New System.Drawing.Size(48, 13)
        Me.lblPosition1.TabIndex = 1
        Me.lblPosition1.Text = "Position:"
        '
        'tabImage
        '
        Me.tabImage.Controls.Add(Me.btnCustomImage)
        Me.tabImage.Controls.Add(Me.btnClearImage)
        Me.tabImage.Controls.Add(Me.lblPosition2)
        Me.tabImage.Controls.Add(Me.flpImages)
        Me.tabImage.Controls.Add(Me.PositionImage)
        Me.tabImage.Location = New System.Drawing.Point(4, 22)
        Me.tabImage.Name = "tabImage"
        Me.tabImage.Padding = New System.Windows.Forms.Padding(3)
        Me.tabImage.Size = New System.Drawing.Size(322, 125)
        Me.tabImage.TabIndex = 1
        Me.tabImage.Text = "Image"
        Me.tabImage.UseVisualStyleBackColor = True
        '
        'btnCustomImage
        '
        Me.btnCustomImage.Location = New System.Drawing.Point(247, 72)
        Me.btnCustomImage.Name = "btnCustomImage"
        Me.btnCustomImage.Size = New System.Drawing.Size(75, 23)
        Me.btnCustomImage.TabIndex = 7
        Me.btnCustomImage.Text = "..."
        Me.btnCustomImage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCustomImage.UseVisualStyleBackColor = True
        '
        'btnClearImage
        '
        Me.btnClearImage.Location = New System.Drawing.Point(247, 95)
        Me.btnClearImage.Name = "btnClearImage"
        Me.btnClearImage.Size = New System.Drawing.Size(75, 23)
        Me.btnClearImage.TabIndex = 6
        Me.btnClearImage.Text = "Clear"
        Me.btnClearImage.UseVisualStyleBackColor = True
        '
        'lblPosition2
        '
        Me.lblPosition2.AutoSize = True
        Me.lblPosition2.Location = New System.Drawing.Point(252, 3)
        Me.lblPosition2.Name = "lblPosition2"
        Me.lblPosition2.Size = New System.Drawing.Size(48, 13)
        Me.lblPosition2.TabIndex = 3
        Me.lblPosition2.Text = "Position:"
        '
        'flpImages
        '
        Me.flpImages.AutoScroll = True
        Me.flpImages.Dock = System.Windows.Forms.DockStyle.Left
        Me.flpImages.Location = New System.Drawing.Point(3, 3)
        Me.flpImages.Name = "flpImages"
        Me.flpImages.Size = New System.Drawing.Size(243, 119)
        Me.flpImages.TabIndex = 0
        '
        'PositionImage
        '
        Me.PositionImage.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PositionImage.Location = New System.Drawing.Point(253, 19)
        Me.PositionImage.Name = "PositionImage"
        Me.PositionImage.Position = ScreenRecordingSuite.Var.Position.BottomLeft
        Me.PositionImage.Size = New System.Drawing.Size(63, 42)
        Me.PositionImage.TabIndex = 4
        '
        'tabEffect
        '
        Me.tabEffect.Controls.Add(Me.flpImageEffect)
        Me.tabEffect.Location = New System.Drawing.Point(4, 22)
        Me.tabEffect.Name = "tabEffect"
        Me.tabEffect.Size = New System.Drawing.Size(322, 125)
        Me.tabEffect.TabIndex = 2
        Me.tabEffect.Text = "Effect"
        Me.tabEffect.UseVisualStyleBackColor = True
        '
        'flpImageEffect
        '
        Me.flpImageEffect.AutoScroll = True
        Me.flpImageEffect.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpImageEffect.Location = New System.Drawing.Point(0, 0)
        Me.flpImageEffect.Name = "flpImageEffect"
        Me.flpImageEffect.Size = New System.Drawing.Size(322, 125)
        Me.flpImageEffect.TabIndex = 0
        '
        'p
        '
        Me.p.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p.ContainerPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p.ContainerPanel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.p.ContainerPanel.Location = New System.Drawing.Point(0, 24)
        Me.p.ContainerPanel.Name = "pContent"
        Me.p.ContainerPanel.Size = New System.Drawing.Size(336, 156)
        Me.p.ContainerPanel.TabIndex = 10
        Me.p.ContainForm = Me
        Me.p.ContainFormCanClose = True
        Me.p.ContainFormCanMove = True
        Me.p.ContainFormHideInsteadOfClose = True
        Me.p.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.p.HelpBox = False
        Me.p.Location = New System.Drawing.Point(0, 10)
        Me.p.MinimizeBox = False
        Me.p.Name = "p"
        Me.p.Size = New System.Drawing.Size(338, 182)
        Me.p.TabIndex = 0
        Me.p.Text = "Edit"
        '
        'frmWebcamEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(5, Byte), Integer), CType(CType(5, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(338, 192)
        Me.Controls.Add(Me.pContent)
        Me.Controls.Add(Me.p)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmWebcamEdit"
        Me.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Edit"
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(5, Byte), Integer), CType(CType(5, Byte), Integer), CType(CType(5, Byte), Integer))
        Me.pContent.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tabText.ResumeLayout(False)
        Me.tabText.PerformLayout()
        Me.toolstripText.ResumeLayout(False)
        Me.toolstripText.PerformLayout()
        Me.tabImage.ResumeLayout(False)
        Me.tabImage.PerformLayout()
        Me.tabEffect.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents p As ScreenRecordingSuite.CaptionFrame
    Friend WithEvents pContent As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabText As System.Windows.Forms.TabPage
    Friend WithEvents tabImage As System.Windows.Forms.TabPage
    Friend WithEvents tabEffect As System.Windows.Forms.TabPage
    Friend WithEvents lblPosition1 As System.Windows.Forms.Label
    Friend WithEvents PositionText As ScreenRecordingSuite.ctlPosition
    Friend WithEvents toolstripText As System.Windows.Forms.ToolStrip
    Friend WithEvents toolBold As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolItalic As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolUnderline As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolFontColor As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolFontBackcolor As System.Windows.Forms.ToolStripButton
    Friend WithEvents rtbText As System.Windows.Forms.RichTextBox
    Friend WithEvents btnClearText As System.Windows.Forms.Button
    Friend WithEvents flpImages As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents flpImageEffect As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents PositionImage As ScreenRecordingSuite.ctlPosition
    Friend WithEvents lblPosition2 As System.Windows.Forms.Label
    Friend WithEvents btnClearImage As System.Windows.Forms.Button
    Friend WithEvents cmbFontSize As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents lblFontSize As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents btnCustomImage As System.Windows.Forms.Button
End Class
