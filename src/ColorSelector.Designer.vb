<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ColorSelector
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
        Me.components = New System.ComponentModel.Container()
        Me.labelCurrentColor = New ScreenRecordingSuite.ColorLabel(System.Drawing.Color.Red)
        Me.panelColors = New System.Windows.Forms.Panel()
        Me.panelLineWidth = New System.Windows.Forms.Panel()
        Me.radioLineSmall = New System.Windows.Forms.RadioButton()
        Me.radioLineMedium = New System.Windows.Forms.RadioButton()
        Me.radioLineLarge = New System.Windows.Forms.RadioButton()
        Me.panelFontSize = New System.Windows.Forms.Panel()
        Me.labelFontSize = New System.Windows.Forms.Label()
        Me.comboFontSize = New System.Windows.Forms.ComboBox()
        Me.toolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.panelLineWidth.SuspendLayout()
        Me.panelFontSize.SuspendLayout()
        Me.SuspendLayout()
        '
        'labelCurrentColor
        '
        Me.labelCurrentColor.Location = New System.Drawing.Point(4, 4)
        Me.labelCurrentColor.Name = "labelCurrentColor"
        Me.labelCurrentColor.Size = New System.Drawing.Size(31, 31)
        Me.labelCurrentColor.TabIndex = 0
        '
        'panelColors
        '
        Me.panelColors.Location = New System.Drawing.Point(40, 3)
        Me.panelColors.Name = "panelColors"
        Me.panelColors.Size = New System.Drawing.Size(144, 33)
        Me.panelColors.TabIndex = 1
        '
        'panelLineWidth
        '
        Me.panelLineWidth.Controls.Add(Me.radioLineSmall)
        Me.panelLineWidth.Controls.Add(Me.radioLineMedium)
        Me.panelLineWidth.Controls.Add(Me.radioLineLarge)
        Me.panelLineWidth.Location = New System.Drawing.Point(192, 3)
        Me.panelLineWidth.Name = "panelLineWidth"
        Me.panelLineWidth.Size = New System.Drawing.Size(122, 33)
        Me.panelLineWidth.TabIndex = 2
        '
        'radioLineSmall
        '
        Me.radioLineSmall.Appearance = System.Windows.Forms.Appearance.Button
        Me.radioLineSmall.Checked = True
        Me.radioLineSmall.Location = New System.Drawing.Point(2, 2)
        Me.radioLineSmall.Name = "radioLineSmall"
        Me.radioLineSmall.Size = New System.Drawing.Size(36, 29)
        Me.radioLineSmall.TabIndex = 0
        Me.radioLineSmall.TabStop = True
        Me.radioLineSmall.UseVisualStyleBackColor = True
        '
        'radioLineMedium
        '
        Me.radioLineMedium.Appearance = System.Windows.Forms.Appearance.Button
        Me.radioLineMedium.Location = New System.Drawing.Point(42, 2)
        Me.radioLineMedium.Name = "radioLineMedium"
        Me.radioLineMedium.Size = New System.Drawing.Size(36, 29)
        Me.radioLineMedium.TabIndex = 1
        Me.radioLineMedium.UseVisualStyleBackColor = True
        '
        'radioLineLarge
        '
        Me.radioLineLarge.Appearance = System.Windows.Forms.Appearance.Button
        Me.radioLineLarge.Location = New System.Drawing.Point(82, 2)
        Me.radioLineLarge.Name = "radioLineLarge"
        Me.radioLineLarge.Size = New System.Drawing.Size(36, 29)
        Me.radioLineLarge.TabIndex = 2
        Me.radioLineLarge.UseVisualStyleBackColor = True
        '
        'panelFontSize
        '
        Me.panelFontSize.Controls.Add(Me.labelFontSize)
        Me.panelFontSize.Controls.Add(Me.comboFontSize)
        Me.panelFontSize.Location = New System.Drawing.Point(192, 3)
        Me.panelFontSize.Name = "panelFontSize"
        Me.panelFontSize.Size = New System.Drawing.Size(122, 33)
        Me.panelFontSize.TabIndex = 3
        Me.panelFontSize.Visible = False
        '
        'labelFontSize
        '
        Me.labelFontSize.AutoSize = True
        Me.labelFontSize.Location = New System.Drawing.Point(2, 10)
        Me.labelFontSize.Name = "labelFontSize"
        Me.labelFontSize.Size = New System.Drawing.Size(27, 13)
        Me.labelFontSize.TabIndex = 0
        Me.labelFontSize.Text = "Size"
        '
        'comboFontSize
        '
        Me.comboFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboFontSize.FormattingEnabled = True
        Me.comboFontSize.Location = New System.Drawing.Point(50, 6)
        Me.comboFontSize.Name = "comboFontSize"
        Me.comboFontSize.Size = New System.Drawing.Size(68, 21)
        Me.comboFontSize.TabIndex = 1
        '
        'ColorSelector
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.labelCurrentColor)
        Me.Controls.Add(Me.panelColors)
        Me.Controls.Add(Me.panelLineWidth)
        Me.Controls.Add(Me.panelFontSize)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ColorSelector"
        Me.Padding = New System.Windows.Forms.Padding(2)
        Me.Size = New System.Drawing.Size(320, 41)
        Me.panelLineWidth.ResumeLayout(False)
        Me.panelFontSize.ResumeLayout(False)
        Me.panelFontSize.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents labelCurrentColor As ScreenRecordingSuite.ColorLabel
    Friend WithEvents panelColors As System.Windows.Forms.Panel
    Friend WithEvents panelLineWidth As System.Windows.Forms.Panel
    Friend WithEvents radioLineSmall As System.Windows.Forms.RadioButton
    Friend WithEvents radioLineMedium As System.Windows.Forms.RadioButton
    Friend WithEvents radioLineLarge As System.Windows.Forms.RadioButton
    Friend WithEvents panelFontSize As System.Windows.Forms.Panel
    Friend WithEvents labelFontSize As System.Windows.Forms.Label
    Friend WithEvents comboFontSize As System.Windows.Forms.ComboBox
    Friend WithEvents toolTip As System.Windows.Forms.ToolTip

End Class
