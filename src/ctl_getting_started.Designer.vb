<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctl_getting_started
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
        Me.llGettingStarted = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.llGettingStarted1 = New System.Windows.Forms.Label
        Me.llGettingStarted2 = New System.Windows.Forms.Label
        Me.llGettingStarted3 = New System.Windows.Forms.Label
        Me.llGettingStarted4 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'llGettingStarted
        '
        Me.llGettingStarted.AutoSize = True
        Me.llGettingStarted.Font = New System.Drawing.Font("Tahoma", 16.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic _
                        Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llGettingStarted.ForeColor = System.Drawing.Color.FromArgb(CType(CType(58, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.llGettingStarted.Location = New System.Drawing.Point(24, 34)
        Me.llGettingStarted.Name = "llGettingStarted"
        Me.llGettingStarted.Size = New System.Drawing.Size(182, 27)
        Me.llGettingStarted.TabIndex = 4
        Me.llGettingStarted.Text = "Getting Started"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic _
                        Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(58, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(28, 75)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(19, 19)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "1"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic _
                        Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(58, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(28, 103)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(19, 19)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "2"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic _
                        Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(58, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(28, 131)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(19, 19)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "3"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic _
                        Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(58, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(28, 159)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(19, 19)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "4"
        '
        'llGettingStarted1
        '
        Me.llGettingStarted1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llGettingStarted1.AutoEllipsis = True
        Me.llGettingStarted1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llGettingStarted1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(58, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.llGettingStarted1.Location = New System.Drawing.Point(57, 76)
        Me.llGettingStarted1.Name = "llGettingStarted1"
        Me.llGettingStarted1.Size = New System.Drawing.Size(372, 24)
        Me.llGettingStarted1.TabIndex = 9
        Me.llGettingStarted1.Text = "Click ""Add"" button to add videos."
        '
        'llGettingStarted2
        '
        Me.llGettingStarted2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llGettingStarted2.AutoEllipsis = True
        Me.llGettingStarted2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llGettingStarted2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(58, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.llGettingStarted2.Location = New System.Drawing.Point(57, 105)
        Me.llGettingStarted2.Name = "llGettingStarted2"
        Me.llGettingStarted2.Size = New System.Drawing.Size(372, 24)
        Me.llGettingStarted2.TabIndex = 10
        Me.llGettingStarted2.Text = "Click ""Video Edit"" button to edit video"
        '
        'llGettingStarted3
        '
        Me.llGettingStarted3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llGettingStarted3.AutoEllipsis = True
        Me.llGettingStarted3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llGettingStarted3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(58, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.llGettingStarted3.Location = New System.Drawing.Point(57, 134)
        Me.llGettingStarted3.Name = "llGettingStarted3"
        Me.llGettingStarted3.Size = New System.Drawing.Size(372, 24)
        Me.llGettingStarted3.TabIndex = 11
        Me.llGettingStarted3.Text = "Select output profile"
        '
        'llGettingStarted4
        '
        Me.llGettingStarted4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llGettingStarted4.AutoEllipsis = True
        Me.llGettingStarted4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llGettingStarted4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(58, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.llGettingStarted4.Location = New System.Drawing.Point(57, 163)
        Me.llGettingStarted4.Name = "llGettingStarted4"
        Me.llGettingStarted4.Size = New System.Drawing.Size(372, 24)
        Me.llGettingStarted4.TabIndex = 12
        Me.llGettingStarted4.Text = "Click ""Convert"" button to start convert"
        '
        'ctl_getting_started
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.llGettingStarted4)
        Me.Controls.Add(Me.llGettingStarted3)
        Me.Controls.Add(Me.llGettingStarted2)
        Me.Controls.Add(Me.llGettingStarted1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.llGettingStarted)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ctl_getting_started"
        Me.Size = New System.Drawing.Size(449, 332)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents llGettingStarted As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents llGettingStarted1 As System.Windows.Forms.Label
    Friend WithEvents llGettingStarted2 As System.Windows.Forms.Label
    Friend WithEvents llGettingStarted3 As System.Windows.Forms.Label
    Friend WithEvents llGettingStarted4 As System.Windows.Forms.Label

End Class
