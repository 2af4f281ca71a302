<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingsForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SettingsForm))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TitleBar = New System.Windows.Forms.ToolStrip()
        Me.tslblIcon = New System.Windows.Forms.ToolStripLabel()
        Me.tslblCaption = New System.Windows.Forms.ToolStripLabel()
        Me.tsbtnClose = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnRes = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnMax = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnMin = New System.Windows.Forms.ToolStripButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.ToolStripMenu = New System.Windows.Forms.ToolStrip()
        Me.tsbtnGeneral = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnDbTile = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnHotKeys = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnGUI = New System.Windows.Forms.ToolStripButton()
        Me.tslblApp = New System.Windows.Forms.ToolStripLabel()
        Me.tslblCurrentDb = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TitleBar.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ToolStripMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.TitleBar, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.SplitContainer1, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 41.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(634, 634)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'TitleBar
        '
        Me.TitleBar.BackColor = System.Drawing.Color.SteelBlue
        Me.TitleBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TitleBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblIcon, Me.tslblCaption, Me.tsbtnClose, Me.tsbtnRes, Me.tsbtnMax, Me.tsbtnMin})
        Me.TitleBar.Location = New System.Drawing.Point(0, 0)
        Me.TitleBar.Name = "TitleBar"
        Me.TitleBar.Padding = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.TitleBar.Size = New System.Drawing.Size(634, 25)
        Me.TitleBar.TabIndex = 0
        Me.TitleBar.Text = "ToolStrip1"
        '
        'tslblIcon
        '
        Me.tslblIcon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tslblIcon.Image = CType(resources.GetObject("tslblIcon.Image"), System.Drawing.Image)
        Me.tslblIcon.Name = "tslblIcon"
        Me.tslblIcon.Size = New System.Drawing.Size(16, 22)
        Me.tslblIcon.Text = "ToolStripLabel2"
        '
        'tslblCaption
        '
        Me.tslblCaption.AutoSize = False
        Me.tslblCaption.ForeColor = System.Drawing.Color.White
        Me.tslblCaption.Name = "tslblCaption"
        Me.tslblCaption.Size = New System.Drawing.Size(89, 22)
        Me.tslblCaption.Text = "Settings"
        Me.tslblCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsbtnClose
        '
        Me.tsbtnClose.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnClose.Image = CType(resources.GetObject("tsbtnClose.Image"), System.Drawing.Image)
        Me.tsbtnClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnClose.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.tsbtnClose.Name = "tsbtnClose"
        Me.tsbtnClose.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnClose.Text = "Close"
        '
        'tsbtnRes
        '
        Me.tsbtnRes.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnRes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnRes.Image = CType(resources.GetObject("tsbtnRes.Image"), System.Drawing.Image)
        Me.tsbtnRes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnRes.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.tsbtnRes.Name = "tsbtnRes"
        Me.tsbtnRes.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnRes.Text = "Restore"
        Me.tsbtnRes.Visible = False
        '
        'tsbtnMax
        '
        Me.tsbtnMax.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnMax.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnMax.Image = CType(resources.GetObject("tsbtnMax.Image"), System.Drawing.Image)
        Me.tsbtnMax.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnMax.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.tsbtnMax.Name = "tsbtnMax"
        Me.tsbtnMax.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnMax.Text = "Maximize"
        Me.tsbtnMax.Visible = False
        '
        'tsbtnMin
        '
        Me.tsbtnMin.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnMin.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnMin.Image = CType(resources.GetObject("tsbtnMin.Image"), System.Drawing.Image)
        Me.tsbtnMin.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnMin.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.tsbtnMin.Name = "tsbtnMin"
        Me.tsbtnMin.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnMin.Text = "Minimize"
        Me.tsbtnMin.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 594)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(634, 40)
        Me.Panel1.TabIndex = 2
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.Color.White
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.FlatAppearance.BorderColor = System.Drawing.Color.SteelBlue
        Me.btnOK.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
        Me.btnOK.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightGray
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Location = New System.Drawing.Point(536, 9)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(3, 9, 3, 3)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 24)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.White
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatAppearance.BorderColor = System.Drawing.Color.SteelBlue
        Me.btnCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
        Me.btnCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightGray
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Location = New System.Drawing.Point(443, 9)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(3, 9, 3, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 24)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 39)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(3, 9, 3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.AutoScroll = True
        Me.SplitContainer1.Panel1.Controls.Add(Me.ToolStripMenu)
        Me.SplitContainer1.Panel1.Padding = New System.Windows.Forms.Padding(1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.AutoScroll = True
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.SteelBlue
        Me.SplitContainer1.Panel2.Padding = New System.Windows.Forms.Padding(1)
        Me.SplitContainer1.Size = New System.Drawing.Size(628, 551)
        Me.SplitContainer1.SplitterDistance = 170
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 3
        '
        'ToolStripMenu
        '
        Me.ToolStripMenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripMenu.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblApp, Me.tsbtnGeneral, Me.ToolStripSeparator1, Me.tslblCurrentDb, Me.tsbtnGUI, Me.tsbtnDbTile, Me.tsbtnHotKeys})
        Me.ToolStripMenu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.ToolStripMenu.Location = New System.Drawing.Point(1, 1)
        Me.ToolStripMenu.Name = "ToolStripMenu"
        Me.ToolStripMenu.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.ToolStripMenu.Size = New System.Drawing.Size(168, 549)
        Me.ToolStripMenu.TabIndex = 0
        Me.ToolStripMenu.Text = "ToolStrip1"
        '
        'tsbtnGeneral
        '
        Me.tsbtnGeneral.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnGeneral.Image = CType(resources.GetObject("tsbtnGeneral.Image"), System.Drawing.Image)
        Me.tsbtnGeneral.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnGeneral.Name = "tsbtnGeneral"
        Me.tsbtnGeneral.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tsbtnGeneral.Size = New System.Drawing.Size(151, 25)
        Me.tsbtnGeneral.Text = "General"
        Me.tsbtnGeneral.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsbtnDbTile
        '
        Me.tsbtnDbTile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnDbTile.Image = CType(resources.GetObject("tsbtnDbTile.Image"), System.Drawing.Image)
        Me.tsbtnDbTile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnDbTile.Name = "tsbtnDbTile"
        Me.tsbtnDbTile.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnDbTile.Padding = New System.Windows.Forms.Padding(3)
        Me.tsbtnDbTile.Size = New System.Drawing.Size(151, 25)
        Me.tsbtnDbTile.Text = "Database properties"
        Me.tsbtnDbTile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsbtnHotKeys
        '
        Me.tsbtnHotKeys.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnHotKeys.Image = CType(resources.GetObject("tsbtnHotKeys.Image"), System.Drawing.Image)
        Me.tsbtnHotKeys.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnHotKeys.Name = "tsbtnHotKeys"
        Me.tsbtnHotKeys.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnHotKeys.Padding = New System.Windows.Forms.Padding(3)
        Me.tsbtnHotKeys.Size = New System.Drawing.Size(151, 25)
        Me.tsbtnHotKeys.Text = "Hot Keys"
        Me.tsbtnHotKeys.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsbtnGUI
        '
        Me.tsbtnGUI.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnGUI.Image = CType(resources.GetObject("tsbtnGUI.Image"), System.Drawing.Image)
        Me.tsbtnGUI.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnGUI.Name = "tsbtnGUI"
        Me.tsbtnGUI.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnGUI.Padding = New System.Windows.Forms.Padding(3)
        Me.tsbtnGUI.Size = New System.Drawing.Size(151, 25)
        Me.tsbtnGUI.Text = "GUI"
        Me.tsbtnGUI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tslblApp
        '
        Me.tslblApp.ForeColor = System.Drawing.Color.SteelBlue
        Me.tslblApp.Name = "tslblApp"
        Me.tslblApp.Size = New System.Drawing.Size(151, 15)
        Me.tslblApp.Text = "Application"
        '
        'tslblCurrentDb
        '
        Me.tslblCurrentDb.ForeColor = System.Drawing.Color.SteelBlue
        Me.tslblCurrentDb.Name = "tslblCurrentDb"
        Me.tslblCurrentDb.Size = New System.Drawing.Size(151, 15)
        Me.tslblCurrentDb.Text = "Current Database"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Margin = New System.Windows.Forms.Padding(0, 6, 0, 6)
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(161, 6)
        '
        'SettingsForm
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.GhostWhite
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(640, 640)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(600, 400)
        Me.Name = "SettingsForm"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SettingsForm"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TitleBar.ResumeLayout(False)
        Me.TitleBar.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ToolStripMenu.ResumeLayout(False)
        Me.ToolStripMenu.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TitleBar As System.Windows.Forms.ToolStrip
    Friend WithEvents tslblCaption As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsbtnClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnRes As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnMax As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnMin As System.Windows.Forms.ToolStripButton
    Friend WithEvents tslblIcon As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ToolStripMenu As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbtnDbTile As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnHotKeys As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnGeneral As System.Windows.Forms.ToolStripButton
    Friend WithEvents tslblApp As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tslblCurrentDb As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsbtnGUI As System.Windows.Forms.ToolStripButton

End Class
