<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFileInformation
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
        Me.llCopy = New System.Windows.Forms.LinkLabel()
        Me.p = New ScreenRecordingSuite.CaptionFrame()
        Me.pContent = New ScreenRecordingSuite.myPanel()
        Me.rtbContent = New System.Windows.Forms.RichTextBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.TimerOpacity = New System.Windows.Forms.Timer(Me.components)
        Me.pContent.SuspendLayout()
        Me.SuspendLayout()
        '
        'llCopy
        '
        Me.llCopy.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.llCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.llCopy.AutoSize = True
        Me.llCopy.LinkColor = System.Drawing.Color.Blue
        Me.llCopy.Location = New System.Drawing.Point(12, 384)
        Me.llCopy.Name = "llCopy"
        Me.llCopy.Size = New System.Drawing.Size(91, 13)
        Me.llCopy.TabIndex = 6
        Me.llCopy.TabStop = True
        Me.llCopy.Text = "Copy to clipboard"
        '
        'p
        '
        Me.p.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p.ContainerPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p.ContainerPanel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.p.ContainerPanel.Location = New System.Drawing.Point(0, 24)
        Me.p.ContainerPanel.Name = "pContent"
        Me.p.ContainerPanel.Size = New System.Drawing.Size(501, 381)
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
        Me.p.Size = New System.Drawing.Size(503, 407)
        Me.p.TabIndex = 2
        Me.p.Text = "File information"
        '
        'pContent
        '
        Me.pContent.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pContent.BackColor = System.Drawing.Color.White
        Me.pContent.Border3DSide = System.Windows.Forms.Border3DSide.Bottom
        Me.pContent.Controls.Add(Me.rtbContent)
        Me.pContent.Location = New System.Drawing.Point(1, 24)
        Me.pContent.Name = "pContent"
        Me.pContent.Padding = New System.Windows.Forms.Padding(5)
        Me.pContent.Size = New System.Drawing.Size(501, 353)
        Me.pContent.TabIndex = 7
        '
        'rtbContent
        '
        Me.rtbContent.BackColor = System.Drawing.Color.White
        Me.rtbContent.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbContent.DetectUrls = False
        Me.rtbContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbContent.Location = New System.Drawing.Point(5, 5)
        Me.rtbContent.Name = "rtbContent"
        Me.rtbContent.ReadOnly = True
        Me.rtbContent.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.rtbContent.Size = New System.Drawing.Size(491, 343)
        Me.rtbContent.TabIndex = 1
        Me.rtbContent.Text = ""
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(416, 380)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 8
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'TimerOpacity
        '
        Me.TimerOpacity.Interval = 1
        '
        'frmFileInformation
        '
        Me.AcceptButton = Me.btnClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(503, 407)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.pContent)
        Me.Controls.Add(Me.llCopy)
        Me.Controls.Add(Me.p)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(400, 400)
        Me.Name = "frmFileInformation"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "File information"
        Me.pContent.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents llCopy As System.Windows.Forms.LinkLabel
    Private WithEvents p As ScreenRecordingSuite.CaptionFrame
    Friend WithEvents pContent As ScreenRecordingSuite.myPanel
    Friend WithEvents rtbContent As System.Windows.Forms.RichTextBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents TimerOpacity As System.Windows.Forms.Timer
End Class
