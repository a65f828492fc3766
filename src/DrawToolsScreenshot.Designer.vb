<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DrawToolsScreenshot
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.toolStrip = New System.Windows.Forms.ToolStrip()
        Me.buttonRectangle = New System.Windows.Forms.ToolStripButton()
        Me.buttonEllipse = New System.Windows.Forms.ToolStripButton()
        Me.buttonArrow = New System.Windows.Forms.ToolStripButton()
        Me.buttonText = New System.Windows.Forms.ToolStripButton()
        Me.buttonLine = New System.Windows.Forms.ToolStripButton()
        Me.buttonHighLight = New System.Windows.Forms.ToolStripButton()
        Me.buttonImageFilter = New System.Windows.Forms.ToolStripDropDownButton()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.buttonUndo = New System.Windows.Forms.ToolStripButton()
        Me.buttonClear = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.buttonSave = New System.Windows.Forms.ToolStripButton()
        Me.buttonAccept = New System.Windows.Forms.ToolStripSplitButton()
        Me.menuItemAcceptCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemAcceptSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.buttonExit = New System.Windows.Forms.ToolStripButton()
        Me.toolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'toolStrip
        '
        Me.toolStrip.CanOverflow = False
        Me.toolStrip.Dock = System.Windows.Forms.DockStyle.Fill
        Me.toolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buttonRectangle, Me.buttonEllipse, Me.buttonArrow, Me.buttonText, Me.buttonLine, Me.buttonHighLight, Me.buttonImageFilter, Me.toolStripSeparator1, Me.buttonUndo, Me.buttonClear, Me.toolStripSeparator2, Me.buttonSave, Me.buttonAccept, Me.buttonExit})
        Me.toolStrip.Location = New System.Drawing.Point(5, 0)
        Me.toolStrip.Name = "toolStrip"
        Me.toolStrip.Padding = New System.Windows.Forms.Padding(0)
        Me.toolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.toolStrip.Size = New System.Drawing.Size(313, 24)
        Me.toolStrip.TabIndex = 0
        '
        'buttonRectangle
        '
        Me.buttonRectangle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buttonRectangle.Name = "buttonRectangle"
        Me.buttonRectangle.Size = New System.Drawing.Size(23, 21)
        Me.buttonRectangle.Text = "Rectangle"
        '
        'buttonEllipse
        '
        Me.buttonEllipse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buttonEllipse.Name = "buttonEllipse"
        Me.buttonEllipse.Size = New System.Drawing.Size(23, 21)
        Me.buttonEllipse.Text = "Ellipse"
        '
        'buttonArrow
        '
        Me.buttonArrow.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buttonArrow.Name = "buttonArrow"
        Me.buttonArrow.Size = New System.Drawing.Size(23, 21)
        Me.buttonArrow.Text = "Arrow"
        '
        'buttonText
        '
        Me.buttonText.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buttonText.Name = "buttonText"
        Me.buttonText.Size = New System.Drawing.Size(23, 21)
        Me.buttonText.Text = "Text"
        '
        'buttonLine
        '
        Me.buttonLine.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buttonLine.Name = "buttonLine"
        Me.buttonLine.Size = New System.Drawing.Size(23, 21)
        Me.buttonLine.Text = "Pen"
        '
        'buttonHighLight
        '
        Me.buttonHighLight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buttonHighLight.Name = "buttonHighLight"
        Me.buttonHighLight.Size = New System.Drawing.Size(23, 21)
        Me.buttonHighLight.Text = "Highlight"
        '
        'buttonImageFilter
        '
        Me.buttonImageFilter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buttonImageFilter.Image = My.Resources.Resources.edit_menu_effects
        Me.buttonImageFilter.Name = "buttonImageFilter"
        Me.buttonImageFilter.Size = New System.Drawing.Size(29, 21)
        Me.buttonImageFilter.Text = "Effect"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(6, 24)
        '
        'buttonUndo
        '
        Me.buttonUndo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buttonUndo.Image = My.Resources.Resources.redo
        Me.buttonUndo.Name = "buttonUndo"
        Me.buttonUndo.Size = New System.Drawing.Size(23, 21)
        Me.buttonUndo.Text = "Undo"
        '
        'buttonClear
        '
        Me.buttonClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buttonClear.Image = My.Resources.Resources.delete
        Me.buttonClear.Name = "buttonClear"
        Me.buttonClear.Size = New System.Drawing.Size(23, 21)
        Me.buttonClear.Text = "Clear"
        '
        'toolStripSeparator2
        '
        Me.toolStripSeparator2.Name = "toolStripSeparator2"
        Me.toolStripSeparator2.Size = New System.Drawing.Size(6, 24)
        '
        'buttonSave
        '
        Me.buttonSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buttonSave.Image = My.Resources.Resources.save
        Me.buttonSave.Name = "buttonSave"
        Me.buttonSave.Size = New System.Drawing.Size(23, 21)
        Me.buttonSave.Text = "Save as"
        '
        'buttonAccept
        '
        Me.buttonAccept.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buttonAccept.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItemAcceptCopy, Me.menuItemAcceptSave})
        Me.buttonAccept.Image = My.Resources.Resources.clipboard
        Me.buttonAccept.Name = "buttonAccept"
        Me.buttonAccept.Size = New System.Drawing.Size(32, 21)
        Me.buttonAccept.Text = "Copy to clipboard"
        '
        'menuItemAcceptCopy
        '
        Me.menuItemAcceptCopy.Checked = True
        Me.menuItemAcceptCopy.CheckState = System.Windows.Forms.CheckState.Checked
        Me.menuItemAcceptCopy.Image = My.Resources.Resources.clipboard
        Me.menuItemAcceptCopy.Name = "menuItemAcceptCopy"
        Me.menuItemAcceptCopy.Size = New System.Drawing.Size(170, 22)
        Me.menuItemAcceptCopy.Text = "Copy to clipboard"
        '
        'menuItemAcceptSave
        '
        Me.menuItemAcceptSave.Image = My.Resources.Resources.save
        Me.menuItemAcceptSave.Name = "menuItemAcceptSave"
        Me.menuItemAcceptSave.Size = New System.Drawing.Size(170, 22)
        Me.menuItemAcceptSave.Text = "Save as"
        '
        'buttonExit
        '
        Me.buttonExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buttonExit.Image = My.Resources.Resources.close
        Me.buttonExit.Name = "buttonExit"
        Me.buttonExit.Size = New System.Drawing.Size(23, 21)
        Me.buttonExit.Text = "Cancel"
        '
        'DrawToolsScreenshot
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.toolStrip)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "DrawToolsScreenshot"
        Me.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.Size = New System.Drawing.Size(320, 26)
        Me.toolStrip.ResumeLayout(False)
        Me.toolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents toolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents buttonRectangle As System.Windows.Forms.ToolStripButton
    Friend WithEvents buttonEllipse As System.Windows.Forms.ToolStripButton
    Friend WithEvents buttonArrow As System.Windows.Forms.ToolStripButton
    Friend WithEvents buttonText As System.Windows.Forms.ToolStripButton
    Friend WithEvents buttonLine As System.Windows.Forms.ToolStripButton
    Friend WithEvents buttonHighLight As System.Windows.Forms.ToolStripButton
    Friend WithEvents buttonImageFilter As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buttonUndo As System.Windows.Forms.ToolStripButton
    Friend WithEvents buttonClear As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buttonSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents buttonAccept As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents menuItemAcceptCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItemAcceptSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents buttonExit As System.Windows.Forms.ToolStripButton

End Class
