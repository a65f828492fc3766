<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConvertFinished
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConvertFinished))
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.p = New ScreenRecordingSuite.CaptionFrame()
        Me.TimerOpacity = New System.Windows.Forms.Timer(Me.components)
        Me.cbDoNoShow = New System.Windows.Forms.CheckBox()
        Me.btnOpenFolder = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMsg
        '
        Me.lblMsg.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsg.ForeColor = System.Drawing.Color.Black
        Me.lblMsg.Location = New System.Drawing.Point(90, 35)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(310, 67)
        Me.lblMsg.TabIndex = 1
        Me.lblMsg.Text = "2 task(s) has been finished."
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(45, 53)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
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
        Me.p.ContainerPanel.Size = New System.Drawing.Size(419, 119)
        Me.p.ContainerPanel.TabIndex = 10
        Me.p.ContainForm = Me
        Me.p.ContainFormCanClose = True
        Me.p.ContainFormCanMove = True
        Me.p.ContainFormHideInsteadOfClose = False
        Me.p.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.p.HelpBox = False
        Me.p.Location = New System.Drawing.Point(0, 0)
        Me.p.Margin = New System.Windows.Forms.Padding(0)
        Me.p.MinimizeBox = False
        Me.p.Name = "p"
        Me.p.Size = New System.Drawing.Size(421, 145)
        Me.p.TabIndex = 4
        Me.p.Text = "Finished"
        '
        'TimerOpacity
        '
        Me.TimerOpacity.Interval = 1
        '
        'cbDoNoShow
        '
        Me.cbDoNoShow.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbDoNoShow.AutoSize = True
        Me.cbDoNoShow.Location = New System.Drawing.Point(9, 119)
        Me.cbDoNoShow.Name = "cbDoNoShow"
        Me.cbDoNoShow.Size = New System.Drawing.Size(132, 17)
        Me.cbDoNoShow.TabIndex = 9
        Me.cbDoNoShow.Text = "Don't show this again."
        '
        'btnOpenFolder
        '
        Me.btnOpenFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpenFolder.Location = New System.Drawing.Point(250, 115)
        Me.btnOpenFolder.Name = "btnOpenFolder"
        Me.btnOpenFolder.Size = New System.Drawing.Size(75, 23)
        Me.btnOpenFolder.TabIndex = 11
        Me.btnOpenFolder.Text = "Open folder"
        Me.btnOpenFolder.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(331, 115)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 10
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmConvertFinished
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(421, 145)
        Me.Controls.Add(Me.btnOpenFolder)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cbDoNoShow)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.p)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConvertFinished"
        Me.Opacity = 0R
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Finished"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents p As ScreenRecordingSuite.CaptionFrame
    Friend WithEvents TimerOpacity As System.Windows.Forms.Timer
    Friend WithEvents btnOpenFolder As System.Windows.Forms.Button
    Private WithEvents cbDoNoShow As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
