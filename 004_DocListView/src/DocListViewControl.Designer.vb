<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DocListViewControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DocListViewControl))
        Me.myFlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.ToolStripMenu = New System.Windows.Forms.ToolStrip()
        Me.tslblFieldName = New System.Windows.Forms.ToolStripLabel()
        Me.tsbtnAdd = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnX = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnDownload = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnZoom5 = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnZoom4 = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnZoom3 = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnZoom2 = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnZoom1 = New System.Windows.Forms.ToolStripButton()
        Me.PanelBed = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.ToolStripMenu.SuspendLayout()
        Me.PanelBed.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'myFlowLayoutPanel
        '
        Me.myFlowLayoutPanel.AutoScroll = True
        Me.myFlowLayoutPanel.BackColor = System.Drawing.Color.White
        Me.myFlowLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.myFlowLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.myFlowLayoutPanel.Name = "myFlowLayoutPanel"
        Me.myFlowLayoutPanel.Size = New System.Drawing.Size(435, 221)
        Me.myFlowLayoutPanel.TabIndex = 0
        '
        'ToolStripMenu
        '
        Me.ToolStripMenu.BackColor = System.Drawing.Color.White
        Me.ToolStripMenu.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblFieldName, Me.tsbtnAdd, Me.tsbtnX, Me.tsbtnDownload, Me.tsbtnZoom5, Me.tsbtnZoom4, Me.tsbtnZoom3, Me.tsbtnZoom2, Me.tsbtnZoom1})
        Me.ToolStripMenu.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripMenu.Name = "ToolStripMenu"
        Me.ToolStripMenu.Padding = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.ToolStripMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ToolStripMenu.ShowItemToolTips = False
        Me.ToolStripMenu.Size = New System.Drawing.Size(435, 27)
        Me.ToolStripMenu.TabIndex = 1
        Me.ToolStripMenu.Text = "ToolStrip1"
        '
        'tslblFieldName
        '
        Me.tslblFieldName.ForeColor = System.Drawing.Color.SteelBlue
        Me.tslblFieldName.Name = "tslblFieldName"
        Me.tslblFieldName.Size = New System.Drawing.Size(16, 22)
        Me.tslblFieldName.Text = "..."
        '
        'tsbtnAdd
        '
        Me.tsbtnAdd.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnAdd.Image = CType(resources.GetObject("tsbtnAdd.Image"), System.Drawing.Image)
        Me.tsbtnAdd.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnAdd.Margin = New System.Windows.Forms.Padding(3, 1, 0, 2)
        Me.tsbtnAdd.Name = "tsbtnAdd"
        Me.tsbtnAdd.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnAdd.Text = "ToolStripButton1"
        '
        'tsbtnX
        '
        Me.tsbtnX.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnX.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnX.Image = CType(resources.GetObject("tsbtnX.Image"), System.Drawing.Image)
        Me.tsbtnX.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnX.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnX.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.tsbtnX.Name = "tsbtnX"
        Me.tsbtnX.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnX.Text = "ToolStripButton2"
        '
        'tsbtnDownload
        '
        Me.tsbtnDownload.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnDownload.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnDownload.Image = CType(resources.GetObject("tsbtnDownload.Image"), System.Drawing.Image)
        Me.tsbtnDownload.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnDownload.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnDownload.Margin = New System.Windows.Forms.Padding(12, 1, 3, 2)
        Me.tsbtnDownload.Name = "tsbtnDownload"
        Me.tsbtnDownload.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnDownload.Text = "ToolStripButton2"
        '
        'tsbtnZoom5
        '
        Me.tsbtnZoom5.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnZoom5.AutoSize = False
        Me.tsbtnZoom5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnZoom5.Font = New System.Drawing.Font("Arial Black", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.tsbtnZoom5.ForeColor = System.Drawing.Color.DimGray
        Me.tsbtnZoom5.Image = CType(resources.GetObject("tsbtnZoom5.Image"), System.Drawing.Image)
        Me.tsbtnZoom5.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnZoom5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnZoom5.Margin = New System.Windows.Forms.Padding(-1, 1, 0, 2)
        Me.tsbtnZoom5.Name = "tsbtnZoom5"
        Me.tsbtnZoom5.Size = New System.Drawing.Size(20, 20)
        Me.tsbtnZoom5.Text = "O"
        Me.tsbtnZoom5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'tsbtnZoom4
        '
        Me.tsbtnZoom4.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnZoom4.AutoSize = False
        Me.tsbtnZoom4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnZoom4.Font = New System.Drawing.Font("Arial Black", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.tsbtnZoom4.ForeColor = System.Drawing.Color.DimGray
        Me.tsbtnZoom4.Image = CType(resources.GetObject("tsbtnZoom4.Image"), System.Drawing.Image)
        Me.tsbtnZoom4.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnZoom4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnZoom4.Margin = New System.Windows.Forms.Padding(-1, 1, 0, 2)
        Me.tsbtnZoom4.Name = "tsbtnZoom4"
        Me.tsbtnZoom4.Size = New System.Drawing.Size(20, 20)
        Me.tsbtnZoom4.Text = "O"
        Me.tsbtnZoom4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'tsbtnZoom3
        '
        Me.tsbtnZoom3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnZoom3.AutoSize = False
        Me.tsbtnZoom3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnZoom3.Font = New System.Drawing.Font("Arial Black", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.tsbtnZoom3.ForeColor = System.Drawing.Color.DimGray
        Me.tsbtnZoom3.Image = CType(resources.GetObject("tsbtnZoom3.Image"), System.Drawing.Image)
        Me.tsbtnZoom3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnZoom3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnZoom3.Margin = New System.Windows.Forms.Padding(-1, 1, 0, 2)
        Me.tsbtnZoom3.Name = "tsbtnZoom3"
        Me.tsbtnZoom3.Size = New System.Drawing.Size(20, 20)
        Me.tsbtnZoom3.Text = "O"
        Me.tsbtnZoom3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'tsbtnZoom2
        '
        Me.tsbtnZoom2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnZoom2.AutoSize = False
        Me.tsbtnZoom2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnZoom2.Font = New System.Drawing.Font("Arial Black", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.tsbtnZoom2.ForeColor = System.Drawing.Color.DimGray
        Me.tsbtnZoom2.Image = CType(resources.GetObject("tsbtnZoom2.Image"), System.Drawing.Image)
        Me.tsbtnZoom2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnZoom2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnZoom2.Margin = New System.Windows.Forms.Padding(-1, 1, 0, 2)
        Me.tsbtnZoom2.Name = "tsbtnZoom2"
        Me.tsbtnZoom2.Size = New System.Drawing.Size(20, 20)
        Me.tsbtnZoom2.Text = "O"
        Me.tsbtnZoom2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'tsbtnZoom1
        '
        Me.tsbtnZoom1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnZoom1.AutoSize = False
        Me.tsbtnZoom1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnZoom1.Font = New System.Drawing.Font("Arial Black", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.tsbtnZoom1.ForeColor = System.Drawing.Color.DimGray
        Me.tsbtnZoom1.Image = CType(resources.GetObject("tsbtnZoom1.Image"), System.Drawing.Image)
        Me.tsbtnZoom1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnZoom1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnZoom1.Margin = New System.Windows.Forms.Padding(-1, 1, 0, 2)
        Me.tsbtnZoom1.Name = "tsbtnZoom1"
        Me.tsbtnZoom1.Size = New System.Drawing.Size(20, 20)
        Me.tsbtnZoom1.Text = "O"
        Me.tsbtnZoom1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'PanelBed
        '
        Me.PanelBed.BackColor = System.Drawing.Color.Gainsboro
        Me.PanelBed.Controls.Add(Me.SplitContainer1)
        Me.PanelBed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBed.Location = New System.Drawing.Point(0, 0)
        Me.PanelBed.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelBed.Name = "PanelBed"
        Me.PanelBed.Padding = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.PanelBed.Size = New System.Drawing.Size(435, 271)
        Me.PanelBed.TabIndex = 2
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.Color.White
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.ToolStripMenu)
        Me.SplitContainer1.Panel1MinSize = 0
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.myFlowLayoutPanel)
        Me.SplitContainer1.Panel2MinSize = 0
        Me.SplitContainer1.Size = New System.Drawing.Size(435, 270)
        Me.SplitContainer1.SplitterDistance = 48
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 2
        Me.SplitContainer1.TabStop = False
        '
        'DocListViewControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.PanelBed)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "DocListViewControl"
        Me.Size = New System.Drawing.Size(435, 271)
        Me.ToolStripMenu.ResumeLayout(False)
        Me.ToolStripMenu.PerformLayout()
        Me.PanelBed.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents myFlowLayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ToolStripMenu As System.Windows.Forms.ToolStrip
    Friend WithEvents PanelBed As System.Windows.Forms.Panel
    Protected Friend WithEvents tsbtnAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnZoom5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnZoom4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnZoom3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnZoom2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnZoom1 As System.Windows.Forms.ToolStripButton
    Protected Friend WithEvents tsbtnX As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnDownload As System.Windows.Forms.ToolStripButton
    Public WithEvents tslblFieldName As System.Windows.Forms.ToolStripLabel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer

End Class
