<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class editRecordRegion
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
        Me.textBox = New System.Windows.Forms.TextBox()
        Me.timerOpacity = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'textBox
        '
        Me.textBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.textBox.Location = New System.Drawing.Point(42, 114)
        Me.textBox.Multiline = True
        Me.textBox.Name = "textBox"
        Me.textBox.Size = New System.Drawing.Size(100, 27)
        Me.textBox.TabIndex = 0
        Me.textBox.Visible = False
        '
        'timerOpacity
        '
        Me.timerOpacity.Interval = 1
        '
        'editRecordRegion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(200, 170)
        Me.Controls.Add(Me.textBox)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "editRecordRegion"
        Me.Opacity = 0R
        Me.ShowInTaskbar = False
        Me.Text = "selectScreenRegion"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents textBox As System.Windows.Forms.TextBox
    Friend WithEvents timerOpacity As System.Windows.Forms.Timer
End Class
