<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoadingFiles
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
        Me.p = New ScreenRecordingSuite.CaptionFrame
        Me.pLoading = New System.Windows.Forms.Panel
        Me.lblLoadingFile = New System.Windows.Forms.Label
        Me.picLoading = New System.Windows.Forms.PictureBox
        Me.pLoading.SuspendLayout()
        CType(Me.picLoading, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'p
        '
        Me.p.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.p.ContainerPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.p.ContainerPanel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.p.ContainerPanel.Location = New System.Drawing.Point(0, 24)
        Me.p.ContainerPanel.Name = "pContent"
        Me.p.ContainerPanel.Size = New System.Drawing.Size(384, 87)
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
        Me.p.Size = New System.Drawing.Size(386, 113)
        Me.p.TabIndex = 0
        Me.p.Text = "Screen Recording Suite"
        '
        'pLoading
        '
        Me.pLoading.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pLoading.Controls.Add(Me.lblLoadingFile)
        Me.pLoading.Controls.Add(Me.picLoading)
        Me.pLoading.Location = New System.Drawing.Point(1, 24)
        Me.pLoading.Name = "pLoading"
        Me.pLoading.Size = New System.Drawing.Size(384, 88)
        Me.pLoading.TabIndex = 2
        '
        'lblLoadingFile
        '
        Me.lblLoadingFile.Location = New System.Drawing.Point(9, 48)
        Me.lblLoadingFile.Name = "lblLoadingFile"
        Me.lblLoadingFile.Size = New System.Drawing.Size(370, 13)
        Me.lblLoadingFile.TabIndex = 13
        Me.lblLoadingFile.Text = "Loading file..."
        Me.lblLoadingFile.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picLoading
        '
        Me.picLoading.Image = My.Resources.Resources.loadingConvertFile
        Me.picLoading.Location = New System.Drawing.Point(82, 26)
        Me.picLoading.Name = "picLoading"
        Me.picLoading.Size = New System.Drawing.Size(208, 13)
        Me.picLoading.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picLoading.TabIndex = 12
        Me.picLoading.TabStop = False
        '
        'frmLoadingFiles
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(386, 113)
        Me.Controls.Add(Me.pLoading)
        Me.Controls.Add(Me.p)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmLoadingFiles"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmLoadingFiles"
        Me.pLoading.ResumeLayout(False)
        Me.pLoading.PerformLayout()
        CType(Me.picLoading, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents p As ScreenRecordingSuite.CaptionFrame
    Friend WithEvents pLoading As System.Windows.Forms.Panel
    Friend WithEvents lblLoadingFile As System.Windows.Forms.Label
    Friend WithEvents picLoading As System.Windows.Forms.PictureBox
End Class
