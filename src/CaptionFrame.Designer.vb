<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CaptionFrame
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
        Me.pContent = New System.Windows.Forms.Panel
        Me.SuspendLayout()
        '
        'pContent
        '
        Me.pContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pContent.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pContent.Location = New System.Drawing.Point(0, 24)
        Me.pContent.Name = "pContent"
        Me.pContent.Size = New System.Drawing.Size(300, 126)
        Me.pContent.TabIndex = 10
        '
        'CaptionFrame
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.pContent)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "CaptionFrame"
        Me.Size = New System.Drawing.Size(300, 150)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents pContent As System.Windows.Forms.Panel

End Class
