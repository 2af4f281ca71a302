<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LinkedEntriesSelectorForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LinkedEntriesSelectorForm))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.tsTitleBar = New System.Windows.Forms.ToolStrip()
        Me.tsbtnX = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnRes = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnMax = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnMin = New System.Windows.Forms.ToolStripButton()
        Me.tslblCaptionText = New System.Windows.Forms.ToolStripLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.MyLVC1 = New QBase.ListViewControl()
        Me.MyLVC2 = New QBase.ListViewControl()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tsTitleBar.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.tsTitleBar, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.SplitContainer1, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(2, 2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(555, 250)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'tsTitleBar
        '
        Me.tsTitleBar.BackColor = System.Drawing.Color.Silver
        Me.tsTitleBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsTitleBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnX, Me.tsbtnRes, Me.tsbtnMax, Me.tsbtnMin, Me.tslblCaptionText})
        Me.tsTitleBar.Location = New System.Drawing.Point(0, 0)
        Me.tsTitleBar.Name = "tsTitleBar"
        Me.tsTitleBar.Size = New System.Drawing.Size(555, 25)
        Me.tsTitleBar.TabIndex = 0
        Me.tsTitleBar.Text = "ToolStrip1"
        '
        'tsbtnX
        '
        Me.tsbtnX.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnX.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnX.Image = CType(resources.GetObject("tsbtnX.Image"), System.Drawing.Image)
        Me.tsbtnX.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnX.Name = "tsbtnX"
        Me.tsbtnX.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnX.Text = "ToolStripButton1"
        '
        'tsbtnRes
        '
        Me.tsbtnRes.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnRes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnRes.Image = CType(resources.GetObject("tsbtnRes.Image"), System.Drawing.Image)
        Me.tsbtnRes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnRes.Name = "tsbtnRes"
        Me.tsbtnRes.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnRes.Text = "ToolStripButton2"
        '
        'tsbtnMax
        '
        Me.tsbtnMax.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnMax.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnMax.Image = CType(resources.GetObject("tsbtnMax.Image"), System.Drawing.Image)
        Me.tsbtnMax.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnMax.Name = "tsbtnMax"
        Me.tsbtnMax.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnMax.Text = "ToolStripButton3"
        '
        'tsbtnMin
        '
        Me.tsbtnMin.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnMin.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnMin.Image = CType(resources.GetObject("tsbtnMin.Image"), System.Drawing.Image)
        Me.tsbtnMin.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnMin.Name = "tsbtnMin"
        Me.tsbtnMin.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnMin.Text = "ToolStripButton4"
        '
        'tslblCaptionText
        '
        Me.tslblCaptionText.AutoSize = False
        Me.tslblCaptionText.ForeColor = System.Drawing.Color.White
        Me.tslblCaptionText.Name = "tslblCaptionText"
        Me.tslblCaptionText.Size = New System.Drawing.Size(130, 22)
        Me.tslblCaptionText.Text = "Linked Entries from: {0} "
        Me.tslblCaptionText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 213)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(549, 34)
        Me.Panel1.TabIndex = 2
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.GhostWhite
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Location = New System.Drawing.Point(369, 6)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(3, 2, 2, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.Color.GhostWhite
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Location = New System.Drawing.Point(466, 6)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(3, 6, 2, 3)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 33)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.Gainsboro
        Me.SplitContainer1.Panel1.Controls.Add(Me.MyLVC1)
        Me.SplitContainer1.Panel1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.MyLVC2)
        Me.SplitContainer1.Size = New System.Drawing.Size(549, 174)
        Me.SplitContainer1.SplitterDistance = 87
        Me.SplitContainer1.TabIndex = 3
        Me.SplitContainer1.TabStop = False
        '
        'MyLVC1
        '
        Me.MyLVC1.Binding = Nothing
        Me.MyLVC1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyLVC1.Location = New System.Drawing.Point(0, 0)
        Me.MyLVC1.Mode = QBase.ListViewControl.ModeEnum.Main
        Me.MyLVC1.Name = "MyLVC1"
        Me.MyLVC1.Size = New System.Drawing.Size(549, 86)
        Me.MyLVC1.TabIndex = 0
        '
        'MyLVC2
        '
        Me.MyLVC2.Binding = Nothing
        Me.MyLVC2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyLVC2.Location = New System.Drawing.Point(0, 0)
        Me.MyLVC2.Mode = QBase.ListViewControl.ModeEnum.Main
        Me.MyLVC2.Name = "MyLVC2"
        Me.MyLVC2.Size = New System.Drawing.Size(549, 83)
        Me.MyLVC2.TabIndex = 0
        '
        'LinkedEntriesSelectorForm
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(559, 254)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LinkedEntriesSelectorForm"
        Me.Padding = New System.Windows.Forms.Padding(2)
        Me.ShowIcon = False
        Me.Text = "Linked Entries Selector"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.tsTitleBar.ResumeLayout(False)
        Me.tsTitleBar.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tsTitleBar As System.Windows.Forms.ToolStrip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents MyLVC1 As QBase.ListViewControl
    Friend WithEvents MyLVC2 As QBase.ListViewControl
    Friend WithEvents tsbtnX As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnRes As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnMax As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnMin As System.Windows.Forms.ToolStripButton
    Friend WithEvents tslblCaptionText As System.Windows.Forms.ToolStripLabel
End Class
