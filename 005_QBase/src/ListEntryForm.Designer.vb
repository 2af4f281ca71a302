<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ListEntryForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ListEntryForm))
        Me.tslblCaptionText = New System.Windows.Forms.ToolStripLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.tslblCaptionImg = New System.Windows.Forms.ToolStripLabel()
        Me.tsbtnX = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnMax = New System.Windows.Forms.ToolStripButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnPrevious = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.tsbtnMin = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnRes = New System.Windows.Forms.ToolStripButton()
        Me.tsTitleBar = New System.Windows.Forms.ToolStrip()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TabStripCards = New QBase.TabStrip()
        Me.tsbtnEditMode = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnAcceptChanges = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnCancelChanges = New System.Windows.Forms.ToolStripButton()
        Me.pnlExternal = New System.Windows.Forms.Panel()
        Me.Panel2.SuspendLayout()
        Me.tsTitleBar.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabStripCards.SuspendLayout()
        Me.pnlExternal.SuspendLayout()
        Me.SuspendLayout()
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
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(665, 222)
        Me.Panel1.TabIndex = 4
        '
        'tslblCaptionImg
        '
        Me.tslblCaptionImg.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tslblCaptionImg.Image = CType(resources.GetObject("tslblCaptionImg.Image"), System.Drawing.Image)
        Me.tslblCaptionImg.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.tslblCaptionImg.Name = "tslblCaptionImg"
        Me.tslblCaptionImg.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tslblCaptionImg.Size = New System.Drawing.Size(16, 22)
        Me.tslblCaptionImg.Text = "ToolStripLabel1"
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
        'tsbtnMax
        '
        Me.tsbtnMax.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnMax.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnMax.ForeColor = System.Drawing.Color.White
        Me.tsbtnMax.Image = CType(resources.GetObject("tsbtnMax.Image"), System.Drawing.Image)
        Me.tsbtnMax.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnMax.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnMax.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.tsbtnMax.Name = "tsbtnMax"
        Me.tsbtnMax.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnMax.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnMax.Text = "Maximize"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnPrevious)
        Me.Panel2.Controls.Add(Me.btnNext)
        Me.Panel2.Controls.Add(Me.btnOK)
        Me.Panel2.Controls.Add(Me.btnCancel)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 318)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(671, 40)
        Me.Panel2.TabIndex = 5
        '
        'btnPrevious
        '
        Me.btnPrevious.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPrevious.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnPrevious.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnPrevious.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrevious.Location = New System.Drawing.Point(21, 9)
        Me.btnPrevious.Margin = New System.Windows.Forms.Padding(6, 3, 6, 3)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(75, 23)
        Me.btnPrevious.TabIndex = 6
        Me.btnPrevious.Text = "<< Previous"
        Me.btnPrevious.UseVisualStyleBackColor = False
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNext.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnNext.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext.Location = New System.Drawing.Point(108, 9)
        Me.btnNext.Margin = New System.Windows.Forms.Padding(6, 3, 6, 3)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(75, 23)
        Me.btnNext.TabIndex = 5
        Me.btnNext.Text = "Next >>"
        Me.btnNext.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Location = New System.Drawing.Point(573, 9)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(6, 3, 6, 3)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Location = New System.Drawing.Point(486, 9)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(6, 3, 6, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'tsbtnMin
        '
        Me.tsbtnMin.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnMin.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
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
        'tsbtnRes
        '
        Me.tsbtnRes.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnRes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnRes.ForeColor = System.Drawing.Color.White
        Me.tsbtnRes.Image = CType(resources.GetObject("tsbtnRes.Image"), System.Drawing.Image)
        Me.tsbtnRes.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnRes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnRes.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.tsbtnRes.Name = "tsbtnRes"
        Me.tsbtnRes.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnRes.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnRes.Text = "Restore"
        '
        'tsTitleBar
        '
        Me.tsTitleBar.BackColor = System.Drawing.Color.AliceBlue
        Me.tsTitleBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsTitleBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblCaptionImg, Me.tslblCaptionText, Me.tsbtnX, Me.tsbtnRes, Me.tsbtnMax, Me.tsbtnMin})
        Me.tsTitleBar.Location = New System.Drawing.Point(0, 0)
        Me.tsTitleBar.Name = "tsTitleBar"
        Me.tsTitleBar.Padding = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.tsTitleBar.Size = New System.Drawing.Size(671, 25)
        Me.tsTitleBar.TabIndex = 7
        Me.tsTitleBar.Text = "ToolStrip1"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.tsTitleBar, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TabStripCards, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlExternal, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(671, 358)
        Me.TableLayoutPanel1.TabIndex = 6
        '
        'TabStripCards
        '
        Me.TabStripCards.ActiveTab = Nothing
        Me.TabStripCards.ActiveTabTextInBold = True
        Me.TabStripCards.AlwaysFullyTabbed = False
        Me.TabStripCards.BackColorBottom = System.Drawing.Color.GhostWhite
        Me.TabStripCards.BackColorTop = System.Drawing.Color.Gainsboro
        Me.TabStripCards.CanOverflow = False
        Me.TabStripCards.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TabStripCards.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnEditMode, Me.tsbtnAcceptChanges, Me.tsbtnCancelChanges})
        Me.TabStripCards.Location = New System.Drawing.Point(0, 30)
        Me.TabStripCards.Name = "TabStripCards"
        Me.TabStripCards.Size = New System.Drawing.Size(671, 26)
        Me.TabStripCards.TabIndex = 8
        Me.TabStripCards.TabsLocatedAtBottom = False
        Me.TabStripCards.Text = "TabStrip1"
        Me.TabStripCards.UseHighlight = True
        Me.TabStripCards.UseOverflowMenu = False
        Me.TabStripCards.UseScaledTabs = True
        '
        'tsbtnEditMode
        '
        Me.tsbtnEditMode.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnEditMode.BackColor = System.Drawing.Color.White
        Me.tsbtnEditMode.Image = CType(resources.GetObject("tsbtnEditMode.Image"), System.Drawing.Image)
        Me.tsbtnEditMode.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnEditMode.Margin = New System.Windows.Forms.Padding(2, 4, 2, 0)
        Me.tsbtnEditMode.Name = "tsbtnEditMode"
        Me.tsbtnEditMode.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnEditMode.Padding = New System.Windows.Forms.Padding(1)
        Me.tsbtnEditMode.Size = New System.Drawing.Size(79, 22)
        Me.tsbtnEditMode.Tag = "M"
        Me.tsbtnEditMode.Text = "Edit Entry"
        '
        'tsbtnAcceptChanges
        '
        Me.tsbtnAcceptChanges.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnAcceptChanges.BackColor = System.Drawing.Color.White
        Me.tsbtnAcceptChanges.Image = CType(resources.GetObject("tsbtnAcceptChanges.Image"), System.Drawing.Image)
        Me.tsbtnAcceptChanges.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnAcceptChanges.Margin = New System.Windows.Forms.Padding(2, 4, 2, 0)
        Me.tsbtnAcceptChanges.Name = "tsbtnAcceptChanges"
        Me.tsbtnAcceptChanges.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnAcceptChanges.Padding = New System.Windows.Forms.Padding(1)
        Me.tsbtnAcceptChanges.Size = New System.Drawing.Size(66, 22)
        Me.tsbtnAcceptChanges.Tag = "M"
        Me.tsbtnAcceptChanges.Text = "Accept"
        '
        'tsbtnCancelChanges
        '
        Me.tsbtnCancelChanges.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnCancelChanges.BackColor = System.Drawing.Color.White
        Me.tsbtnCancelChanges.Image = CType(resources.GetObject("tsbtnCancelChanges.Image"), System.Drawing.Image)
        Me.tsbtnCancelChanges.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnCancelChanges.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnCancelChanges.Margin = New System.Windows.Forms.Padding(2, 4, 2, 0)
        Me.tsbtnCancelChanges.Name = "tsbtnCancelChanges"
        Me.tsbtnCancelChanges.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnCancelChanges.Padding = New System.Windows.Forms.Padding(1)
        Me.tsbtnCancelChanges.Size = New System.Drawing.Size(65, 22)
        Me.tsbtnCancelChanges.Tag = "M"
        Me.tsbtnCancelChanges.Text = "Cancel"
        '
        'pnlExternal
        '
        Me.pnlExternal.Controls.Add(Me.Panel1)
        Me.pnlExternal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlExternal.Location = New System.Drawing.Point(3, 63)
        Me.pnlExternal.Name = "pnlExternal"
        Me.pnlExternal.Size = New System.Drawing.Size(665, 222)
        Me.pnlExternal.TabIndex = 9
        '
        'ListEntryForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(673, 359)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MinimumSize = New System.Drawing.Size(400, 350)
        Me.Name = "ListEntryForm"
        Me.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.Text = "InputForm"
        Me.Panel2.ResumeLayout(False)
        Me.tsTitleBar.ResumeLayout(False)
        Me.tsTitleBar.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TabStripCards.ResumeLayout(False)
        Me.TabStripCards.PerformLayout()
        Me.pnlExternal.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tslblCaptionText As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tslblCaptionImg As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsbtnX As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnMax As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents tsbtnMin As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnRes As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsTitleBar As System.Windows.Forms.ToolStrip
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TabStripCards As QBase.TabStrip
    Friend WithEvents pnlExternal As System.Windows.Forms.Panel
    Friend WithEvents tsbtnAcceptChanges As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnEditMode As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnCancelChanges As System.Windows.Forms.ToolStripButton
End Class
