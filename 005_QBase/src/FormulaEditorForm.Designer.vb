<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormulaEditorForm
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
        Me.tsColumns = New System.Windows.Forms.ToolStrip()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rtbFormula = New System.Windows.Forms.RichTextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.tsHelp = New System.Windows.Forms.ToolStrip()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsColumns
        '
        Me.tsColumns.AutoSize = False
        Me.tsColumns.BackColor = System.Drawing.Color.White
        Me.tsColumns.CanOverflow = False
        Me.tsColumns.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tsColumns.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsColumns.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.tsColumns.Location = New System.Drawing.Point(0, 0)
        Me.tsColumns.Name = "tsColumns"
        Me.tsColumns.Padding = New System.Windows.Forms.Padding(6)
        Me.tsColumns.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tsColumns.Size = New System.Drawing.Size(484, 81)
        Me.tsColumns.TabIndex = 1
        Me.tsColumns.Text = "ToolStrip1"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.Gainsboro
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Location = New System.Drawing.Point(272, 299)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 26)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.Color.Gainsboro
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Location = New System.Drawing.Point(391, 299)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(100, 26)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.tsColumns)
        Me.Panel1.Location = New System.Drawing.Point(7, 130)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(486, 83)
        Me.Panel1.TabIndex = 4
        '
        'rtbFormula
        '
        Me.rtbFormula.AutoWordSelection = True
        Me.rtbFormula.BackColor = System.Drawing.Color.White
        Me.rtbFormula.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbFormula.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbFormula.Location = New System.Drawing.Point(6, 6)
        Me.rtbFormula.Name = "rtbFormula"
        Me.rtbFormula.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.rtbFormula.Size = New System.Drawing.Size(471, 100)
        Me.rtbFormula.TabIndex = 5
        Me.rtbFormula.Text = ""
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.rtbFormula)
        Me.Panel2.Location = New System.Drawing.Point(8, 10)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(6)
        Me.Panel2.Size = New System.Drawing.Size(485, 114)
        Me.Panel2.TabIndex = 6
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.AutoScroll = True
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.tsHelp)
        Me.Panel3.Location = New System.Drawing.Point(7, 219)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(486, 62)
        Me.Panel3.TabIndex = 7
        '
        'tsHelp
        '
        Me.tsHelp.AutoSize = False
        Me.tsHelp.BackColor = System.Drawing.Color.White
        Me.tsHelp.CanOverflow = False
        Me.tsHelp.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHelp.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.tsHelp.Location = New System.Drawing.Point(0, 0)
        Me.tsHelp.Name = "tsHelp"
        Me.tsHelp.Padding = New System.Windows.Forms.Padding(6)
        Me.tsHelp.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tsHelp.Size = New System.Drawing.Size(484, 49)
        Me.tsHelp.TabIndex = 1
        Me.tsHelp.Text = "ToolStrip1"
        '
        'FormulaEditorForm
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.GhostWhite
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(501, 338)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(300, 300)
        Me.Name = "FormulaEditorForm"
        Me.Padding = New System.Windows.Forms.Padding(7)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Formula Editor"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tsColumns As System.Windows.Forms.ToolStrip
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rtbFormula As System.Windows.Forms.RichTextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents tsHelp As System.Windows.Forms.ToolStrip

End Class
