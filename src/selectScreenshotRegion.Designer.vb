<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class selectScreenshotRegion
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
        Me.textBox = New System.Windows.Forms.TextBox()
        Me.toolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cms = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menuItemUndo = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuItemAccept = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuItemExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.drawToolsControl = New ScreenRecordingSuite.DrawToolsScreenshot()
        Me.colorSelector = New ScreenRecordingSuite.ColorSelector()
        Me.cms.SuspendLayout()
        Me.SuspendLayout()
        '
        'textBox
        '
        Me.textBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.textBox.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.textBox.Location = New System.Drawing.Point(74, 177)
        Me.textBox.Margin = New System.Windows.Forms.Padding(0)
        Me.textBox.Multiline = True
        Me.textBox.Name = "textBox"
        Me.textBox.Size = New System.Drawing.Size(100, 24)
        Me.textBox.TabIndex = 5
        '
        'toolTip
        '
        Me.toolTip.ShowAlways = True
        '
        'cms
        '
        Me.cms.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cms.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItemUndo, Me.toolStripSeparator1, Me.menuItemAccept, Me.menuItemSave, Me.toolStripSeparator2, Me.menuItemExit})
        Me.cms.Name = "contextMenuStrip"
        Me.cms.Size = New System.Drawing.Size(191, 104)
        '
        'menuItemUndo
        '
        Me.menuItemUndo.Image = My.Resources.Resources.redo
        Me.menuItemUndo.Name = "menuItemUndo"
        Me.menuItemUndo.Size = New System.Drawing.Size(190, 22)
        Me.menuItemUndo.Text = "Undo"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(187, 6)
        '
        'menuItemAccept
        '
        Me.menuItemAccept.Image = My.Resources.Resources.clipboard
        Me.menuItemAccept.Name = "menuItemAccept"
        Me.menuItemAccept.Size = New System.Drawing.Size(190, 22)
        Me.menuItemAccept.Text = "Copy to clipbod and exit"
        '
        'menuItemSave
        '
        Me.menuItemSave.Image = My.Resources.Resources.save
        Me.menuItemSave.Name = "menuItemSave"
        Me.menuItemSave.Size = New System.Drawing.Size(190, 22)
        Me.menuItemSave.Text = "Save"
        '
        'toolStripSeparator2
        '
        Me.toolStripSeparator2.Name = "toolStripSeparator2"
        Me.toolStripSeparator2.Size = New System.Drawing.Size(187, 6)
        '
        'menuItemExit
        '
        Me.menuItemExit.Image = My.Resources.Resources.close
        Me.menuItemExit.Name = "menuItemExit"
        Me.menuItemExit.Size = New System.Drawing.Size(190, 22)
        Me.menuItemExit.Text = "Exit"
        '
        'drawToolsControl
        '
        Me.drawToolsControl.AcceptAction = ScreenRecordingSuite.Var.ScreenshotAcceptAction.CopyToClipboard
        Me.drawToolsControl.BackColor = System.Drawing.Color.Transparent
        Me.drawToolsControl.BackgroundImage = My.Resources.Resources.toobarBg
        Me.drawToolsControl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.drawToolsControl.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.drawToolsControl.Location = New System.Drawing.Point(74, 100)
        Me.drawToolsControl.Margin = New System.Windows.Forms.Padding(2)
        Me.drawToolsControl.Name = "drawToolsControl"
        Me.drawToolsControl.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.drawToolsControl.selectedColor = System.Drawing.Color.Red
        Me.drawToolsControl.Size = New System.Drawing.Size(320, 26)
        Me.drawToolsControl.TabIndex = 7
        '
        'colorSelector
        '
        Me.colorSelector.BackColor = System.Drawing.Color.White
        Me.colorSelector.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.colorSelector.DrawStyle = ScreenRecordingSuite.DrawStyle.Line
        Me.colorSelector.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colorSelector.Location = New System.Drawing.Point(74, 125)
        Me.colorSelector.Name = "colorSelector"
        Me.colorSelector.Padding = New System.Windows.Forms.Padding(2)
        Me.colorSelector.Size = New System.Drawing.Size(320, 41)
        Me.colorSelector.TabIndex = 6
        '
        'selectScreenshotRegion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(406, 262)
        Me.Controls.Add(Me.drawToolsControl)
        Me.Controls.Add(Me.colorSelector)
        Me.Controls.Add(Me.textBox)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "selectScreenshotRegion"
        Me.Text = "CaptureImageTool"
        Me.cms.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents textBox As TextBox
    Friend WithEvents colorSelector As ColorSelector
    Private WithEvents toolTip As ToolTip
    Private WithEvents cms As System.Windows.Forms.ContextMenuStrip
    Private WithEvents menuItemUndo As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents menuItemAccept As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents menuItemSave As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents toolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents menuItemExit As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents drawToolsControl As ScreenRecordingSuite.DrawToolsScreenshot
End Class
