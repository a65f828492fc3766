<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRecordingTips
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
        Me.btnOK = New System.Windows.Forms.Button
        Me.cbDontShow = New System.Windows.Forms.CheckBox
        Me.MyPanel1 = New ScreenRecordingSuite.myPanel
        Me.lblStopHotkey = New System.Windows.Forms.Label
        Me.lblPauseHotkey = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lblContent = New System.Windows.Forms.Label
        Me.p = New ScreenRecordingSuite.CaptionFrame
        Me.lblShowControlbar = New System.Windows.Forms.Label
        Me.MyPanel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(327, 198)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'cbDontShow
        '
        Me.cbDontShow.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbDontShow.AutoSize = True
        Me.cbDontShow.Location = New System.Drawing.Point(11, 202)
        Me.cbDontShow.Name = "cbDontShow"
        Me.cbDontShow.Size = New System.Drawing.Size(132, 17)
        Me.cbDontShow.TabIndex = 4
        Me.cbDontShow.Text = "Don't show this again."
        Me.cbDontShow.UseVisualStyleBackColor = True
        '
        'MyPanel1
        '
        Me.MyPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MyPanel1.BackColor = System.Drawing.Color.White
        Me.MyPanel1.Border3DSide = System.Windows.Forms.Border3DSide.Bottom
        Me.MyPanel1.Controls.Add(Me.lblShowControlbar)
        Me.MyPanel1.Controls.Add(Me.lblStopHotkey)
        Me.MyPanel1.Controls.Add(Me.lblPauseHotkey)
        Me.MyPanel1.Controls.Add(Me.PictureBox1)
        Me.MyPanel1.Controls.Add(Me.lblContent)
        Me.MyPanel1.Location = New System.Drawing.Point(1, 24)
        Me.MyPanel1.Name = "MyPanel1"
        Me.MyPanel1.Size = New System.Drawing.Size(415, 172)
        Me.MyPanel1.TabIndex = 3
        '
        'lblStopHotkey
        '
        Me.lblStopHotkey.AutoSize = True
        Me.lblStopHotkey.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStopHotkey.ForeColor = System.Drawing.Color.Blue
        Me.lblStopHotkey.Location = New System.Drawing.Point(65, 121)
        Me.lblStopHotkey.Name = "lblStopHotkey"
        Me.lblStopHotkey.Size = New System.Drawing.Size(182, 13)
        Me.lblStopHotkey.TabIndex = 3
        Me.lblStopHotkey.Text = "Ctrl+Shift+F12: stop recording."
        '
        'lblPauseHotkey
        '
        Me.lblPauseHotkey.AutoSize = True
        Me.lblPauseHotkey.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPauseHotkey.ForeColor = System.Drawing.Color.Blue
        Me.lblPauseHotkey.Location = New System.Drawing.Point(65, 100)
        Me.lblPauseHotkey.Name = "lblPauseHotkey"
        Me.lblPauseHotkey.Size = New System.Drawing.Size(191, 13)
        Me.lblPauseHotkey.TabIndex = 2
        Me.lblPauseHotkey.Text = "Ctrl+Shift+F11: pause recording."
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.Exclamation
        Me.PictureBox1.Location = New System.Drawing.Point(25, 19)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'lblContent
        '
        Me.lblContent.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblContent.Location = New System.Drawing.Point(65, 20)
        Me.lblContent.Name = "lblContent"
        Me.lblContent.Size = New System.Drawing.Size(340, 74)
        Me.lblContent.TabIndex = 0
        Me.lblContent.Text = "No space to display recording toolbart. It will be hidden." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You can still use hot" & _
            "keys or tray icon menu commands to pause or stop recording."
        '
        'p
        '
        Me.p.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        '
        '
        Me.p.ContainerPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p.ContainerPanel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.p.ContainerPanel.Location = New System.Drawing.Point(0, 24)
        Me.p.ContainerPanel.Name = "pContent"
        Me.p.ContainerPanel.Size = New System.Drawing.Size(415, 199)
        Me.p.ContainerPanel.TabIndex = 10
        Me.p.ContainForm = Me
        Me.p.ContainFormCanClose = True
        Me.p.ContainFormCanMove = True
        Me.p.ContainFormHideInsteadOfClose = False
        Me.p.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.p.HelpBox = False
        Me.p.Location = New System.Drawing.Point(0, 0)
        Me.p.MinimizeBox = False
        Me.p.Name = "p"
        Me.p.Size = New System.Drawing.Size(417, 225)
        Me.p.TabIndex = 0
        Me.p.Text = "Demo Capture Studio"
        '
        'lblShowControlbar
        '
        Me.lblShowControlbar.AutoSize = True
        Me.lblShowControlbar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShowControlbar.ForeColor = System.Drawing.Color.Blue
        Me.lblShowControlbar.Location = New System.Drawing.Point(65, 142)
        Me.lblShowControlbar.Name = "lblShowControlbar"
        Me.lblShowControlbar.Size = New System.Drawing.Size(182, 13)
        Me.lblShowControlbar.TabIndex = 4
        Me.lblShowControlbar.Text = "Ctrl+Shift+F12: stop recording."
        '
        'frmRecordingTips
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(417, 225)
        Me.Controls.Add(Me.cbDontShow)
        Me.Controls.Add(Me.MyPanel1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.p)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmRecordingTips"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmMsgbox"
        Me.TopMost = True
        Me.MyPanel1.ResumeLayout(False)
        Me.MyPanel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents p As ScreenRecordingSuite.CaptionFrame
    Friend WithEvents MyPanel1 As ScreenRecordingSuite.myPanel
    Friend WithEvents lblContent As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblStopHotkey As System.Windows.Forms.Label
    Friend WithEvents lblPauseHotkey As System.Windows.Forms.Label
    Friend WithEvents cbDontShow As System.Windows.Forms.CheckBox
    Friend WithEvents lblShowControlbar As System.Windows.Forms.Label
End Class
