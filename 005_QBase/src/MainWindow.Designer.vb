<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainWindow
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainWindow))
        Me.SplitContainerMain = New System.Windows.Forms.SplitContainer()
        Me.SplitContainerLeft = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TreeViewExtMain = New QBase.TreeViewExt()
        Me.LabelPrompt1 = New System.Windows.Forms.Label()
        Me.dgvLeft = New System.Windows.Forms.DataGridView()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.LabelPrompt2 = New System.Windows.Forms.Label()
        Me.TreeViewExtObjects = New QBase.TreeViewExt()
        Me.SplitContainerRight = New System.Windows.Forms.SplitContainer()
        Me.PanelInfo1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PanelInfo2 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.MainTreeContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiColumns = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFields = New System.Windows.Forms.ToolStripMenuItem()
        Me.tss10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiRename = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.tss11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiMoveUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMoveDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.tss12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiChangeIcon = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiResetIcon = New System.Windows.Forms.ToolStripMenuItem()
        Me.tss13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiAddFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.tss14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiExpandAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCollapseAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.panelTop = New System.Windows.Forms.Panel()
        Me.ribbonMainMenu = New QBase.RibbonMenuStrip()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnFile = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnHomeList = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnHomeCats = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnHomeView = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnHomeFolder = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnDesign = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnTools = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnHelp = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnUnlocked = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnLocked = New System.Windows.Forms.ToolStripButton()
        Me.tsddbtnAccounts = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsmiChangePassword = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiUserAccounts = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiLogOut = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbtnSettings = New System.Windows.Forms.ToolStripButton()
        Me.tsTitleBar = New System.Windows.Forms.ToolStrip()
        Me.tsbtnX = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnRes = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnMax = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnMin = New System.Windows.Forms.ToolStripButton()
        Me.tslblCaptionImg = New System.Windows.Forms.ToolStripLabel()
        Me.tslblCaptionText = New System.Windows.Forms.ToolStripLabel()
        Me.tsbtnTouch = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnFullScreen = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnLeftPanel = New System.Windows.Forms.ToolStripButton()
        Me.panelRibbonBed = New System.Windows.Forms.Panel()
        Me.panelSplitterBed = New System.Windows.Forms.Panel()
        Me.PanelStatusBed = New System.Windows.Forms.Panel()
        Me.StatusBar = New System.Windows.Forms.StatusStrip()
        Me.tsslblPowerMode = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.tsslStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslblAggregates = New System.Windows.Forms.ToolStripStatusLabel()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ObjectTreeContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiListProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDataColumns = New System.Windows.Forms.ToolStripMenuItem()
        Me.tss20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiViewSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiListColumns = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFormFields = New System.Windows.Forms.ToolStripMenuItem()
        Me.tss21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiRenameObject = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiNewList = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiNewView = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiNewCatList = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDeleteObject = New System.Windows.Forms.ToolStripMenuItem()
        Me.tss22 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiAddToNavigation = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiRemoveFromNavigation = New System.Windows.Forms.ToolStripMenuItem()
        Me.tss23 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiExpandAllObjects = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCollapseAllObjects = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.SplitContainerMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerMain.Panel1.SuspendLayout()
        Me.SplitContainerMain.Panel2.SuspendLayout()
        Me.SplitContainerMain.SuspendLayout()
        CType(Me.SplitContainerLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerLeft.Panel1.SuspendLayout()
        Me.SplitContainerLeft.Panel2.SuspendLayout()
        Me.SplitContainerLeft.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.dgvLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.SplitContainerRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerRight.Panel1.SuspendLayout()
        Me.SplitContainerRight.Panel2.SuspendLayout()
        Me.SplitContainerRight.SuspendLayout()
        Me.PanelInfo1.SuspendLayout()
        Me.PanelInfo2.SuspendLayout()
        Me.MainTreeContextMenuStrip.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.panelTop.SuspendLayout()
        Me.ribbonMainMenu.SuspendLayout()
        Me.tsTitleBar.SuspendLayout()
        Me.panelSplitterBed.SuspendLayout()
        Me.PanelStatusBed.SuspendLayout()
        Me.StatusBar.SuspendLayout()
        Me.ObjectTreeContextMenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerMain
        '
        Me.SplitContainerMain.BackColor = System.Drawing.Color.GhostWhite
        Me.SplitContainerMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainerMain.Location = New System.Drawing.Point(4, 3)
        Me.SplitContainerMain.Margin = New System.Windows.Forms.Padding(0)
        Me.SplitContainerMain.Name = "SplitContainerMain"
        '
        'SplitContainerMain.Panel1
        '
        Me.SplitContainerMain.Panel1.Controls.Add(Me.SplitContainerLeft)
        Me.SplitContainerMain.Panel1.Padding = New System.Windows.Forms.Padding(1)
        '
        'SplitContainerMain.Panel2
        '
        Me.SplitContainerMain.Panel2.Controls.Add(Me.SplitContainerRight)
        Me.SplitContainerMain.Size = New System.Drawing.Size(868, 538)
        Me.SplitContainerMain.SplitterDistance = 199
        Me.SplitContainerMain.TabIndex = 0
        '
        'SplitContainerLeft
        '
        Me.SplitContainerLeft.BackColor = System.Drawing.Color.White
        Me.SplitContainerLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerLeft.Location = New System.Drawing.Point(1, 1)
        Me.SplitContainerLeft.Name = "SplitContainerLeft"
        Me.SplitContainerLeft.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerLeft.Panel1
        '
        Me.SplitContainerLeft.Panel1.BackColor = System.Drawing.Color.White
        Me.SplitContainerLeft.Panel1.Controls.Add(Me.Panel1)
        Me.SplitContainerLeft.Panel1.Controls.Add(Me.dgvLeft)
        Me.SplitContainerLeft.Panel1MinSize = 0
        '
        'SplitContainerLeft.Panel2
        '
        Me.SplitContainerLeft.Panel2.BackColor = System.Drawing.Color.White
        Me.SplitContainerLeft.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainerLeft.Panel2.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.SplitContainerLeft.Panel2MinSize = 0
        Me.SplitContainerLeft.Size = New System.Drawing.Size(197, 536)
        Me.SplitContainerLeft.SplitterDistance = 276
        Me.SplitContainerLeft.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.TreeViewExtMain)
        Me.Panel1.Controls.Add(Me.LabelPrompt1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.Panel1.Size = New System.Drawing.Size(197, 276)
        Me.Panel1.TabIndex = 2
        '
        'TreeViewExtMain
        '
        Me.TreeViewExtMain.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.TreeViewExtMain.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TreeViewExtMain.HideSelection = False
        Me.TreeViewExtMain.HotTracking = True
        Me.TreeViewExtMain.LineColor = System.Drawing.Color.LightGray
        Me.TreeViewExtMain.Location = New System.Drawing.Point(12, 18)
        Me.TreeViewExtMain.Name = "TreeViewExtMain"
        Me.TreeViewExtMain.ShowNodeToolTips = True
        Me.TreeViewExtMain.ShowRootLines = False
        Me.TreeViewExtMain.Size = New System.Drawing.Size(172, 55)
        Me.TreeViewExtMain.TabIndex = 5
        Me.TreeViewExtMain.TreeStyle = QBase.TreeStyleEnum.Standard
        '
        'LabelPrompt1
        '
        Me.LabelPrompt1.BackColor = System.Drawing.Color.White
        Me.LabelPrompt1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LabelPrompt1.ForeColor = System.Drawing.Color.DimGray
        Me.LabelPrompt1.Location = New System.Drawing.Point(11, 93)
        Me.LabelPrompt1.Name = "LabelPrompt1"
        Me.LabelPrompt1.Size = New System.Drawing.Size(173, 169)
        Me.LabelPrompt1.TabIndex = 4
        Me.LabelPrompt1.Text = resources.GetString("LabelPrompt1.Text")
        Me.LabelPrompt1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dgvLeft
        '
        Me.dgvLeft.BackgroundColor = System.Drawing.Color.White
        Me.dgvLeft.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvLeft.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvLeft.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLeft.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column5, Me.Column6})
        Me.dgvLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvLeft.EnableHeadersVisualStyles = False
        Me.dgvLeft.GridColor = System.Drawing.SystemColors.ActiveCaption
        Me.dgvLeft.Location = New System.Drawing.Point(0, 0)
        Me.dgvLeft.Name = "dgvLeft"
        Me.dgvLeft.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvLeft.Size = New System.Drawing.Size(197, 276)
        Me.dgvLeft.TabIndex = 0
        '
        'Column5
        '
        Me.Column5.HeaderText = "Column5"
        Me.Column5.Name = "Column5"
        '
        'Column6
        '
        Me.Column6.HeaderText = "Column6"
        Me.Column6.Name = "Column6"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.LabelPrompt2)
        Me.Panel2.Controls.Add(Me.TreeViewExtObjects)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 1)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.Panel2.Size = New System.Drawing.Size(197, 255)
        Me.Panel2.TabIndex = 3
        '
        'LabelPrompt2
        '
        Me.LabelPrompt2.BackColor = System.Drawing.Color.White
        Me.LabelPrompt2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LabelPrompt2.ForeColor = System.Drawing.Color.DimGray
        Me.LabelPrompt2.Location = New System.Drawing.Point(9, 96)
        Me.LabelPrompt2.Name = "LabelPrompt2"
        Me.LabelPrompt2.Size = New System.Drawing.Size(173, 145)
        Me.LabelPrompt2.TabIndex = 3
        Me.LabelPrompt2.Text = "This is an object browser. Click 'Add List' or 'Add Category' to create a new dat" & _
    "abase object. Database Objects are used to store your data in a structured form."
        Me.LabelPrompt2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TreeViewExtObjects
        '
        Me.TreeViewExtObjects.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.TreeViewExtObjects.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TreeViewExtObjects.HideSelection = False
        Me.TreeViewExtObjects.HotTracking = True
        Me.TreeViewExtObjects.LineColor = System.Drawing.Color.LightGray
        Me.TreeViewExtObjects.Location = New System.Drawing.Point(12, 20)
        Me.TreeViewExtObjects.Name = "TreeViewExtObjects"
        Me.TreeViewExtObjects.ShowNodeToolTips = True
        Me.TreeViewExtObjects.ShowRootLines = False
        Me.TreeViewExtObjects.Size = New System.Drawing.Size(172, 55)
        Me.TreeViewExtObjects.TabIndex = 2
        Me.TreeViewExtObjects.TreeStyle = QBase.TreeStyleEnum.Standard
        '
        'SplitContainerRight
        '
        Me.SplitContainerRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerRight.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerRight.Name = "SplitContainerRight"
        Me.SplitContainerRight.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerRight.Panel1
        '
        Me.SplitContainerRight.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainerRight.Panel1.Controls.Add(Me.PanelInfo1)
        Me.SplitContainerRight.Panel1.Padding = New System.Windows.Forms.Padding(1)
        '
        'SplitContainerRight.Panel2
        '
        Me.SplitContainerRight.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainerRight.Panel2.Controls.Add(Me.PanelInfo2)
        Me.SplitContainerRight.Size = New System.Drawing.Size(665, 538)
        Me.SplitContainerRight.SplitterDistance = 297
        Me.SplitContainerRight.TabIndex = 0
        '
        'PanelInfo1
        '
        Me.PanelInfo1.BackColor = System.Drawing.Color.White
        Me.PanelInfo1.Controls.Add(Me.Label1)
        Me.PanelInfo1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelInfo1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.PanelInfo1.Location = New System.Drawing.Point(1, 1)
        Me.PanelInfo1.Name = "PanelInfo1"
        Me.PanelInfo1.Size = New System.Drawing.Size(663, 295)
        Me.PanelInfo1.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.ForeColor = System.Drawing.Color.Gray
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(663, 295)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "No data to show"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelInfo2
        '
        Me.PanelInfo2.BackColor = System.Drawing.Color.White
        Me.PanelInfo2.Controls.Add(Me.Label2)
        Me.PanelInfo2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelInfo2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.PanelInfo2.Location = New System.Drawing.Point(0, 0)
        Me.PanelInfo2.Name = "PanelInfo2"
        Me.PanelInfo2.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelInfo2.Size = New System.Drawing.Size(665, 237)
        Me.PanelInfo2.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.ForeColor = System.Drawing.Color.Gray
        Me.Label2.Location = New System.Drawing.Point(1, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(663, 235)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "No data to show"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MainTreeContextMenuStrip
        '
        Me.MainTreeContextMenuStrip.ImageScalingSize = New System.Drawing.Size(18, 18)
        Me.MainTreeContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiSettings, Me.tsmiColumns, Me.tsmiFields, Me.tss10, Me.tsmiRename, Me.tsmiRemove, Me.tss11, Me.tsmiMoveUp, Me.tsmiMoveDown, Me.tss12, Me.tsmiChangeIcon, Me.tsmiResetIcon, Me.tss13, Me.tsmiAddFolder, Me.tss14, Me.tsmiExpandAll, Me.tsmiCollapseAll})
        Me.MainTreeContextMenuStrip.Name = "MainTreeContextMenuStrip"
        Me.MainTreeContextMenuStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MainTreeContextMenuStrip.Size = New System.Drawing.Size(162, 322)
        '
        'tsmiSettings
        '
        Me.tsmiSettings.Image = CType(resources.GetObject("tsmiSettings.Image"), System.Drawing.Image)
        Me.tsmiSettings.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiSettings.Name = "tsmiSettings"
        Me.tsmiSettings.Size = New System.Drawing.Size(161, 24)
        Me.tsmiSettings.Text = "Settings"
        '
        'tsmiColumns
        '
        Me.tsmiColumns.Image = CType(resources.GetObject("tsmiColumns.Image"), System.Drawing.Image)
        Me.tsmiColumns.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiColumns.Name = "tsmiColumns"
        Me.tsmiColumns.Size = New System.Drawing.Size(161, 24)
        Me.tsmiColumns.Text = "List Columns"
        '
        'tsmiFields
        '
        Me.tsmiFields.Image = CType(resources.GetObject("tsmiFields.Image"), System.Drawing.Image)
        Me.tsmiFields.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiFields.Name = "tsmiFields"
        Me.tsmiFields.Size = New System.Drawing.Size(161, 24)
        Me.tsmiFields.Text = "Form Fields"
        '
        'tss10
        '
        Me.tss10.Name = "tss10"
        Me.tss10.Size = New System.Drawing.Size(158, 6)
        '
        'tsmiRename
        '
        Me.tsmiRename.Image = CType(resources.GetObject("tsmiRename.Image"), System.Drawing.Image)
        Me.tsmiRename.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiRename.Name = "tsmiRename"
        Me.tsmiRename.Size = New System.Drawing.Size(161, 24)
        Me.tsmiRename.Text = "Rename"
        '
        'tsmiRemove
        '
        Me.tsmiRemove.Image = CType(resources.GetObject("tsmiRemove.Image"), System.Drawing.Image)
        Me.tsmiRemove.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiRemove.Name = "tsmiRemove"
        Me.tsmiRemove.Size = New System.Drawing.Size(161, 24)
        Me.tsmiRemove.Text = "Remove"
        '
        'tss11
        '
        Me.tss11.Name = "tss11"
        Me.tss11.Size = New System.Drawing.Size(158, 6)
        '
        'tsmiMoveUp
        '
        Me.tsmiMoveUp.Image = CType(resources.GetObject("tsmiMoveUp.Image"), System.Drawing.Image)
        Me.tsmiMoveUp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiMoveUp.Name = "tsmiMoveUp"
        Me.tsmiMoveUp.Size = New System.Drawing.Size(161, 24)
        Me.tsmiMoveUp.Text = "Move Up"
        '
        'tsmiMoveDown
        '
        Me.tsmiMoveDown.Image = CType(resources.GetObject("tsmiMoveDown.Image"), System.Drawing.Image)
        Me.tsmiMoveDown.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiMoveDown.Name = "tsmiMoveDown"
        Me.tsmiMoveDown.Size = New System.Drawing.Size(161, 24)
        Me.tsmiMoveDown.Text = "Move Down"
        '
        'tss12
        '
        Me.tss12.Name = "tss12"
        Me.tss12.Size = New System.Drawing.Size(158, 6)
        '
        'tsmiChangeIcon
        '
        Me.tsmiChangeIcon.Image = CType(resources.GetObject("tsmiChangeIcon.Image"), System.Drawing.Image)
        Me.tsmiChangeIcon.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiChangeIcon.Name = "tsmiChangeIcon"
        Me.tsmiChangeIcon.Size = New System.Drawing.Size(161, 24)
        Me.tsmiChangeIcon.Text = "Change Icon"
        '
        'tsmiResetIcon
        '
        Me.tsmiResetIcon.Image = CType(resources.GetObject("tsmiResetIcon.Image"), System.Drawing.Image)
        Me.tsmiResetIcon.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiResetIcon.Name = "tsmiResetIcon"
        Me.tsmiResetIcon.Size = New System.Drawing.Size(161, 24)
        Me.tsmiResetIcon.Text = "Reset Icon"
        '
        'tss13
        '
        Me.tss13.Name = "tss13"
        Me.tss13.Size = New System.Drawing.Size(158, 6)
        '
        'tsmiAddFolder
        '
        Me.tsmiAddFolder.Image = CType(resources.GetObject("tsmiAddFolder.Image"), System.Drawing.Image)
        Me.tsmiAddFolder.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiAddFolder.Name = "tsmiAddFolder"
        Me.tsmiAddFolder.Size = New System.Drawing.Size(161, 24)
        Me.tsmiAddFolder.Text = "Add New Folder"
        '
        'tss14
        '
        Me.tss14.Name = "tss14"
        Me.tss14.Size = New System.Drawing.Size(158, 6)
        '
        'tsmiExpandAll
        '
        Me.tsmiExpandAll.Image = CType(resources.GetObject("tsmiExpandAll.Image"), System.Drawing.Image)
        Me.tsmiExpandAll.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiExpandAll.Name = "tsmiExpandAll"
        Me.tsmiExpandAll.Size = New System.Drawing.Size(161, 24)
        Me.tsmiExpandAll.Text = "Expand All"
        '
        'tsmiCollapseAll
        '
        Me.tsmiCollapseAll.Image = CType(resources.GetObject("tsmiCollapseAll.Image"), System.Drawing.Image)
        Me.tsmiCollapseAll.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiCollapseAll.Name = "tsmiCollapseAll"
        Me.tsmiCollapseAll.Size = New System.Drawing.Size(161, 24)
        Me.tsmiCollapseAll.Text = "Collapse All"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.panelTop, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.panelRibbonBed, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.panelSplitterBed, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.PanelStatusBed, 0, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(876, 684)
        Me.TableLayoutPanel1.TabIndex = 5
        '
        'panelTop
        '
        Me.panelTop.Controls.Add(Me.ribbonMainMenu)
        Me.panelTop.Controls.Add(Me.tsTitleBar)
        Me.panelTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelTop.Location = New System.Drawing.Point(0, 0)
        Me.panelTop.Margin = New System.Windows.Forms.Padding(0)
        Me.panelTop.Name = "panelTop"
        Me.panelTop.Size = New System.Drawing.Size(876, 60)
        Me.panelTop.TabIndex = 1
        '
        'ribbonMainMenu
        '
        Me.ribbonMainMenu.ActiveTabTextInBold = True
        Me.ribbonMainMenu.AlwaysFullyTabbed = False
        Me.ribbonMainMenu.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.ribbonMainMenu.BackColorBottom = System.Drawing.Color.Empty
        Me.ribbonMainMenu.BackColorTop = System.Drawing.Color.Empty
        Me.ribbonMainMenu.CanOverflow = False
        Me.ribbonMainMenu.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ribbonMainMenu.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ribbonMainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator4, Me.tsbtnFile, Me.tsbtnHomeList, Me.ToolStripSeparator1, Me.tsbtnHomeCats, Me.tsbtnHomeView, Me.tsbtnHomeFolder, Me.tsbtnDesign, Me.ToolStripSeparator2, Me.tsbtnTools, Me.tsbtnHelp, Me.ToolStripSeparator3, Me.ToolStripSeparator5, Me.tsbtnUnlocked, Me.tsbtnLocked, Me.tsddbtnAccounts, Me.tsbtnSettings})
        Me.ribbonMainMenu.Location = New System.Drawing.Point(0, 34)
        Me.ribbonMainMenu.Name = "ribbonMainMenu"
        Me.ribbonMainMenu.Padding = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.ribbonMainMenu.Size = New System.Drawing.Size(876, 26)
        Me.ribbonMainMenu.TabIndex = 5
        Me.ribbonMainMenu.Text = "RibbonMenuStrip1"
        Me.ribbonMainMenu.UseOverflowMenu = True
        Me.ribbonMainMenu.UseScaledTabs = True
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 26)
        Me.ToolStripSeparator4.Tag = "1"
        '
        'tsbtnFile
        '
        Me.tsbtnFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnFile.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsbtnFile.Image = CType(resources.GetObject("tsbtnFile.Image"), System.Drawing.Image)
        Me.tsbtnFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnFile.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.tsbtnFile.Name = "tsbtnFile"
        Me.tsbtnFile.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnFile.Padding = New System.Windows.Forms.Padding(1)
        Me.tsbtnFile.Size = New System.Drawing.Size(34, 26)
        Me.tsbtnFile.Tag = "1"
        Me.tsbtnFile.Text = "FILE"
        '
        'tsbtnHomeList
        '
        Me.tsbtnHomeList.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnHomeList.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsbtnHomeList.Image = CType(resources.GetObject("tsbtnHomeList.Image"), System.Drawing.Image)
        Me.tsbtnHomeList.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnHomeList.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.tsbtnHomeList.Name = "tsbtnHomeList"
        Me.tsbtnHomeList.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnHomeList.Padding = New System.Windows.Forms.Padding(1)
        Me.tsbtnHomeList.Size = New System.Drawing.Size(48, 26)
        Me.tsbtnHomeList.Tag = "1"
        Me.tsbtnHomeList.Text = "HOME"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 26)
        Me.ToolStripSeparator1.Tag = "1"
        '
        'tsbtnHomeCats
        '
        Me.tsbtnHomeCats.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnHomeCats.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsbtnHomeCats.Image = CType(resources.GetObject("tsbtnHomeCats.Image"), System.Drawing.Image)
        Me.tsbtnHomeCats.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnHomeCats.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.tsbtnHomeCats.Name = "tsbtnHomeCats"
        Me.tsbtnHomeCats.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnHomeCats.Padding = New System.Windows.Forms.Padding(1)
        Me.tsbtnHomeCats.Size = New System.Drawing.Size(48, 26)
        Me.tsbtnHomeCats.Tag = "1"
        Me.tsbtnHomeCats.Text = "HOME"
        '
        'tsbtnHomeView
        '
        Me.tsbtnHomeView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnHomeView.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsbtnHomeView.Image = CType(resources.GetObject("tsbtnHomeView.Image"), System.Drawing.Image)
        Me.tsbtnHomeView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnHomeView.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.tsbtnHomeView.Name = "tsbtnHomeView"
        Me.tsbtnHomeView.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnHomeView.Padding = New System.Windows.Forms.Padding(1)
        Me.tsbtnHomeView.Size = New System.Drawing.Size(40, 26)
        Me.tsbtnHomeView.Tag = "1"
        Me.tsbtnHomeView.Text = "VIEW"
        '
        'tsbtnHomeFolder
        '
        Me.tsbtnHomeFolder.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnHomeFolder.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsbtnHomeFolder.Image = CType(resources.GetObject("tsbtnHomeFolder.Image"), System.Drawing.Image)
        Me.tsbtnHomeFolder.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnHomeFolder.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.tsbtnHomeFolder.Name = "tsbtnHomeFolder"
        Me.tsbtnHomeFolder.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnHomeFolder.Padding = New System.Windows.Forms.Padding(1)
        Me.tsbtnHomeFolder.Size = New System.Drawing.Size(55, 26)
        Me.tsbtnHomeFolder.Tag = "1"
        Me.tsbtnHomeFolder.Text = "FOLDER"
        '
        'tsbtnDesign
        '
        Me.tsbtnDesign.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnDesign.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsbtnDesign.Image = CType(resources.GetObject("tsbtnDesign.Image"), System.Drawing.Image)
        Me.tsbtnDesign.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnDesign.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.tsbtnDesign.Name = "tsbtnDesign"
        Me.tsbtnDesign.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnDesign.Padding = New System.Windows.Forms.Padding(1)
        Me.tsbtnDesign.Size = New System.Drawing.Size(53, 26)
        Me.tsbtnDesign.Tag = "1"
        Me.tsbtnDesign.Text = "DESIGN"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 26)
        Me.ToolStripSeparator2.Tag = "1"
        '
        'tsbtnTools
        '
        Me.tsbtnTools.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnTools.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsbtnTools.Image = CType(resources.GetObject("tsbtnTools.Image"), System.Drawing.Image)
        Me.tsbtnTools.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnTools.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.tsbtnTools.Name = "tsbtnTools"
        Me.tsbtnTools.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnTools.Padding = New System.Windows.Forms.Padding(1)
        Me.tsbtnTools.Size = New System.Drawing.Size(49, 26)
        Me.tsbtnTools.Tag = "1"
        Me.tsbtnTools.Text = "TOOLS"
        '
        'tsbtnHelp
        '
        Me.tsbtnHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnHelp.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsbtnHelp.Image = CType(resources.GetObject("tsbtnHelp.Image"), System.Drawing.Image)
        Me.tsbtnHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnHelp.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.tsbtnHelp.Name = "tsbtnHelp"
        Me.tsbtnHelp.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnHelp.Padding = New System.Windows.Forms.Padding(1)
        Me.tsbtnHelp.Size = New System.Drawing.Size(41, 26)
        Me.tsbtnHelp.Tag = "1"
        Me.tsbtnHelp.Text = "HELP"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 26)
        Me.ToolStripSeparator3.Tag = "1"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 26)
        Me.ToolStripSeparator5.Tag = "1"
        '
        'tsbtnUnlocked
        '
        Me.tsbtnUnlocked.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnUnlocked.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnUnlocked.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsbtnUnlocked.Image = CType(resources.GetObject("tsbtnUnlocked.Image"), System.Drawing.Image)
        Me.tsbtnUnlocked.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnUnlocked.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnUnlocked.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.tsbtnUnlocked.Name = "tsbtnUnlocked"
        Me.tsbtnUnlocked.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnUnlocked.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnUnlocked.Tag = ""
        Me.tsbtnUnlocked.Text = "Toggle Table Panel"
        '
        'tsbtnLocked
        '
        Me.tsbtnLocked.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnLocked.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnLocked.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsbtnLocked.Image = CType(resources.GetObject("tsbtnLocked.Image"), System.Drawing.Image)
        Me.tsbtnLocked.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnLocked.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnLocked.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.tsbtnLocked.Name = "tsbtnLocked"
        Me.tsbtnLocked.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnLocked.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnLocked.Tag = ""
        Me.tsbtnLocked.Text = "Details in the bottom"
        '
        'tsddbtnAccounts
        '
        Me.tsddbtnAccounts.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsddbtnAccounts.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiChangePassword, Me.tsmiUserAccounts, Me.tsmiLogOut})
        Me.tsddbtnAccounts.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsddbtnAccounts.Image = CType(resources.GetObject("tsddbtnAccounts.Image"), System.Drawing.Image)
        Me.tsddbtnAccounts.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsddbtnAccounts.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsddbtnAccounts.Margin = New System.Windows.Forms.Padding(6, 1, 6, 2)
        Me.tsddbtnAccounts.Name = "tsddbtnAccounts"
        Me.tsddbtnAccounts.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsddbtnAccounts.Padding = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.tsddbtnAccounts.Size = New System.Drawing.Size(71, 23)
        Me.tsddbtnAccounts.Text = "OFF"
        '
        'tsmiChangePassword
        '
        Me.tsmiChangePassword.Name = "tsmiChangePassword"
        Me.tsmiChangePassword.Size = New System.Drawing.Size(196, 22)
        Me.tsmiChangePassword.Text = "Change Password"
        '
        'tsmiUserAccounts
        '
        Me.tsmiUserAccounts.Name = "tsmiUserAccounts"
        Me.tsmiUserAccounts.Size = New System.Drawing.Size(196, 22)
        Me.tsmiUserAccounts.Text = "Manage User Accounts"
        '
        'tsmiLogOut
        '
        Me.tsmiLogOut.Name = "tsmiLogOut"
        Me.tsmiLogOut.Size = New System.Drawing.Size(196, 22)
        Me.tsmiLogOut.Text = "Log out"
        '
        'tsbtnSettings
        '
        Me.tsbtnSettings.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnSettings.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnSettings.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsbtnSettings.Image = CType(resources.GetObject("tsbtnSettings.Image"), System.Drawing.Image)
        Me.tsbtnSettings.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnSettings.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnSettings.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.tsbtnSettings.Name = "tsbtnSettings"
        Me.tsbtnSettings.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnSettings.Padding = New System.Windows.Forms.Padding(6, 0, 0, 0)
        Me.tsbtnSettings.Size = New System.Drawing.Size(26, 24)
        Me.tsbtnSettings.Text = "S"
        Me.tsbtnSettings.Visible = False
        '
        'tsTitleBar
        '
        Me.tsTitleBar.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.tsTitleBar.CanOverflow = False
        Me.tsTitleBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsTitleBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnX, Me.tsbtnRes, Me.tsbtnMax, Me.tsbtnMin, Me.tslblCaptionImg, Me.tslblCaptionText, Me.tsbtnTouch, Me.tsbtnFullScreen, Me.tsbtnLeftPanel})
        Me.tsTitleBar.Location = New System.Drawing.Point(0, 0)
        Me.tsTitleBar.Name = "tsTitleBar"
        Me.tsTitleBar.Size = New System.Drawing.Size(876, 25)
        Me.tsTitleBar.TabIndex = 0
        Me.tsTitleBar.Text = "ToolStrip1"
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
        Me.tsbtnX.Text = "Close"
        '
        'tsbtnRes
        '
        Me.tsbtnRes.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnRes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnRes.Image = CType(resources.GetObject("tsbtnRes.Image"), System.Drawing.Image)
        Me.tsbtnRes.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnRes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnRes.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.tsbtnRes.Name = "tsbtnRes"
        Me.tsbtnRes.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnRes.Text = "Restore"
        '
        'tsbtnMax
        '
        Me.tsbtnMax.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnMax.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnMax.Image = CType(resources.GetObject("tsbtnMax.Image"), System.Drawing.Image)
        Me.tsbtnMax.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnMax.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnMax.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.tsbtnMax.Name = "tsbtnMax"
        Me.tsbtnMax.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnMax.Text = "Maximize"
        '
        'tsbtnMin
        '
        Me.tsbtnMin.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnMin.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnMin.Image = CType(resources.GetObject("tsbtnMin.Image"), System.Drawing.Image)
        Me.tsbtnMin.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnMin.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnMin.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.tsbtnMin.Name = "tsbtnMin"
        Me.tsbtnMin.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnMin.Text = "Minimize"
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
        'tslblCaptionText
        '
        Me.tslblCaptionText.AutoSize = False
        Me.tslblCaptionText.DoubleClickEnabled = True
        Me.tslblCaptionText.ForeColor = System.Drawing.Color.White
        Me.tslblCaptionText.Name = "tslblCaptionText"
        Me.tslblCaptionText.Size = New System.Drawing.Size(38, 22)
        Me.tslblCaptionText.Text = "qbase"
        '
        'tsbtnTouch
        '
        Me.tsbtnTouch.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnTouch.CheckOnClick = True
        Me.tsbtnTouch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnTouch.Image = CType(resources.GetObject("tsbtnTouch.Image"), System.Drawing.Image)
        Me.tsbtnTouch.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnTouch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnTouch.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.tsbtnTouch.Name = "tsbtnTouch"
        Me.tsbtnTouch.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnTouch.Text = "Touch Mode"
        '
        'tsbtnFullScreen
        '
        Me.tsbtnFullScreen.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnFullScreen.CheckOnClick = True
        Me.tsbtnFullScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnFullScreen.Image = CType(resources.GetObject("tsbtnFullScreen.Image"), System.Drawing.Image)
        Me.tsbtnFullScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnFullScreen.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.tsbtnFullScreen.Name = "tsbtnFullScreen"
        Me.tsbtnFullScreen.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnFullScreen.Text = "Full Screen"
        '
        'tsbtnLeftPanel
        '
        Me.tsbtnLeftPanel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnLeftPanel.Checked = True
        Me.tsbtnLeftPanel.CheckOnClick = True
        Me.tsbtnLeftPanel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsbtnLeftPanel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnLeftPanel.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsbtnLeftPanel.Image = CType(resources.GetObject("tsbtnLeftPanel.Image"), System.Drawing.Image)
        Me.tsbtnLeftPanel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnLeftPanel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnLeftPanel.Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.tsbtnLeftPanel.Name = "tsbtnLeftPanel"
        Me.tsbtnLeftPanel.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnLeftPanel.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnLeftPanel.Tag = ""
        Me.tsbtnLeftPanel.Text = "Toggle Table Panel"
        '
        'panelRibbonBed
        '
        Me.panelRibbonBed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelRibbonBed.Location = New System.Drawing.Point(0, 60)
        Me.panelRibbonBed.Margin = New System.Windows.Forms.Padding(0)
        Me.panelRibbonBed.Name = "panelRibbonBed"
        Me.panelRibbonBed.Size = New System.Drawing.Size(876, 50)
        Me.panelRibbonBed.TabIndex = 2
        '
        'panelSplitterBed
        '
        Me.panelSplitterBed.Controls.Add(Me.SplitContainerMain)
        Me.panelSplitterBed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelSplitterBed.Location = New System.Drawing.Point(0, 110)
        Me.panelSplitterBed.Margin = New System.Windows.Forms.Padding(0)
        Me.panelSplitterBed.Name = "panelSplitterBed"
        Me.panelSplitterBed.Padding = New System.Windows.Forms.Padding(4, 3, 4, 5)
        Me.panelSplitterBed.Size = New System.Drawing.Size(876, 546)
        Me.panelSplitterBed.TabIndex = 3
        '
        'PanelStatusBed
        '
        Me.PanelStatusBed.Controls.Add(Me.StatusBar)
        Me.PanelStatusBed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelStatusBed.Location = New System.Drawing.Point(0, 656)
        Me.PanelStatusBed.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelStatusBed.Name = "PanelStatusBed"
        Me.PanelStatusBed.Size = New System.Drawing.Size(876, 28)
        Me.PanelStatusBed.TabIndex = 4
        '
        'StatusBar
        '
        Me.StatusBar.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.StatusBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslblPowerMode, Me.tsProgressBar, Me.tsslStatus, Me.tsslblAggregates})
        Me.StatusBar.Location = New System.Drawing.Point(0, 6)
        Me.StatusBar.Name = "StatusBar"
        Me.StatusBar.Size = New System.Drawing.Size(876, 22)
        Me.StatusBar.TabIndex = 0
        Me.StatusBar.Text = "StatusStrip1"
        '
        'tsslblPowerMode
        '
        Me.tsslblPowerMode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsslblPowerMode.ForeColor = System.Drawing.Color.White
        Me.tsslblPowerMode.Image = CType(resources.GetObject("tsslblPowerMode.Image"), System.Drawing.Image)
        Me.tsslblPowerMode.Margin = New System.Windows.Forms.Padding(3)
        Me.tsslblPowerMode.Name = "tsslblPowerMode"
        Me.tsslblPowerMode.Size = New System.Drawing.Size(16, 16)
        Me.tsslblPowerMode.Text = "Power Mode"
        Me.tsslblPowerMode.Visible = False
        '
        'tsProgressBar
        '
        Me.tsProgressBar.Margin = New System.Windows.Forms.Padding(6, 3, 6, 2)
        Me.tsProgressBar.Name = "tsProgressBar"
        Me.tsProgressBar.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsProgressBar.Padding = New System.Windows.Forms.Padding(1)
        Me.tsProgressBar.Size = New System.Drawing.Size(102, 17)
        Me.tsProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'tsslStatus
        '
        Me.tsslStatus.DoubleClickEnabled = True
        Me.tsslStatus.ForeColor = System.Drawing.Color.White
        Me.tsslStatus.Name = "tsslStatus"
        Me.tsslStatus.Size = New System.Drawing.Size(747, 17)
        Me.tsslStatus.Spring = True
        Me.tsslStatus.Text = "Ready"
        Me.tsslStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsslblAggregates
        '
        Me.tsslblAggregates.ForeColor = System.Drawing.Color.White
        Me.tsslblAggregates.Name = "tsslblAggregates"
        Me.tsslblAggregates.Size = New System.Drawing.Size(410, 17)
        Me.tsslblAggregates.Text = "Min: {0}     Max: {1}     Average: {2}     Count: {3}     Num Count: {4}     T" & _
    "otal: {5}"
        Me.tsslblAggregates.Visible = False
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Column5"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Column6"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'ObjectTreeContextMenuStrip
        '
        Me.ObjectTreeContextMenuStrip.ImageScalingSize = New System.Drawing.Size(18, 18)
        Me.ObjectTreeContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiListProperties, Me.tsmiDataColumns, Me.tss20, Me.tsmiViewSettings, Me.tsmiListColumns, Me.tsmiFormFields, Me.tss21, Me.tsmiRenameObject, Me.tsmiNewList, Me.tsmiNewView, Me.tsmiNewCatList, Me.tsmiDeleteObject, Me.tss22, Me.tsmiAddToNavigation, Me.tsmiRemoveFromNavigation, Me.tss23, Me.tsmiExpandAllObjects, Me.tsmiCollapseAllObjects})
        Me.ObjectTreeContextMenuStrip.Name = "MainTreeContextMenuStrip"
        Me.ObjectTreeContextMenuStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ObjectTreeContextMenuStrip.Size = New System.Drawing.Size(212, 364)
        '
        'tsmiListProperties
        '
        Me.tsmiListProperties.Image = CType(resources.GetObject("tsmiListProperties.Image"), System.Drawing.Image)
        Me.tsmiListProperties.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiListProperties.Name = "tsmiListProperties"
        Me.tsmiListProperties.Size = New System.Drawing.Size(211, 24)
        Me.tsmiListProperties.Text = "Properties"
        '
        'tsmiDataColumns
        '
        Me.tsmiDataColumns.Image = CType(resources.GetObject("tsmiDataColumns.Image"), System.Drawing.Image)
        Me.tsmiDataColumns.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiDataColumns.Name = "tsmiDataColumns"
        Me.tsmiDataColumns.Size = New System.Drawing.Size(211, 24)
        Me.tsmiDataColumns.Text = "Data Columns"
        '
        'tss20
        '
        Me.tss20.Name = "tss20"
        Me.tss20.Size = New System.Drawing.Size(208, 6)
        '
        'tsmiViewSettings
        '
        Me.tsmiViewSettings.Image = CType(resources.GetObject("tsmiViewSettings.Image"), System.Drawing.Image)
        Me.tsmiViewSettings.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiViewSettings.Name = "tsmiViewSettings"
        Me.tsmiViewSettings.Size = New System.Drawing.Size(211, 24)
        Me.tsmiViewSettings.Text = "Settings"
        '
        'tsmiListColumns
        '
        Me.tsmiListColumns.Image = CType(resources.GetObject("tsmiListColumns.Image"), System.Drawing.Image)
        Me.tsmiListColumns.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiListColumns.Name = "tsmiListColumns"
        Me.tsmiListColumns.Size = New System.Drawing.Size(211, 24)
        Me.tsmiListColumns.Text = "List Columns"
        '
        'tsmiFormFields
        '
        Me.tsmiFormFields.Image = CType(resources.GetObject("tsmiFormFields.Image"), System.Drawing.Image)
        Me.tsmiFormFields.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiFormFields.Name = "tsmiFormFields"
        Me.tsmiFormFields.Size = New System.Drawing.Size(211, 24)
        Me.tsmiFormFields.Text = "Form Fields"
        '
        'tss21
        '
        Me.tss21.Name = "tss21"
        Me.tss21.Size = New System.Drawing.Size(208, 6)
        '
        'tsmiRenameObject
        '
        Me.tsmiRenameObject.Image = CType(resources.GetObject("tsmiRenameObject.Image"), System.Drawing.Image)
        Me.tsmiRenameObject.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiRenameObject.Name = "tsmiRenameObject"
        Me.tsmiRenameObject.Size = New System.Drawing.Size(211, 24)
        Me.tsmiRenameObject.Text = "Rename"
        '
        'tsmiNewList
        '
        Me.tsmiNewList.Image = CType(resources.GetObject("tsmiNewList.Image"), System.Drawing.Image)
        Me.tsmiNewList.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiNewList.Name = "tsmiNewList"
        Me.tsmiNewList.Size = New System.Drawing.Size(211, 24)
        Me.tsmiNewList.Text = "New List"
        '
        'tsmiNewView
        '
        Me.tsmiNewView.Image = CType(resources.GetObject("tsmiNewView.Image"), System.Drawing.Image)
        Me.tsmiNewView.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiNewView.Name = "tsmiNewView"
        Me.tsmiNewView.Size = New System.Drawing.Size(211, 24)
        Me.tsmiNewView.Text = "New View"
        '
        'tsmiNewCatList
        '
        Me.tsmiNewCatList.Image = CType(resources.GetObject("tsmiNewCatList.Image"), System.Drawing.Image)
        Me.tsmiNewCatList.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiNewCatList.Name = "tsmiNewCatList"
        Me.tsmiNewCatList.Size = New System.Drawing.Size(211, 24)
        Me.tsmiNewCatList.Text = "New Category List"
        '
        'tsmiDeleteObject
        '
        Me.tsmiDeleteObject.Image = CType(resources.GetObject("tsmiDeleteObject.Image"), System.Drawing.Image)
        Me.tsmiDeleteObject.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiDeleteObject.Name = "tsmiDeleteObject"
        Me.tsmiDeleteObject.Size = New System.Drawing.Size(211, 24)
        Me.tsmiDeleteObject.Text = "Delete"
        '
        'tss22
        '
        Me.tss22.Name = "tss22"
        Me.tss22.Size = New System.Drawing.Size(208, 6)
        '
        'tsmiAddToNavigation
        '
        Me.tsmiAddToNavigation.Image = CType(resources.GetObject("tsmiAddToNavigation.Image"), System.Drawing.Image)
        Me.tsmiAddToNavigation.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiAddToNavigation.Name = "tsmiAddToNavigation"
        Me.tsmiAddToNavigation.Size = New System.Drawing.Size(211, 24)
        Me.tsmiAddToNavigation.Text = "Add To Navigation"
        '
        'tsmiRemoveFromNavigation
        '
        Me.tsmiRemoveFromNavigation.Image = CType(resources.GetObject("tsmiRemoveFromNavigation.Image"), System.Drawing.Image)
        Me.tsmiRemoveFromNavigation.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiRemoveFromNavigation.Name = "tsmiRemoveFromNavigation"
        Me.tsmiRemoveFromNavigation.Size = New System.Drawing.Size(211, 24)
        Me.tsmiRemoveFromNavigation.Text = "Remove From Navigation"
        '
        'tss23
        '
        Me.tss23.Name = "tss23"
        Me.tss23.Size = New System.Drawing.Size(208, 6)
        '
        'tsmiExpandAllObjects
        '
        Me.tsmiExpandAllObjects.Image = CType(resources.GetObject("tsmiExpandAllObjects.Image"), System.Drawing.Image)
        Me.tsmiExpandAllObjects.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiExpandAllObjects.Name = "tsmiExpandAllObjects"
        Me.tsmiExpandAllObjects.Size = New System.Drawing.Size(211, 24)
        Me.tsmiExpandAllObjects.Text = "Expand All"
        '
        'tsmiCollapseAllObjects
        '
        Me.tsmiCollapseAllObjects.Image = CType(resources.GetObject("tsmiCollapseAllObjects.Image"), System.Drawing.Image)
        Me.tsmiCollapseAllObjects.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiCollapseAllObjects.Name = "tsmiCollapseAllObjects"
        Me.tsmiCollapseAllObjects.Size = New System.Drawing.Size(211, 24)
        Me.tsmiCollapseAllObjects.Text = "Collapse All"
        '
        'MainWindow
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(882, 690)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(200, 20)
        Me.Name = "MainWindow"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.Text = "QBase"
        Me.SplitContainerMain.Panel1.ResumeLayout(False)
        Me.SplitContainerMain.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerMain.ResumeLayout(False)
        Me.SplitContainerLeft.Panel1.ResumeLayout(False)
        Me.SplitContainerLeft.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerLeft.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.dgvLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.SplitContainerRight.Panel1.ResumeLayout(False)
        Me.SplitContainerRight.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerRight.ResumeLayout(False)
        Me.PanelInfo1.ResumeLayout(False)
        Me.PanelInfo2.ResumeLayout(False)
        Me.MainTreeContextMenuStrip.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.panelTop.ResumeLayout(False)
        Me.panelTop.PerformLayout()
        Me.ribbonMainMenu.ResumeLayout(False)
        Me.ribbonMainMenu.PerformLayout()
        Me.tsTitleBar.ResumeLayout(False)
        Me.tsTitleBar.PerformLayout()
        Me.panelSplitterBed.ResumeLayout(False)
        Me.PanelStatusBed.ResumeLayout(False)
        Me.PanelStatusBed.PerformLayout()
        Me.StatusBar.ResumeLayout(False)
        Me.StatusBar.PerformLayout()
        Me.ObjectTreeContextMenuStrip.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainerMain As System.Windows.Forms.SplitContainer
    Friend WithEvents tsTitleBar As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbtnX As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnRes As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnMax As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnMin As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusBar As System.Windows.Forms.StatusStrip
    Friend WithEvents tsslStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslblCaptionImg As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tslblCaptionText As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panelTop As System.Windows.Forms.Panel
    Friend WithEvents SplitContainerLeft As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainerRight As System.Windows.Forms.SplitContainer
    Friend WithEvents ribbonMainMenu As QBase.RibbonMenuStrip
    Friend WithEvents tsbtnHomeList As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnDesign As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents panelRibbonBed As System.Windows.Forms.Panel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbtnTouch As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgvLeft As System.Windows.Forms.DataGridView
    Friend WithEvents tsbtnSettings As System.Windows.Forms.ToolStripButton
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents panelSplitterBed As System.Windows.Forms.Panel
    Friend WithEvents PanelStatusBed As System.Windows.Forms.Panel
    Friend WithEvents tsbtnFullScreen As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tsslblPowerMode As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsbtnHomeCats As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsslblAggregates As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tsbtnTools As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsddbtnAccounts As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsmiChangePassword As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiUserAccounts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiLogOut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents tsbtnHomeView As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnHomeFolder As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TreeViewExtObjects As QBase.TreeViewExt
    Friend WithEvents LabelPrompt2 As System.Windows.Forms.Label
    Friend WithEvents TreeViewExtMain As QBase.TreeViewExt
    Friend WithEvents LabelPrompt1 As System.Windows.Forms.Label
    Friend WithEvents PanelInfo1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PanelInfo2 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tsbtnUnlocked As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnLocked As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnLeftPanel As System.Windows.Forms.ToolStripButton
    Friend WithEvents MainTreeContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiColumns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFields As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tss10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiRename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tss11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiMoveUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMoveDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tss12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiChangeIcon As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiResetIcon As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tss13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiExpandAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiCollapseAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tss14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiAddFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ObjectTreeContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiListProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiDataColumns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiViewSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiListColumns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFormFields As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tss20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiRenameObject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiNewList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiNewView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiNewCatList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiDeleteObject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tss21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiAddToNavigation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiRemoveFromNavigation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tss22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiExpandAllObjects As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiCollapseAllObjects As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tss23 As System.Windows.Forms.ToolStripSeparator

End Class
