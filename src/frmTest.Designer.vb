<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTest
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
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"", "ddsds", "dddd"}, -1)
        Dim ListViewItem6 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("")
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.HotkeyGroupBox = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.AltCheckBox = New System.Windows.Forms.CheckBox
        Me.KeyComboBox = New System.Windows.Forms.ComboBox
        Me.ShiftCheckBox = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.CtrlCheckBox = New System.Windows.Forms.CheckBox
        Me.cbPromptHotkeys = New System.Windows.Forms.CheckBox
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.HotkeyGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListBox1
        '
        Me.ListBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Items.AddRange(New Object() {"Start Recording (None)", "Pause/Resume  (Ctrl+Shift+Alt+A)"})
        Me.ListBox1.Location = New System.Drawing.Point(11, 22)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(210, 67)
        Me.ListBox1.TabIndex = 9
        '
        'HotkeyGroupBox
        '
        Me.HotkeyGroupBox.Controls.Add(Me.cbPromptHotkeys)
        Me.HotkeyGroupBox.Controls.Add(Me.ListBox1)
        Me.HotkeyGroupBox.Controls.Add(Me.Label5)
        Me.HotkeyGroupBox.Controls.Add(Me.AltCheckBox)
        Me.HotkeyGroupBox.Controls.Add(Me.KeyComboBox)
        Me.HotkeyGroupBox.Controls.Add(Me.ShiftCheckBox)
        Me.HotkeyGroupBox.Controls.Add(Me.Label6)
        Me.HotkeyGroupBox.Controls.Add(Me.CtrlCheckBox)
        Me.HotkeyGroupBox.Location = New System.Drawing.Point(162, 166)
        Me.HotkeyGroupBox.Name = "HotkeyGroupBox"
        Me.HotkeyGroupBox.Size = New System.Drawing.Size(462, 121)
        Me.HotkeyGroupBox.TabIndex = 8
        Me.HotkeyGroupBox.TabStop = False
        Me.HotkeyGroupBox.Text = "New hot key"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(227, 60)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Key:"
        '
        'AltCheckBox
        '
        Me.AltCheckBox.AutoSize = True
        Me.AltCheckBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.AltCheckBox.Location = New System.Drawing.Point(391, 26)
        Me.AltCheckBox.Name = "AltCheckBox"
        Me.AltCheckBox.Size = New System.Drawing.Size(38, 17)
        Me.AltCheckBox.TabIndex = 3
        Me.AltCheckBox.Text = "Alt"
        Me.AltCheckBox.UseVisualStyleBackColor = True
        '
        'KeyComboBox
        '
        Me.KeyComboBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.KeyComboBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.KeyComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.KeyComboBox.FormattingEnabled = True
        Me.KeyComboBox.Location = New System.Drawing.Point(285, 57)
        Me.KeyComboBox.Name = "KeyComboBox"
        Me.KeyComboBox.Size = New System.Drawing.Size(144, 21)
        Me.KeyComboBox.Sorted = True
        Me.KeyComboBox.TabIndex = 5
        '
        'ShiftCheckBox
        '
        Me.ShiftCheckBox.AutoSize = True
        Me.ShiftCheckBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ShiftCheckBox.Location = New System.Drawing.Point(335, 26)
        Me.ShiftCheckBox.Name = "ShiftCheckBox"
        Me.ShiftCheckBox.Size = New System.Drawing.Size(47, 17)
        Me.ShiftCheckBox.TabIndex = 2
        Me.ShiftCheckBox.Text = "Shift"
        Me.ShiftCheckBox.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(227, 27)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(52, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Modifiers:"
        '
        'CtrlCheckBox
        '
        Me.CtrlCheckBox.AutoSize = True
        Me.CtrlCheckBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CtrlCheckBox.Location = New System.Drawing.Point(285, 26)
        Me.CtrlCheckBox.Name = "CtrlCheckBox"
        Me.CtrlCheckBox.Size = New System.Drawing.Size(41, 17)
        Me.CtrlCheckBox.TabIndex = 1
        Me.CtrlCheckBox.Text = "Ctrl"
        Me.CtrlCheckBox.UseVisualStyleBackColor = True
        '
        'cbPromptHotkeys
        '
        Me.cbPromptHotkeys.AutoSize = True
        Me.cbPromptHotkeys.Checked = True
        Me.cbPromptHotkeys.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbPromptHotkeys.Location = New System.Drawing.Point(13, 95)
        Me.cbPromptHotkeys.Name = "cbPromptHotkeys"
        Me.cbPromptHotkeys.Size = New System.Drawing.Size(208, 17)
        Me.cbPromptHotkeys.TabIndex = 21
        Me.cbPromptHotkeys.Text = "Prompt for hotkey when start recording"
        Me.cbPromptHotkeys.UseVisualStyleBackColor = True
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.ListView1.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem5, ListViewItem6})
        Me.ListView1.Location = New System.Drawing.Point(130, 40)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(195, 80)
        Me.ListView1.TabIndex = 9
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'frmTest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(721, 466)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.HotkeyGroupBox)
        Me.Name = "frmTest"
        Me.Text = "frmTest"
        Me.HotkeyGroupBox.ResumeLayout(False)
        Me.HotkeyGroupBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents HotkeyGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents AltCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents KeyComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ShiftCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CtrlCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents cbPromptHotkeys As System.Windows.Forms.CheckBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
End Class
