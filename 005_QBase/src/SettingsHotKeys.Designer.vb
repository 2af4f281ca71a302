<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingsHotKeys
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SettingsHotKeys))
        Me.tbShortcut1 = New System.Windows.Forms.TextBox()
        Me.btnClear1 = New System.Windows.Forms.Button()
        Me.cbList1 = New System.Windows.Forms.ComboBox()
        Me.cbField1 = New System.Windows.Forms.ComboBox()
        Me.cbList2 = New System.Windows.Forms.ComboBox()
        Me.cbField2 = New System.Windows.Forms.ComboBox()
        Me.tbShortcut2 = New System.Windows.Forms.TextBox()
        Me.btnClear2 = New System.Windows.Forms.Button()
        Me.LinkLabelPrtSc1 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabelPrtSc2 = New System.Windows.Forms.LinkLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkUse1 = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkUse2 = New System.Windows.Forms.CheckBox()
        Me.btnDefaults = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbShortcut1
        '
        Me.tbShortcut1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbShortcut1.BackColor = System.Drawing.Color.White
        Me.tbShortcut1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbShortcut1.Location = New System.Drawing.Point(22, 29)
        Me.tbShortcut1.Name = "tbShortcut1"
        Me.tbShortcut1.ReadOnly = True
        Me.tbShortcut1.Size = New System.Drawing.Size(228, 23)
        Me.tbShortcut1.TabIndex = 1
        '
        'btnClear1
        '
        Me.btnClear1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear1.BackColor = System.Drawing.Color.Gainsboro
        Me.btnClear1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnClear1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClear1.Image = CType(resources.GetObject("btnClear1.Image"), System.Drawing.Image)
        Me.btnClear1.Location = New System.Drawing.Point(256, 29)
        Me.btnClear1.Name = "btnClear1"
        Me.btnClear1.Size = New System.Drawing.Size(22, 22)
        Me.btnClear1.TabIndex = 2
        Me.btnClear1.UseVisualStyleBackColor = False
        '
        'cbList1
        '
        Me.cbList1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbList1.BackColor = System.Drawing.Color.White
        Me.cbList1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbList1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbList1.FormattingEnabled = True
        Me.cbList1.Location = New System.Drawing.Point(22, 107)
        Me.cbList1.Name = "cbList1"
        Me.cbList1.Size = New System.Drawing.Size(256, 23)
        Me.cbList1.TabIndex = 4
        '
        'cbField1
        '
        Me.cbField1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbField1.BackColor = System.Drawing.Color.White
        Me.cbField1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbField1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbField1.FormattingEnabled = True
        Me.cbField1.Location = New System.Drawing.Point(22, 136)
        Me.cbField1.Name = "cbField1"
        Me.cbField1.Size = New System.Drawing.Size(256, 23)
        Me.cbField1.TabIndex = 5
        '
        'cbList2
        '
        Me.cbList2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbList2.BackColor = System.Drawing.Color.White
        Me.cbList2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbList2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbList2.FormattingEnabled = True
        Me.cbList2.Location = New System.Drawing.Point(22, 103)
        Me.cbList2.Name = "cbList2"
        Me.cbList2.Size = New System.Drawing.Size(256, 23)
        Me.cbList2.TabIndex = 6
        '
        'cbField2
        '
        Me.cbField2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbField2.BackColor = System.Drawing.Color.White
        Me.cbField2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbField2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbField2.FormattingEnabled = True
        Me.cbField2.Location = New System.Drawing.Point(22, 132)
        Me.cbField2.Name = "cbField2"
        Me.cbField2.Size = New System.Drawing.Size(256, 23)
        Me.cbField2.TabIndex = 7
        '
        'tbShortcut2
        '
        Me.tbShortcut2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbShortcut2.BackColor = System.Drawing.Color.White
        Me.tbShortcut2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbShortcut2.Location = New System.Drawing.Point(22, 25)
        Me.tbShortcut2.Name = "tbShortcut2"
        Me.tbShortcut2.ReadOnly = True
        Me.tbShortcut2.Size = New System.Drawing.Size(228, 23)
        Me.tbShortcut2.TabIndex = 9
        '
        'btnClear2
        '
        Me.btnClear2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear2.BackColor = System.Drawing.Color.Gainsboro
        Me.btnClear2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnClear2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClear2.Image = CType(resources.GetObject("btnClear2.Image"), System.Drawing.Image)
        Me.btnClear2.Location = New System.Drawing.Point(256, 26)
        Me.btnClear2.Name = "btnClear2"
        Me.btnClear2.Size = New System.Drawing.Size(22, 22)
        Me.btnClear2.TabIndex = 10
        Me.btnClear2.UseVisualStyleBackColor = False
        '
        'LinkLabelPrtSc1
        '
        Me.LinkLabelPrtSc1.AutoSize = True
        Me.LinkLabelPrtSc1.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.LinkLabelPrtSc1.Location = New System.Drawing.Point(19, 55)
        Me.LinkLabelPrtSc1.Name = "LinkLabelPrtSc1"
        Me.LinkLabelPrtSc1.Size = New System.Drawing.Size(86, 15)
        Me.LinkLabelPrtSc1.TabIndex = 12
        Me.LinkLabelPrtSc1.TabStop = True
        Me.LinkLabelPrtSc1.Text = "+[Print Screen]"
        '
        'LinkLabelPrtSc2
        '
        Me.LinkLabelPrtSc2.AutoSize = True
        Me.LinkLabelPrtSc2.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.LinkLabelPrtSc2.Location = New System.Drawing.Point(19, 51)
        Me.LinkLabelPrtSc2.Name = "LinkLabelPrtSc2"
        Me.LinkLabelPrtSc2.Size = New System.Drawing.Size(86, 15)
        Me.LinkLabelPrtSc2.TabIndex = 13
        Me.LinkLabelPrtSc2.TabStop = True
        Me.LinkLabelPrtSc2.Text = "+[Print Screen]"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.chkUse1)
        Me.GroupBox1.Controls.Add(Me.cbField1)
        Me.GroupBox1.Controls.Add(Me.tbShortcut1)
        Me.GroupBox1.Controls.Add(Me.btnClear1)
        Me.GroupBox1.Controls.Add(Me.LinkLabelPrtSc1)
        Me.GroupBox1.Controls.Add(Me.cbList1)
        Me.GroupBox1.Location = New System.Drawing.Point(19, 13)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(308, 171)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Copy Selection:"
        '
        'chkUse1
        '
        Me.chkUse1.AutoSize = True
        Me.chkUse1.Checked = True
        Me.chkUse1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUse1.Location = New System.Drawing.Point(22, 82)
        Me.chkUse1.Margin = New System.Windows.Forms.Padding(3, 12, 3, 3)
        Me.chkUse1.Name = "chkUse1"
        Me.chkUse1.Size = New System.Drawing.Size(196, 19)
        Me.chkUse1.TabIndex = 15
        Me.chkUse1.Text = "Use the Hotkey for this database"
        Me.chkUse1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.chkUse2)
        Me.GroupBox2.Controls.Add(Me.cbField2)
        Me.GroupBox2.Controls.Add(Me.cbList2)
        Me.GroupBox2.Controls.Add(Me.LinkLabelPrtSc2)
        Me.GroupBox2.Controls.Add(Me.tbShortcut2)
        Me.GroupBox2.Controls.Add(Me.btnClear2)
        Me.GroupBox2.Location = New System.Drawing.Point(19, 196)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(308, 188)
        Me.GroupBox2.TabIndex = 17
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Capture Screen:"
        '
        'chkUse2
        '
        Me.chkUse2.AutoSize = True
        Me.chkUse2.Checked = True
        Me.chkUse2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUse2.Location = New System.Drawing.Point(22, 78)
        Me.chkUse2.Margin = New System.Windows.Forms.Padding(3, 12, 3, 3)
        Me.chkUse2.Name = "chkUse2"
        Me.chkUse2.Size = New System.Drawing.Size(196, 19)
        Me.chkUse2.TabIndex = 14
        Me.chkUse2.Text = "Use the Hotkey for this database"
        Me.chkUse2.UseVisualStyleBackColor = True
        '
        'btnDefaults
        '
        Me.btnDefaults.Location = New System.Drawing.Point(22, 3)
        Me.btnDefaults.Name = "btnDefaults"
        Me.btnDefaults.Size = New System.Drawing.Size(127, 23)
        Me.btnDefaults.TabIndex = 18
        Me.btnDefaults.Text = "Restore Defaults"
        Me.btnDefaults.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnDefaults)
        Me.Panel1.Location = New System.Drawing.Point(19, 426)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(304, 43)
        Me.Panel1.TabIndex = 19
        '
        'SettingsHotKeys
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Name = "SettingsHotKeys"
        Me.Size = New System.Drawing.Size(343, 483)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbShortcut1 As System.Windows.Forms.TextBox
    Friend WithEvents btnClear1 As System.Windows.Forms.Button
    Friend WithEvents cbList1 As System.Windows.Forms.ComboBox
    Friend WithEvents cbField1 As System.Windows.Forms.ComboBox
    Friend WithEvents cbList2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbField2 As System.Windows.Forms.ComboBox
    Friend WithEvents tbShortcut2 As System.Windows.Forms.TextBox
    Friend WithEvents btnClear2 As System.Windows.Forms.Button
    Friend WithEvents LinkLabelPrtSc1 As LinkLabel
    Friend WithEvents LinkLabelPrtSc2 As LinkLabel
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents btnDefaults As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents chkUse1 As CheckBox
    Friend WithEvents chkUse2 As CheckBox
End Class
