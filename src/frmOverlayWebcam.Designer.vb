Imports AForge.Controls
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOverlayWebcam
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
        Me.cameraPlayer = New AForge.Controls.VideoSourcePlayer()
        Me.cms = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MoveToTopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveToRightToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveToLeftToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveToBottomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MoveToTopLeftToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveToTopRightToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MoveToBottomLeftToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveToBottomRightToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cms.SuspendLayout()
        Me.SuspendLayout()
        '
        'cameraPlayer
        '
        Me.cameraPlayer.BackColor = System.Drawing.Color.Black
        Me.cameraPlayer.ContextMenuStrip = Me.cms
        Me.cameraPlayer.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.cameraPlayer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cameraPlayer.ForeColor = System.Drawing.Color.White
        Me.cameraPlayer.Location = New System.Drawing.Point(0, 0)
        Me.cameraPlayer.Name = "cameraPlayer"
        Me.cameraPlayer.Size = New System.Drawing.Size(162, 122)
        Me.cameraPlayer.TabIndex = 1
        Me.cameraPlayer.VideoSource = Nothing
        '
        'cms
        '
        Me.cms.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MoveToTopToolStripMenuItem, Me.MoveToRightToolStripMenuItem, Me.MoveToLeftToolStripMenuItem, Me.MoveToBottomToolStripMenuItem, Me.ToolStripMenuItem1, Me.MoveToTopLeftToolStripMenuItem, Me.MoveToTopRightToolStripMenuItem, Me.ToolStripMenuItem2, Me.MoveToBottomLeftToolStripMenuItem, Me.MoveToBottomRightToolStripMenuItem})
        Me.cms.Name = "cms"
        Me.cms.Size = New System.Drawing.Size(190, 192)
        '
        'MoveToTopToolStripMenuItem
        '
        Me.MoveToTopToolStripMenuItem.Name = "MoveToTopToolStripMenuItem"
        Me.MoveToTopToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.MoveToTopToolStripMenuItem.Text = "Move to top"
        '
        'MoveToRightToolStripMenuItem
        '
        Me.MoveToRightToolStripMenuItem.Name = "MoveToRightToolStripMenuItem"
        Me.MoveToRightToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.MoveToRightToolStripMenuItem.Text = "Move to right"
        '
        'MoveToLeftToolStripMenuItem
        '
        Me.MoveToLeftToolStripMenuItem.Name = "MoveToLeftToolStripMenuItem"
        Me.MoveToLeftToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.MoveToLeftToolStripMenuItem.Text = "Move to left"
        '
        'MoveToBottomToolStripMenuItem
        '
        Me.MoveToBottomToolStripMenuItem.Name = "MoveToBottomToolStripMenuItem"
        Me.MoveToBottomToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.MoveToBottomToolStripMenuItem.Text = "Move to bottom"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(186, 6)
        '
        'MoveToTopLeftToolStripMenuItem
        '
        Me.MoveToTopLeftToolStripMenuItem.Name = "MoveToTopLeftToolStripMenuItem"
        Me.MoveToTopLeftToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.MoveToTopLeftToolStripMenuItem.Text = "Move to top left"
        '
        'MoveToTopRightToolStripMenuItem
        '
        Me.MoveToTopRightToolStripMenuItem.Name = "MoveToTopRightToolStripMenuItem"
        Me.MoveToTopRightToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.MoveToTopRightToolStripMenuItem.Text = "Move to top right"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(186, 6)
        '
        'MoveToBottomLeftToolStripMenuItem
        '
        Me.MoveToBottomLeftToolStripMenuItem.Name = "MoveToBottomLeftToolStripMenuItem"
        Me.MoveToBottomLeftToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.MoveToBottomLeftToolStripMenuItem.Text = "Move to bottom left"
        '
        'MoveToBottomRightToolStripMenuItem
        '
        Me.MoveToBottomRightToolStripMenuItem.Name = "MoveToBottomRightToolStripMenuItem"
        Me.MoveToBottomRightToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.MoveToBottomRightToolStripMenuItem.Text = "Move to bottom right"
        '
        'frmOverlayWebcam
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(162, 122)
        Me.Controls.Add(Me.cameraPlayer)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MinimumSize = New System.Drawing.Size(24, 24)
        Me.Name = "frmOverlayWebcam"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TopMost = True
        Me.cms.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents cameraPlayer As VideoSourcePlayer
    Friend WithEvents cms As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MoveToTopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveToRightToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveToLeftToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveToBottomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MoveToTopLeftToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveToTopRightToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MoveToBottomLeftToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveToBottomRightToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
