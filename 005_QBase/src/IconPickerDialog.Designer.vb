<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IconPickerDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IconPickerDialog))
        Me.ToolStripIcons = New System.Windows.Forms.ToolStrip()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.tsTitleBar = New System.Windows.Forms.ToolStrip()
        Me.tslblCaptionImg = New System.Windows.Forms.ToolStripLabel()
        Me.tslblCaptionText = New System.Windows.Forms.ToolStripLabel()
        Me.tsbtnX = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnRes = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnMax = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnMin = New System.Windows.Forms.ToolStripButton()
        Me.RibbonMenuStrip1 = New QBase.RibbonMenuStrip()
        Me.tsbtnBuiltIn = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnImported = New System.Windows.Forms.ToolStripButton()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.tsTitleBar.SuspendLayout()
        Me.RibbonMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripIcons
        '
        Me.ToolStripIcons.BackColor = System.Drawing.Color.White
        Me.ToolStripIcons.CanOverflow = False
        Me.ToolStripIcons.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripIcons.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStripIcons.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripIcons.Name = "ToolStripIcons"
        Me.ToolStripIcons.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ToolStripIcons.Size = New System.Drawing.Size(492, 0)
        Me.ToolStripIcons.TabIndex = 0
        Me.ToolStripIcons.Text = "ToolStrip1"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Location = New System.Drawing.Point(313, 9)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(6, 3, 6, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Location = New System.Drawing.Point(400, 9)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(6, 3, 6, 3)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.ToolStripIcons)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 63)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(492, 143)
        Me.Panel1.TabIndex = 4
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.tsTitleBar, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.RibbonMenuStrip1, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(498, 249)
        Me.TableLayoutPanel1.TabIndex = 5
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.btnImport)
        Me.Panel2.Controls.Add(Me.btnRemove)
        Me.Panel2.Controls.Add(Me.btnExport)
        Me.Panel2.Controls.Add(Me.btnOK)
        Me.Panel2.Controls.Add(Me.btnCancel)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 209)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(498, 40)
        Me.Panel2.TabIndex = 5
        '
        'btnImport
        '
        Me.btnImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnImport.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnImport.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnImport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnImport.Location = New System.Drawing.Point(21, 9)
        Me.btnImport.Margin = New System.Windows.Forms.Padding(6, 3, 6, 3)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(75, 23)
        Me.btnImport.TabIndex = 6
        Me.btnImport.Text = "Import"
        Me.btnImport.UseVisualStyleBackColor = False
        '
        'btnRemove
        '
        Me.btnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRemove.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnRemove.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnRemove.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRemove.Location = New System.Drawing.Point(108, 9)
        Me.btnRemove.Margin = New System.Windows.Forms.Padding(6, 3, 6, 3)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(75, 23)
        Me.btnRemove.TabIndex = 5
        Me.btnRemove.Text = "Remove"
        Me.btnRemove.UseVisualStyleBackColor = False
        '
        'btnExport
        '
        Me.btnExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnExport.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnExport.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnExport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExport.Location = New System.Drawing.Point(195, 9)
        Me.btnExport.Margin = New System.Windows.Forms.Padding(6, 9, 6, 3)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(75, 23)
        Me.btnExport.TabIndex = 4
        Me.btnExport.Text = "Export"
        Me.btnExport.UseVisualStyleBackColor = False
        '
        'tsTitleBar
        '
        Me.tsTitleBar.BackColor = System.Drawing.Color.AliceBlue
        Me.tsTitleBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsTitleBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblCaptionImg, Me.tslblCaptionText, Me.tsbtnX, Me.tsbtnRes, Me.tsbtnMax, Me.tsbtnMin})
        Me.tsTitleBar.Location = New System.Drawing.Point(0, 0)
        Me.tsTitleBar.Name = "tsTitleBar"
        Me.tsTitleBar.Padding = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.tsTitleBar.Size = New System.Drawing.Size(498, 25)
        Me.tsTitleBar.TabIndex = 7
        Me.tsTitleBar.Text = "ToolStrip1"
        '
        'tslblCaptionImg
        '
        Me.tslblCaptionImg.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tslblCaptionImg.Image = CType(resources.GetObject("tslblCaptionImg.Image"), System.Drawing.Image)
        Me.tslblCaptionImg.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tslblCaptionImg.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.tslblCaptionImg.Name = "tslblCaptionImg"
        Me.tslblCaptionImg.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tslblCaptionImg.Size = New System.Drawing.Size(16, 22)
        Me.tslblCaptionImg.Text = "ToolStripLabel1"
        '
        'tslblCaptionText
        '
        Me.tslblCaptionText.AutoSize = False
        Me.tslblCaptionText.DoubleClickEnabled = True
        Me.tslblCaptionText.ForeColor = System.Drawing.Color.White
        Me.tslblCaptionText.Margin = New System.Windows.Forms.Padding(0, 1, 50, 2)
        Me.tslblCaptionText.Name = "tslblCaptionText"
        Me.tslblCaptionText.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tslblCaptionText.Size = New System.Drawing.Size(38, 22)
        Me.tslblCaptionText.Text = "qbase"
        '
        'tsbtnX
        '
        Me.tsbtnX.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnX.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnX.ForeColor = System.Drawing.Color.White
        Me.tsbtnX.Image = CType(resources.GetObject("tsbtnX.Image"), System.Drawing.Image)
        Me.tsbtnX.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnX.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnX.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.tsbtnX.Name = "tsbtnX"
        Me.tsbtnX.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnX.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnX.Text = "Close"
        '
        'tsbtnRes
        '
        Me.tsbtnRes.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnRes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnRes.Enabled = False
        Me.tsbtnRes.ForeColor = System.Drawing.Color.White
        Me.tsbtnRes.Image = CType(resources.GetObject("tsbtnRes.Image"), System.Drawing.Image)
        Me.tsbtnRes.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnRes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnRes.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.tsbtnRes.Name = "tsbtnRes"
        Me.tsbtnRes.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnRes.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnRes.Text = "Restore"
        Me.tsbtnRes.Visible = False
        '
        'tsbtnMax
        '
        Me.tsbtnMax.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnMax.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnMax.Enabled = False
        Me.tsbtnMax.ForeColor = System.Drawing.Color.White
        Me.tsbtnMax.Image = CType(resources.GetObject("tsbtnMax.Image"), System.Drawing.Image)
        Me.tsbtnMax.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnMax.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnMax.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.tsbtnMax.Name = "tsbtnMax"
        Me.tsbtnMax.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnMax.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnMax.Text = "Maximize"
        Me.tsbtnMax.Visible = False
        '
        'tsbtnMin
        '
        Me.tsbtnMin.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnMin.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnMin.Enabled = False
        Me.tsbtnMin.ForeColor = System.Drawing.Color.White
        Me.tsbtnMin.Image = CType(resources.GetObject("tsbtnMin.Image"), System.Drawing.Image)
        Me.tsbtnMin.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnMin.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnMin.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.tsbtnMin.Name = "tsbtnMin"
        Me.tsbtnMin.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnMin.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnMin.Text = "Minimize"
        Me.tsbtnMin.Visible = False
        '
        'RibbonMenuStrip1
        '
        Me.RibbonMenuStrip1.ActiveTabTextInBold = True
        Me.RibbonMenuStrip1.AlwaysFullyTabbed = False
        Me.RibbonMenuStrip1.BackColor = System.Drawing.Color.SteelBlue
        Me.RibbonMenuStrip1.BackColorBottom = System.Drawing.Color.SteelBlue
        Me.RibbonMenuStrip1.BackColorTop = System.Drawing.Color.SteelBlue
        Me.RibbonMenuStrip1.CanOverflow = False
        Me.RibbonMenuStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.RibbonMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnBuiltIn, Me.tsbtnImported})
        Me.RibbonMenuStrip1.Location = New System.Drawing.Point(0, 30)
        Me.RibbonMenuStrip1.Name = "RibbonMenuStrip1"
        Me.RibbonMenuStrip1.Padding = New System.Windows.Forms.Padding(26, 0, 6, 0)
        Me.RibbonMenuStrip1.Size = New System.Drawing.Size(498, 25)
        Me.RibbonMenuStrip1.TabIndex = 8
        Me.RibbonMenuStrip1.Text = "RibbonMenuStrip1"
        Me.RibbonMenuStrip1.UseOverflowMenu = True
        Me.RibbonMenuStrip1.UseScaledTabs = True
        '
        'tsbtnBuiltIn
        '
        Me.tsbtnBuiltIn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnBuiltIn.Image = CType(resources.GetObject("tsbtnBuiltIn.Image"), System.Drawing.Image)
        Me.tsbtnBuiltIn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnBuiltIn.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.tsbtnBuiltIn.Name = "tsbtnBuiltIn"
        Me.tsbtnBuiltIn.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnBuiltIn.Size = New System.Drawing.Size(50, 25)
        Me.tsbtnBuiltIn.Tag = "1"
        Me.tsbtnBuiltIn.Text = "Built-in"
        '
        'tsbtnImported
        '
        Me.tsbtnImported.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnImported.Image = CType(resources.GetObject("tsbtnImported.Image"), System.Drawing.Image)
        Me.tsbtnImported.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnImported.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.tsbtnImported.Name = "tsbtnImported"
        Me.tsbtnImported.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnImported.Size = New System.Drawing.Size(60, 25)
        Me.tsbtnImported.Tag = "1"
        Me.tsbtnImported.Text = "Imported"
        '
        'IconPickerDialog
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(500, 250)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(500, 250)
        Me.Name = "IconPickerDialog"
        Me.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Choose your icon"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.tsTitleBar.ResumeLayout(False)
        Me.tsTitleBar.PerformLayout()
        Me.RibbonMenuStrip1.ResumeLayout(False)
        Me.RibbonMenuStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripIcons As System.Windows.Forms.ToolStrip
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents tsTitleBar As System.Windows.Forms.ToolStrip
    Friend WithEvents tslblCaptionImg As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tslblCaptionText As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsbtnX As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnRes As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnMax As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnMin As System.Windows.Forms.ToolStripButton
    Friend WithEvents RibbonMenuStrip1 As QBase.RibbonMenuStrip
    Friend WithEvents tsbtnBuiltIn As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnImported As System.Windows.Forms.ToolStripButton
End Class
