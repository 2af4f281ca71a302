<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ViewSettingsPageGeneral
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
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.rbtnEntryPaneBottom = New System.Windows.Forms.RadioButton()
        Me.rbtnEntryPaneRight = New System.Windows.Forms.RadioButton()
        Me.rbtnEntryPaneOff = New System.Windows.Forms.RadioButton()
        Me.tbViewName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkIconCategoryCol = New System.Windows.Forms.CheckBox()
        Me.chkColorCategoryCol = New System.Windows.Forms.CheckBox()
        Me.cbIconCategoryCol = New System.Windows.Forms.ComboBox()
        Me.cbColorCategoryCol = New System.Windows.Forms.ComboBox()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.rbtnEntryPaneBottom)
        Me.GroupBox4.Controls.Add(Me.rbtnEntryPaneRight)
        Me.GroupBox4.Controls.Add(Me.rbtnEntryPaneOff)
        Me.GroupBox4.Enabled = False
        Me.GroupBox4.Location = New System.Drawing.Point(29, 103)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(506, 76)
        Me.GroupBox4.TabIndex = 6
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Entry Panel"
        '
        'rbtnEntryPaneBottom
        '
        Me.rbtnEntryPaneBottom.AutoSize = True
        Me.rbtnEntryPaneBottom.Location = New System.Drawing.Point(198, 32)
        Me.rbtnEntryPaneBottom.Name = "rbtnEntryPaneBottom"
        Me.rbtnEntryPaneBottom.Size = New System.Drawing.Size(58, 17)
        Me.rbtnEntryPaneBottom.TabIndex = 4
        Me.rbtnEntryPaneBottom.Text = "Bottom"
        Me.rbtnEntryPaneBottom.UseVisualStyleBackColor = True
        '
        'rbtnEntryPaneRight
        '
        Me.rbtnEntryPaneRight.AutoSize = True
        Me.rbtnEntryPaneRight.Location = New System.Drawing.Point(109, 32)
        Me.rbtnEntryPaneRight.Name = "rbtnEntryPaneRight"
        Me.rbtnEntryPaneRight.Size = New System.Drawing.Size(50, 17)
        Me.rbtnEntryPaneRight.TabIndex = 3
        Me.rbtnEntryPaneRight.Text = "Right"
        Me.rbtnEntryPaneRight.UseVisualStyleBackColor = True
        '
        'rbtnEntryPaneOff
        '
        Me.rbtnEntryPaneOff.AutoSize = True
        Me.rbtnEntryPaneOff.Checked = True
        Me.rbtnEntryPaneOff.Location = New System.Drawing.Point(29, 32)
        Me.rbtnEntryPaneOff.Name = "rbtnEntryPaneOff"
        Me.rbtnEntryPaneOff.Size = New System.Drawing.Size(39, 17)
        Me.rbtnEntryPaneOff.TabIndex = 2
        Me.rbtnEntryPaneOff.TabStop = True
        Me.rbtnEntryPaneOff.Text = "Off"
        Me.rbtnEntryPaneOff.UseVisualStyleBackColor = True
        '
        'tbViewName
        '
        Me.tbViewName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbViewName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbViewName.Enabled = False
        Me.tbViewName.Location = New System.Drawing.Point(29, 50)
        Me.tbViewName.Name = "tbViewName"
        Me.tbViewName.Size = New System.Drawing.Size(506, 20)
        Me.tbViewName.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(26, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "View Name:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.chkIconCategoryCol)
        Me.GroupBox1.Controls.Add(Me.chkColorCategoryCol)
        Me.GroupBox1.Controls.Add(Me.cbIconCategoryCol)
        Me.GroupBox1.Controls.Add(Me.cbColorCategoryCol)
        Me.GroupBox1.Location = New System.Drawing.Point(29, 201)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(506, 108)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Row Color And Thumbnail Icon"
        '
        'chkIconCategoryCol
        '
        Me.chkIconCategoryCol.AutoSize = True
        Me.chkIconCategoryCol.Location = New System.Drawing.Point(29, 72)
        Me.chkIconCategoryCol.Name = "chkIconCategoryCol"
        Me.chkIconCategoryCol.Size = New System.Drawing.Size(227, 17)
        Me.chkIconCategoryCol.TabIndex = 11
        Me.chkIconCategoryCol.Text = "Row Icon Determined By Value of Column:"
        Me.chkIconCategoryCol.UseVisualStyleBackColor = True
        '
        'chkColorCategoryCol
        '
        Me.chkColorCategoryCol.AutoSize = True
        Me.chkColorCategoryCol.Location = New System.Drawing.Point(29, 39)
        Me.chkColorCategoryCol.Name = "chkColorCategoryCol"
        Me.chkColorCategoryCol.Size = New System.Drawing.Size(230, 17)
        Me.chkColorCategoryCol.TabIndex = 10
        Me.chkColorCategoryCol.Text = "Row Color Determined By Value of Column:"
        Me.chkColorCategoryCol.UseVisualStyleBackColor = True
        '
        'cbIconCategoryCol
        '
        Me.cbIconCategoryCol.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbIconCategoryCol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbIconCategoryCol.FormattingEnabled = True
        Me.cbIconCategoryCol.Location = New System.Drawing.Point(286, 70)
        Me.cbIconCategoryCol.Name = "cbIconCategoryCol"
        Me.cbIconCategoryCol.Size = New System.Drawing.Size(196, 21)
        Me.cbIconCategoryCol.TabIndex = 3
        '
        'cbColorCategoryCol
        '
        Me.cbColorCategoryCol.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbColorCategoryCol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbColorCategoryCol.FormattingEnabled = True
        Me.cbColorCategoryCol.Location = New System.Drawing.Point(286, 37)
        Me.cbColorCategoryCol.Name = "cbColorCategoryCol"
        Me.cbColorCategoryCol.Size = New System.Drawing.Size(196, 21)
        Me.cbColorCategoryCol.TabIndex = 2
        '
        'ViewSettingsPageGeneral
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.tbViewName)
        Me.Controls.Add(Me.Label1)
        Me.Name = "ViewSettingsPageGeneral"
        Me.Size = New System.Drawing.Size(574, 394)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnEntryPaneBottom As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnEntryPaneRight As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnEntryPaneOff As System.Windows.Forms.RadioButton
    Friend WithEvents tbViewName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cbIconCategoryCol As System.Windows.Forms.ComboBox
    Friend WithEvents cbColorCategoryCol As System.Windows.Forms.ComboBox
    Friend WithEvents chkIconCategoryCol As System.Windows.Forms.CheckBox
    Friend WithEvents chkColorCategoryCol As System.Windows.Forms.CheckBox

End Class
