<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctl_player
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
        Me.pVideo = New System.Windows.Forms.Panel()
        Me.TimerPosition = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'pVideo
        '
        Me.pVideo.BackColor = System.Drawing.Color.Black
        Me.pVideo.Location = New System.Drawing.Point(0, 0)
        Me.pVideo.Name = "pVideo"
        Me.pVideo.Size = New System.Drawing.Size(320, 240)
        Me.pVideo.TabIndex = 0
        '
        'TimerPosition
        '
        Me.TimerPosition.Enabled = True
        Me.TimerPosition.Interval = 250
        '
        'ctl_player
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.Controls.Add(Me.pVideo)
        Me.Name = "ctl_player"
        Me.Size = New System.Drawing.Size(320, 240)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pVideo As System.Windows.Forms.Panel
    Friend WithEvents TimerPosition As System.Windows.Forms.Timer

End Class
