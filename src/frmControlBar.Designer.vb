<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmControlBar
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
        Me.components = New System.ComponentModel.Container
        Me.p = New ScreenRecordingSuite.CaptionFrame
        Me.lblTime = New System.Windows.Forms.Label
        Me.btnPause = New System.Windows.Forms.Button
        Me.btnStop = New System.Windows.Forms.Button
        Me.btnEdit = New System.Windows.Forms.Button
        Me.drawToolsRecord = New ScreenRecordingSuite.DrawToolsRecord
        Me.colorSelector = New ScreenRecordingSuite.ColorSelector
        Me.timerElapsed = New System.Windows.Forms.Timer(Me.components)
        Me.btnWebcam = New System.Windows.Forms.Button
        Me.p.ContainerPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'p
        '
        Me.p.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        '
        '
        Me.p.ContainerPanel.Controls.Add(Me.lblTime)
        Me.p.ContainerPanel.Controls.Add(Me.btnPause)
        Me.p.ContainerPanel.Controls.Add(Me.btnStop)
        Me.p.ContainerPanel.Controls.Add(Me.btnEdit)
        Me.p.ContainerPanel.Controls.Add(Me.drawToolsRecord)
        Me.p.ContainerPanel.Controls.Add(Me.colorSelector)
        Me.p.ContainerPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p.ContainerPanel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.p.ContainerPanel.Location = New System.Drawing.Point(0, 24)
        Me.p.ContainerPanel.Name = "pContent"
        Me.p.ContainerPanel.Size = New System.Drawing.Size(338, 30)
        Me.p.ContainerPanel.TabIndex = 10
        Me.p.ContainForm = Me
        Me.p.ContainFormCanClose = True
        Me.p.ContainFormCanMove = True
        Me.p.ContainFormHideInsteadOfClose = True
        Me.p.Controls.Add(Me.btnWebcam)
        Me.p.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.p.HelpBox = False
        Me.p.Location = New System.Drawing.Point(0, 0)
        Me.p.MinimizeBox = False
        Me.p.Name = "p"
        Me.p.Size = New System.Drawing.Size(340, 56)
        Me.p.TabIndex = 0
        Me.p.Text = "Screen Recording Suite"
        '
        'lblTime
        '
        Me.lblTime.AutoSize = True
        Me.lblTime.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTime.Location = New System.Drawing.Point(8, 5)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(80, 19)
        Me.lblTime.TabIndex = 0
        Me.lblTime.Text = "00:00:00"
        '
        'btnPause
        '
        Me.btnPause.Image = My.Resources.Resources.pauseRecording
        Me.btnPause.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPause.Location = New System.Drawing.Point(150, 3)
        Me.btnPause.Name = "btnPause"
        Me.btnPause.Size = New System.Drawing.Size(90, 24)
        Me.btnPause.TabIndex = 1
        Me.btnPause.Text = "Pause"
        Me.btnPause.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPause.UseVisualStyleBackColor = True
        '
        'btnStop
        '
        Me.btnStop.Image = My.Resources.Resources.stopRecording2
        Me.btnStop.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStop.Location = New System.Drawing.Point(244, 3)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(90, 24)
        Me.btnStop.TabIndex = 2
        Me.btnStop.Text = "Stop"
        Me.btnStop.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnStop.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(94, 3)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(52, 24)
        Me.btnEdit.TabIndex = 3
        Me.btnEdit.Text = "Draw"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'drawToolsRecord
        '
        Me.drawToolsRecord.Location = New System.Drawing.Point(0, 30)
        Me.drawToolsRecord.Name = "drawToolsRecord"
        Me.drawToolsRecord.Size = New System.Drawing.Size(338, 26)
        Me.drawToolsRecord.TabIndex = 4
        Me.drawToolsRecord.Visible = False
        '
        'colorSelector
        '
        Me.colorSelector.Location = New System.Drawing.Point(0, 56)
        Me.colorSelector.Name = "colorSelector"
        Me.colorSelector.Size = New System.Drawing.Size(338, 41)
        Me.colorSelector.TabIndex = 5
        Me.colorSelector.Visible = False
        '
        'btnWebcam
        '
        Me.btnWebcam.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnWebcam.Location = New System.Drawing.Point(228, 1)
        Me.btnWebcam.Name = "btnWebcam"
        Me.btnWebcam.Size = New System.Drawing.Size(80, 22)
        Me.btnWebcam.TabIndex = 6
        Me.btnWebcam.Text = "Web cam"
        Me.btnWebcam.UseVisualStyleBackColor = True
        Me.btnWebcam.Visible = False
        '
        'timerElapsed
        '
        Me.timerElapsed.Enabled = True
        Me.timerElapsed.Interval = 250
        '
        'frmControlBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(340, 56)
        Me.Controls.Add(Me.p)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmControlBar"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmControlBar"
        Me.TopMost = True
        Me.p.ContainerPanel.ResumeLayout(False)
        Me.p.ContainerPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents p As ScreenRecordingSuite.CaptionFrame
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents btnPause As System.Windows.Forms.Button
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents timerElapsed As System.Windows.Forms.Timer
    Friend WithEvents btnWebcam As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents drawToolsRecord As ScreenRecordingSuite.DrawToolsRecord
    Friend WithEvents colorSelector As ScreenRecordingSuite.ColorSelector
End Class
