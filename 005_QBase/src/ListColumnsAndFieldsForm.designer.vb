Partial Class ListColumnsAndFieldsForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ListColumnsAndFieldsForm))
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.ToolStripMenu3 = New System.Windows.Forms.ToolStrip()
        Me.tsbtnAddCard = New System.Windows.Forms.ToolStripButton()
        Me.tsddbtnAddField = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsbtnRemove = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnFieldOrderDown = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnFieldOrderUp = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnHelp3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenu2 = New System.Windows.Forms.ToolStrip()
        Me.tsddbtnAddListColumn = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsbtnRemoveListColumn = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnColOrderDown = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnColOrderUp = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnHelp2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenu1 = New System.Windows.Forms.ToolStrip()
        Me.tsddbtnAddDataColumn = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsmiId = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiText = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiNote = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiInt4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMoney = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDateTime = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiLink = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCategory = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCheckBox = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCalculation = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAttachments = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbtnDelDataColumn = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnHelp1 = New System.Windows.Forms.ToolStripButton()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.PanelExternal = New System.Windows.Forms.Panel()
        Me.PanelInternal = New System.Windows.Forms.Panel()
        Me.SplitContainerMain = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LabelPrompt1 = New System.Windows.Forms.Label()
        Me.TreeViewExtColumns = New QBase.TreeViewExt()
        Me.SplitContainerRight = New System.Windows.Forms.SplitContainer()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.LabelPrompt2 = New System.Windows.Forms.Label()
        Me.dgvFieldProperties = New System.Windows.Forms.DataGridView()
        Me.PropertyKey = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PropertyName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PropertyValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PropertySource = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PropertyInStyle = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnCloseHelp = New System.Windows.Forms.Button()
        Me.LabelHelpIcon = New System.Windows.Forms.Label()
        Me.LabelHelp = New System.Windows.Forms.Label()
        Me.TabStripStyle = New QBase.TabStrip()
        Me.tsbtnStyleGeneral = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnStyleForListColumns = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnStyleForEntryFields = New System.Windows.Forms.ToolStripButton()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.ToolStripMenu3.SuspendLayout()
        Me.ToolStripMenu2.SuspendLayout()
        Me.ToolStripMenu1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.PanelExternal.SuspendLayout()
        Me.PanelInternal.SuspendLayout()
        CType(Me.SplitContainerMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerMain.Panel1.SuspendLayout()
        Me.SplitContainerMain.Panel2.SuspendLayout()
        Me.SplitContainerMain.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SplitContainerRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerRight.Panel1.SuspendLayout()
        Me.SplitContainerRight.Panel2.SuspendLayout()
        Me.SplitContainerRight.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.dgvFieldProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.TabStripStyle.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel6, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel4, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel5, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.PanelExternal, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TabStripStyle, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 3.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(824, 652)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.ToolStripMenu3)
        Me.Panel6.Controls.Add(Me.ToolStripMenu2)
        Me.Panel6.Controls.Add(Me.ToolStripMenu1)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(0, 40)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(824, 120)
        Me.Panel6.TabIndex = 5
        '
        'ToolStripMenu3
        '
        Me.ToolStripMenu3.AutoSize = False
        Me.ToolStripMenu3.BackColor = System.Drawing.Color.White
        Me.ToolStripMenu3.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripMenu3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnAddCard, Me.tsddbtnAddField, Me.tsbtnRemove, Me.tsbtnFieldOrderDown, Me.tsbtnFieldOrderUp, Me.tsbtnHelp3})
        Me.ToolStripMenu3.Location = New System.Drawing.Point(0, 80)
        Me.ToolStripMenu3.Name = "ToolStripMenu3"
        Me.ToolStripMenu3.Padding = New System.Windows.Forms.Padding(7, 3, 7, 2)
        Me.ToolStripMenu3.Size = New System.Drawing.Size(824, 40)
        Me.ToolStripMenu3.TabIndex = 9
        Me.ToolStripMenu3.Text = "ToolStrip4"
        '
        'tsbtnAddCard
        '
        Me.tsbtnAddCard.Image = CType(resources.GetObject("tsbtnAddCard.Image"), System.Drawing.Image)
        Me.tsbtnAddCard.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnAddCard.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnAddCard.Margin = New System.Windows.Forms.Padding(3, 1, 6, 2)
        Me.tsbtnAddCard.Name = "tsbtnAddCard"
        Me.tsbtnAddCard.Padding = New System.Windows.Forms.Padding(3)
        Me.tsbtnAddCard.Size = New System.Drawing.Size(85, 32)
        Me.tsbtnAddCard.Text = "Add Card"
        '
        'tsddbtnAddField
        '
        Me.tsddbtnAddField.Image = CType(resources.GetObject("tsddbtnAddField.Image"), System.Drawing.Image)
        Me.tsddbtnAddField.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsddbtnAddField.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsddbtnAddField.Margin = New System.Windows.Forms.Padding(6, 1, 6, 2)
        Me.tsddbtnAddField.Name = "tsddbtnAddField"
        Me.tsddbtnAddField.Padding = New System.Windows.Forms.Padding(3)
        Me.tsddbtnAddField.Size = New System.Drawing.Size(94, 32)
        Me.tsddbtnAddField.Text = "Add Field"
        '
        'tsbtnRemove
        '
        Me.tsbtnRemove.Image = CType(resources.GetObject("tsbtnRemove.Image"), System.Drawing.Image)
        Me.tsbtnRemove.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnRemove.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnRemove.Margin = New System.Windows.Forms.Padding(6, 1, 6, 2)
        Me.tsbtnRemove.Name = "tsbtnRemove"
        Me.tsbtnRemove.Padding = New System.Windows.Forms.Padding(3)
        Me.tsbtnRemove.Size = New System.Drawing.Size(78, 32)
        Me.tsbtnRemove.Text = "Remove"
        '
        'tsbtnFieldOrderDown
        '
        Me.tsbtnFieldOrderDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnFieldOrderDown.Image = CType(resources.GetObject("tsbtnFieldOrderDown.Image"), System.Drawing.Image)
        Me.tsbtnFieldOrderDown.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnFieldOrderDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnFieldOrderDown.Margin = New System.Windows.Forms.Padding(6, 1, 0, 2)
        Me.tsbtnFieldOrderDown.Name = "tsbtnFieldOrderDown"
        Me.tsbtnFieldOrderDown.Padding = New System.Windows.Forms.Padding(3)
        Me.tsbtnFieldOrderDown.Size = New System.Drawing.Size(28, 32)
        Me.tsbtnFieldOrderDown.Text = "v"
        '
        'tsbtnFieldOrderUp
        '
        Me.tsbtnFieldOrderUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnFieldOrderUp.Image = CType(resources.GetObject("tsbtnFieldOrderUp.Image"), System.Drawing.Image)
        Me.tsbtnFieldOrderUp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnFieldOrderUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnFieldOrderUp.Name = "tsbtnFieldOrderUp"
        Me.tsbtnFieldOrderUp.Padding = New System.Windows.Forms.Padding(3)
        Me.tsbtnFieldOrderUp.Size = New System.Drawing.Size(28, 32)
        Me.tsbtnFieldOrderUp.Text = "^"
        '
        'tsbtnHelp3
        '
        Me.tsbtnHelp3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnHelp3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnHelp3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.tsbtnHelp3.ForeColor = System.Drawing.Color.SteelBlue
        Me.tsbtnHelp3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnHelp3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnHelp3.Name = "tsbtnHelp3"
        Me.tsbtnHelp3.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnHelp3.Size = New System.Drawing.Size(23, 32)
        Me.tsbtnHelp3.Text = "?"
        '
        'ToolStripMenu2
        '
        Me.ToolStripMenu2.AutoSize = False
        Me.ToolStripMenu2.BackColor = System.Drawing.Color.White
        Me.ToolStripMenu2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripMenu2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsddbtnAddListColumn, Me.tsbtnRemoveListColumn, Me.tsbtnColOrderDown, Me.tsbtnColOrderUp, Me.tsbtnHelp2})
        Me.ToolStripMenu2.Location = New System.Drawing.Point(0, 40)
        Me.ToolStripMenu2.Name = "ToolStripMenu2"
        Me.ToolStripMenu2.Padding = New System.Windows.Forms.Padding(7, 3, 7, 2)
        Me.ToolStripMenu2.Size = New System.Drawing.Size(824, 40)
        Me.ToolStripMenu2.TabIndex = 8
        Me.ToolStripMenu2.Text = "ToolStrip4"
        '
        'tsddbtnAddListColumn
        '
        Me.tsddbtnAddListColumn.Image = CType(resources.GetObject("tsddbtnAddListColumn.Image"), System.Drawing.Image)
        Me.tsddbtnAddListColumn.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsddbtnAddListColumn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsddbtnAddListColumn.Margin = New System.Windows.Forms.Padding(3, 1, 6, 2)
        Me.tsddbtnAddListColumn.Name = "tsddbtnAddListColumn"
        Me.tsddbtnAddListColumn.Padding = New System.Windows.Forms.Padding(3)
        Me.tsddbtnAddListColumn.Size = New System.Drawing.Size(147, 32)
        Me.tsddbtnAddListColumn.Text = "Add Column to List"
        '
        'tsbtnRemoveListColumn
        '
        Me.tsbtnRemoveListColumn.Image = CType(resources.GetObject("tsbtnRemoveListColumn.Image"), System.Drawing.Image)
        Me.tsbtnRemoveListColumn.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnRemoveListColumn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnRemoveListColumn.Margin = New System.Windows.Forms.Padding(6, 1, 6, 2)
        Me.tsbtnRemoveListColumn.Name = "tsbtnRemoveListColumn"
        Me.tsbtnRemoveListColumn.Padding = New System.Windows.Forms.Padding(3)
        Me.tsbtnRemoveListColumn.Size = New System.Drawing.Size(124, 32)
        Me.tsbtnRemoveListColumn.Text = "Remove Column"
        '
        'tsbtnColOrderDown
        '
        Me.tsbtnColOrderDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnColOrderDown.Image = CType(resources.GetObject("tsbtnColOrderDown.Image"), System.Drawing.Image)
        Me.tsbtnColOrderDown.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnColOrderDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnColOrderDown.Margin = New System.Windows.Forms.Padding(6, 1, 0, 2)
        Me.tsbtnColOrderDown.Name = "tsbtnColOrderDown"
        Me.tsbtnColOrderDown.Padding = New System.Windows.Forms.Padding(3)
        Me.tsbtnColOrderDown.Size = New System.Drawing.Size(28, 32)
        Me.tsbtnColOrderDown.Text = "v"
        '
        'tsbtnColOrderUp
        '
        Me.tsbtnColOrderUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnColOrderUp.Image = CType(resources.GetObject("tsbtnColOrderUp.Image"), System.Drawing.Image)
        Me.tsbtnColOrderUp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnColOrderUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnColOrderUp.Name = "tsbtnColOrderUp"
        Me.tsbtnColOrderUp.Padding = New System.Windows.Forms.Padding(3)
        Me.tsbtnColOrderUp.Size = New System.Drawing.Size(28, 32)
        Me.tsbtnColOrderUp.Text = "^"
        '
        'tsbtnHelp2
        '
        Me.tsbtnHelp2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnHelp2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnHelp2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.tsbtnHelp2.ForeColor = System.Drawing.Color.SteelBlue
        Me.tsbtnHelp2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnHelp2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnHelp2.Name = "tsbtnHelp2"
        Me.tsbtnHelp2.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnHelp2.Size = New System.Drawing.Size(23, 32)
        Me.tsbtnHelp2.Text = "?"
        '
        'ToolStripMenu1
        '
        Me.ToolStripMenu1.AutoSize = False
        Me.ToolStripMenu1.BackColor = System.Drawing.Color.White
        Me.ToolStripMenu1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsddbtnAddDataColumn, Me.tsbtnDelDataColumn, Me.tsbtnHelp1})
        Me.ToolStripMenu1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripMenu1.Name = "ToolStripMenu1"
        Me.ToolStripMenu1.Padding = New System.Windows.Forms.Padding(7, 3, 7, 2)
        Me.ToolStripMenu1.Size = New System.Drawing.Size(824, 40)
        Me.ToolStripMenu1.TabIndex = 7
        Me.ToolStripMenu1.Text = "ToolStrip4"
        '
        'tsddbtnAddDataColumn
        '
        Me.tsddbtnAddDataColumn.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiId, Me.tsmiText, Me.tsmiNote, Me.tsmiInt4, Me.tsmiMoney, Me.tsmiDateTime, Me.tsmiLink, Me.tsmiCategory, Me.tsmiImage, Me.tsmiCheckBox, Me.tsmiCalculation, Me.tsmiAttachments})
        Me.tsddbtnAddDataColumn.Image = CType(resources.GetObject("tsddbtnAddDataColumn.Image"), System.Drawing.Image)
        Me.tsddbtnAddDataColumn.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsddbtnAddDataColumn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsddbtnAddDataColumn.Margin = New System.Windows.Forms.Padding(3, 1, 6, 2)
        Me.tsddbtnAddDataColumn.Name = "tsddbtnAddDataColumn"
        Me.tsddbtnAddDataColumn.Padding = New System.Windows.Forms.Padding(3)
        Me.tsddbtnAddDataColumn.Size = New System.Drawing.Size(139, 32)
        Me.tsddbtnAddDataColumn.Text = "Add Data Column"
        '
        'tsmiId
        '
        Me.tsmiId.Image = CType(resources.GetObject("tsmiId.Image"), System.Drawing.Image)
        Me.tsmiId.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiId.Name = "tsmiId"
        Me.tsmiId.Size = New System.Drawing.Size(154, 24)
        Me.tsmiId.Text = "ID"
        '
        'tsmiText
        '
        Me.tsmiText.Image = CType(resources.GetObject("tsmiText.Image"), System.Drawing.Image)
        Me.tsmiText.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiText.Name = "tsmiText"
        Me.tsmiText.Size = New System.Drawing.Size(154, 24)
        Me.tsmiText.Text = "Text"
        '
        'tsmiNote
        '
        Me.tsmiNote.Image = CType(resources.GetObject("tsmiNote.Image"), System.Drawing.Image)
        Me.tsmiNote.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiNote.Name = "tsmiNote"
        Me.tsmiNote.Size = New System.Drawing.Size(154, 24)
        Me.tsmiNote.Text = "Note"
        '
        'tsmiInt4
        '
        Me.tsmiInt4.Image = CType(resources.GetObject("tsmiInt4.Image"), System.Drawing.Image)
        Me.tsmiInt4.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiInt4.Name = "tsmiInt4"
        Me.tsmiInt4.Size = New System.Drawing.Size(154, 24)
        Me.tsmiInt4.Text = "Integer"
        '
        'tsmiMoney
        '
        Me.tsmiMoney.Image = CType(resources.GetObject("tsmiMoney.Image"), System.Drawing.Image)
        Me.tsmiMoney.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiMoney.Name = "tsmiMoney"
        Me.tsmiMoney.Size = New System.Drawing.Size(154, 24)
        Me.tsmiMoney.Text = "Number"
        '
        'tsmiDateTime
        '
        Me.tsmiDateTime.Image = CType(resources.GetObject("tsmiDateTime.Image"), System.Drawing.Image)
        Me.tsmiDateTime.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiDateTime.Name = "tsmiDateTime"
        Me.tsmiDateTime.Size = New System.Drawing.Size(154, 24)
        Me.tsmiDateTime.Text = "DateTime"
        '
        'tsmiLink
        '
        Me.tsmiLink.Image = CType(resources.GetObject("tsmiLink.Image"), System.Drawing.Image)
        Me.tsmiLink.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiLink.Name = "tsmiLink"
        Me.tsmiLink.Size = New System.Drawing.Size(154, 24)
        Me.tsmiLink.Text = "Link"
        '
        'tsmiCategory
        '
        Me.tsmiCategory.Image = CType(resources.GetObject("tsmiCategory.Image"), System.Drawing.Image)
        Me.tsmiCategory.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiCategory.Name = "tsmiCategory"
        Me.tsmiCategory.Size = New System.Drawing.Size(154, 24)
        Me.tsmiCategory.Text = "Category"
        '
        'tsmiImage
        '
        Me.tsmiImage.Image = CType(resources.GetObject("tsmiImage.Image"), System.Drawing.Image)
        Me.tsmiImage.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiImage.Name = "tsmiImage"
        Me.tsmiImage.Size = New System.Drawing.Size(154, 24)
        Me.tsmiImage.Text = "Image"
        '
        'tsmiCheckBox
        '
        Me.tsmiCheckBox.Image = CType(resources.GetObject("tsmiCheckBox.Image"), System.Drawing.Image)
        Me.tsmiCheckBox.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiCheckBox.Name = "tsmiCheckBox"
        Me.tsmiCheckBox.Size = New System.Drawing.Size(154, 24)
        Me.tsmiCheckBox.Text = "CheckBox"
        '
        'tsmiCalculation
        '
        Me.tsmiCalculation.Image = CType(resources.GetObject("tsmiCalculation.Image"), System.Drawing.Image)
        Me.tsmiCalculation.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiCalculation.Name = "tsmiCalculation"
        Me.tsmiCalculation.Size = New System.Drawing.Size(154, 24)
        Me.tsmiCalculation.Text = "Calculation"
        '
        'tsmiAttachments
        '
        Me.tsmiAttachments.Image = CType(resources.GetObject("tsmiAttachments.Image"), System.Drawing.Image)
        Me.tsmiAttachments.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiAttachments.Name = "tsmiAttachments"
        Me.tsmiAttachments.Size = New System.Drawing.Size(154, 24)
        Me.tsmiAttachments.Text = "Attachments"
        '
        'tsbtnDelDataColumn
        '
        Me.tsbtnDelDataColumn.Image = CType(resources.GetObject("tsbtnDelDataColumn.Image"), System.Drawing.Image)
        Me.tsbtnDelDataColumn.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnDelDataColumn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnDelDataColumn.Margin = New System.Windows.Forms.Padding(6, 1, 6, 2)
        Me.tsbtnDelDataColumn.Name = "tsbtnDelDataColumn"
        Me.tsbtnDelDataColumn.Padding = New System.Windows.Forms.Padding(3)
        Me.tsbtnDelDataColumn.Size = New System.Drawing.Size(141, 32)
        Me.tsbtnDelDataColumn.Text = "Delete Data Column"
        '
        'tsbtnHelp1
        '
        Me.tsbtnHelp1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnHelp1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnHelp1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.tsbtnHelp1.ForeColor = System.Drawing.Color.SteelBlue
        Me.tsbtnHelp1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnHelp1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnHelp1.Name = "tsbtnHelp1"
        Me.tsbtnHelp1.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnHelp1.Size = New System.Drawing.Size(23, 32)
        Me.tsbtnHelp1.Text = "?"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 609)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(824, 1)
        Me.Panel4.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.btnOK)
        Me.Panel5.Controls.Add(Me.btnCancel)
        Me.Panel5.Controls.Add(Me.StatusStrip1)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 612)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(824, 40)
        Me.Panel5.TabIndex = 1
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(726, 5)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(634, 5)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.AutoSize = False
        Me.StatusStrip1.BackColor = System.Drawing.Color.GhostWhite
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.Right
        Me.StatusStrip1.Location = New System.Drawing.Point(804, 0)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(20, 40)
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'PanelExternal
        '
        Me.PanelExternal.BackColor = System.Drawing.Color.White
        Me.PanelExternal.Controls.Add(Me.PanelInternal)
        Me.PanelExternal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelExternal.Location = New System.Drawing.Point(0, 160)
        Me.PanelExternal.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelExternal.Name = "PanelExternal"
        Me.PanelExternal.Padding = New System.Windows.Forms.Padding(12, 3, 12, 12)
        Me.PanelExternal.Size = New System.Drawing.Size(824, 449)
        Me.PanelExternal.TabIndex = 2
        '
        'PanelInternal
        '
        Me.PanelInternal.BackColor = System.Drawing.Color.LightSteelBlue
        Me.PanelInternal.Controls.Add(Me.SplitContainerMain)
        Me.PanelInternal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelInternal.Location = New System.Drawing.Point(12, 3)
        Me.PanelInternal.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelInternal.Name = "PanelInternal"
        Me.PanelInternal.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelInternal.Size = New System.Drawing.Size(800, 434)
        Me.PanelInternal.TabIndex = 0
        '
        'SplitContainerMain
        '
        Me.SplitContainerMain.BackColor = System.Drawing.Color.GhostWhite
        Me.SplitContainerMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainerMain.Location = New System.Drawing.Point(1, 1)
        Me.SplitContainerMain.Name = "SplitContainerMain"
        '
        'SplitContainerMain.Panel1
        '
        Me.SplitContainerMain.Panel1.Controls.Add(Me.Panel1)
        '
        'SplitContainerMain.Panel2
        '
        Me.SplitContainerMain.Panel2.Controls.Add(Me.SplitContainerRight)
        Me.SplitContainerMain.Size = New System.Drawing.Size(798, 432)
        Me.SplitContainerMain.SplitterDistance = 261
        Me.SplitContainerMain.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.LabelPrompt1)
        Me.Panel1.Controls.Add(Me.TreeViewExtColumns)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(6, 6, 0, 0)
        Me.Panel1.Size = New System.Drawing.Size(261, 432)
        Me.Panel1.TabIndex = 0
        '
        'LabelPrompt1
        '
        Me.LabelPrompt1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LabelPrompt1.ForeColor = System.Drawing.Color.DimGray
        Me.LabelPrompt1.Location = New System.Drawing.Point(26, 237)
        Me.LabelPrompt1.Name = "LabelPrompt1"
        Me.LabelPrompt1.Size = New System.Drawing.Size(203, 121)
        Me.LabelPrompt1.TabIndex = 3
        Me.LabelPrompt1.Text = "Click 'Add Data Column' to add a new column for your data. Click 'Add Column to L" & _
    "ist' or 'Add Field' to show the data column in the list or on the entry panel fo" & _
    "r the currently edited view."
        Me.LabelPrompt1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TreeViewExtColumns
        '
        Me.TreeViewExtColumns.BackColor = System.Drawing.Color.GhostWhite
        Me.TreeViewExtColumns.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TreeViewExtColumns.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeViewExtColumns.HotTracking = True
        Me.TreeViewExtColumns.Location = New System.Drawing.Point(6, 6)
        Me.TreeViewExtColumns.Margin = New System.Windows.Forms.Padding(0)
        Me.TreeViewExtColumns.Name = "TreeViewExtColumns"
        Me.TreeViewExtColumns.Size = New System.Drawing.Size(255, 426)
        Me.TreeViewExtColumns.TabIndex = 0
        Me.TreeViewExtColumns.TreeStyle = QBase.TreeStyleEnum.Standard
        '
        'SplitContainerRight
        '
        Me.SplitContainerRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerRight.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainerRight.IsSplitterFixed = True
        Me.SplitContainerRight.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerRight.Name = "SplitContainerRight"
        '
        'SplitContainerRight.Panel1
        '
        Me.SplitContainerRight.Panel1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.SplitContainerRight.Panel1.Controls.Add(Me.Panel2)
        Me.SplitContainerRight.Panel1.Padding = New System.Windows.Forms.Padding(1, 0, 1, 0)
        '
        'SplitContainerRight.Panel2
        '
        Me.SplitContainerRight.Panel2.Controls.Add(Me.Panel3)
        Me.SplitContainerRight.Size = New System.Drawing.Size(533, 432)
        Me.SplitContainerRight.SplitterDistance = 363
        Me.SplitContainerRight.SplitterWidth = 1
        Me.SplitContainerRight.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.LabelPrompt2)
        Me.Panel2.Controls.Add(Me.dgvFieldProperties)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(1, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(361, 432)
        Me.Panel2.TabIndex = 1
        '
        'LabelPrompt2
        '
        Me.LabelPrompt2.BackColor = System.Drawing.Color.White
        Me.LabelPrompt2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LabelPrompt2.ForeColor = System.Drawing.Color.DimGray
        Me.LabelPrompt2.Location = New System.Drawing.Point(57, 250)
        Me.LabelPrompt2.Name = "LabelPrompt2"
        Me.LabelPrompt2.Size = New System.Drawing.Size(191, 130)
        Me.LabelPrompt2.TabIndex = 4
        Me.LabelPrompt2.Text = "Here you will be able to adjust various properties for the currently selected col" & _
    "umn or field in the left panel."
        Me.LabelPrompt2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dgvFieldProperties
        '
        Me.dgvFieldProperties.AllowUserToAddRows = False
        Me.dgvFieldProperties.AllowUserToDeleteRows = False
        Me.dgvFieldProperties.AllowUserToResizeColumns = False
        Me.dgvFieldProperties.AllowUserToResizeRows = False
        Me.dgvFieldProperties.BackgroundColor = System.Drawing.Color.White
        Me.dgvFieldProperties.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvFieldProperties.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgvFieldProperties.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvFieldProperties.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFieldProperties.ColumnHeadersVisible = False
        Me.dgvFieldProperties.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PropertyKey, Me.PropertyName, Me.PropertyValue, Me.PropertySource, Me.PropertyInStyle})
        Me.dgvFieldProperties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvFieldProperties.EnableHeadersVisualStyles = False
        Me.dgvFieldProperties.GridColor = System.Drawing.Color.Gainsboro
        Me.dgvFieldProperties.Location = New System.Drawing.Point(0, 0)
        Me.dgvFieldProperties.Margin = New System.Windows.Forms.Padding(0)
        Me.dgvFieldProperties.MultiSelect = False
        Me.dgvFieldProperties.Name = "dgvFieldProperties"
        Me.dgvFieldProperties.RowHeadersVisible = False
        Me.dgvFieldProperties.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvFieldProperties.Size = New System.Drawing.Size(361, 432)
        Me.dgvFieldProperties.TabIndex = 1
        '
        'PropertyKey
        '
        Me.PropertyKey.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.PropertyKey.HeaderText = "PropertyKey"
        Me.PropertyKey.Name = "PropertyKey"
        Me.PropertyKey.ReadOnly = True
        Me.PropertyKey.Visible = False
        '
        'PropertyName
        '
        Me.PropertyName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Padding = New System.Windows.Forms.Padding(12, 0, 12, 0)
        Me.PropertyName.DefaultCellStyle = DataGridViewCellStyle6
        Me.PropertyName.HeaderText = "Name"
        Me.PropertyName.MinimumWidth = 80
        Me.PropertyName.Name = "PropertyName"
        Me.PropertyName.ReadOnly = True
        Me.PropertyName.Width = 80
        '
        'PropertyValue
        '
        Me.PropertyValue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle7.Padding = New System.Windows.Forms.Padding(12, 0, 12, 0)
        Me.PropertyValue.DefaultCellStyle = DataGridViewCellStyle7
        Me.PropertyValue.HeaderText = "Value"
        Me.PropertyValue.MinimumWidth = 80
        Me.PropertyValue.Name = "PropertyValue"
        '
        'PropertySource
        '
        Me.PropertySource.HeaderText = "PropertySource"
        Me.PropertySource.Name = "PropertySource"
        Me.PropertySource.ReadOnly = True
        Me.PropertySource.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PropertySource.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.PropertySource.Visible = False
        '
        'PropertyInStyle
        '
        Me.PropertyInStyle.HeaderText = "PropertyInStyle"
        Me.PropertyInStyle.Name = "PropertyInStyle"
        Me.PropertyInStyle.ReadOnly = True
        Me.PropertyInStyle.Visible = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnCloseHelp)
        Me.Panel3.Controls.Add(Me.LabelHelpIcon)
        Me.Panel3.Controls.Add(Me.LabelHelp)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(169, 432)
        Me.Panel3.TabIndex = 1
        '
        'btnCloseHelp
        '
        Me.btnCloseHelp.FlatAppearance.BorderSize = 0
        Me.btnCloseHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCloseHelp.Image = CType(resources.GetObject("btnCloseHelp.Image"), System.Drawing.Image)
        Me.btnCloseHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCloseHelp.Location = New System.Drawing.Point(1, 6)
        Me.btnCloseHelp.Margin = New System.Windows.Forms.Padding(0)
        Me.btnCloseHelp.Name = "btnCloseHelp"
        Me.btnCloseHelp.Size = New System.Drawing.Size(30, 30)
        Me.btnCloseHelp.TabIndex = 7
        Me.btnCloseHelp.UseVisualStyleBackColor = True
        '
        'LabelHelpIcon
        '
        Me.LabelHelpIcon.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LabelHelpIcon.ForeColor = System.Drawing.Color.SteelBlue
        Me.LabelHelpIcon.Location = New System.Drawing.Point(144, 6)
        Me.LabelHelpIcon.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelHelpIcon.Name = "LabelHelpIcon"
        Me.LabelHelpIcon.Size = New System.Drawing.Size(27, 31)
        Me.LabelHelpIcon.TabIndex = 6
        Me.LabelHelpIcon.Text = "?"
        Me.LabelHelpIcon.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelHelp
        '
        Me.LabelHelp.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelHelp.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LabelHelp.ForeColor = System.Drawing.Color.DimGray
        Me.LabelHelp.Location = New System.Drawing.Point(10, 40)
        Me.LabelHelp.Margin = New System.Windows.Forms.Padding(9, 0, 9, 9)
        Me.LabelHelp.Name = "LabelHelp"
        Me.LabelHelp.Size = New System.Drawing.Size(147, 383)
        Me.LabelHelp.TabIndex = 5
        Me.LabelHelp.Text = "Here you will be able to adjust various properties for the currently selected fie" & _
    "ld in the left panel."
        '
        'TabStripStyle
        '
        Me.TabStripStyle.ActiveTab = Nothing
        Me.TabStripStyle.ActiveTabTextInBold = True
        Me.TabStripStyle.AlwaysFullyTabbed = False
        Me.TabStripStyle.BackColorBottom = System.Drawing.Color.GhostWhite
        Me.TabStripStyle.BackColorTop = System.Drawing.Color.GhostWhite
        Me.TabStripStyle.CanOverflow = False
        Me.TabStripStyle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabStripStyle.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TabStripStyle.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnStyleGeneral, Me.tsbtnStyleForListColumns, Me.tsbtnStyleForEntryFields})
        Me.TabStripStyle.Location = New System.Drawing.Point(0, 0)
        Me.TabStripStyle.Name = "TabStripStyle"
        Me.TabStripStyle.Padding = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.TabStripStyle.Size = New System.Drawing.Size(824, 40)
        Me.TabStripStyle.TabIndex = 8
        Me.TabStripStyle.TabsLocatedAtBottom = False
        Me.TabStripStyle.Text = "TabStripStyles"
        Me.TabStripStyle.UseHighlight = False
        Me.TabStripStyle.UseOverflowMenu = False
        Me.TabStripStyle.UseScaledTabs = True
        '
        'tsbtnStyleGeneral
        '
        Me.tsbtnStyleGeneral.AutoSize = False
        Me.tsbtnStyleGeneral.Image = CType(resources.GetObject("tsbtnStyleGeneral.Image"), System.Drawing.Image)
        Me.tsbtnStyleGeneral.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnStyleGeneral.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnStyleGeneral.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.tsbtnStyleGeneral.Name = "tsbtnStyleGeneral"
        Me.tsbtnStyleGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tsbtnStyleGeneral.Size = New System.Drawing.Size(110, 30)
        Me.tsbtnStyleGeneral.Tag = "1"
        Me.tsbtnStyleGeneral.Text = "Data Columns"
        '
        'tsbtnStyleForListColumns
        '
        Me.tsbtnStyleForListColumns.AutoSize = False
        Me.tsbtnStyleForListColumns.Image = CType(resources.GetObject("tsbtnStyleForListColumns.Image"), System.Drawing.Image)
        Me.tsbtnStyleForListColumns.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnStyleForListColumns.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnStyleForListColumns.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.tsbtnStyleForListColumns.Name = "tsbtnStyleForListColumns"
        Me.tsbtnStyleForListColumns.Padding = New System.Windows.Forms.Padding(3)
        Me.tsbtnStyleForListColumns.Size = New System.Drawing.Size(104, 30)
        Me.tsbtnStyleForListColumns.Tag = "1"
        Me.tsbtnStyleForListColumns.Text = "List Columns"
        '
        'tsbtnStyleForEntryFields
        '
        Me.tsbtnStyleForEntryFields.AutoSize = False
        Me.tsbtnStyleForEntryFields.Image = CType(resources.GetObject("tsbtnStyleForEntryFields.Image"), System.Drawing.Image)
        Me.tsbtnStyleForEntryFields.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnStyleForEntryFields.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnStyleForEntryFields.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.tsbtnStyleForEntryFields.Name = "tsbtnStyleForEntryFields"
        Me.tsbtnStyleForEntryFields.Padding = New System.Windows.Forms.Padding(3)
        Me.tsbtnStyleForEntryFields.Size = New System.Drawing.Size(95, 30)
        Me.tsbtnStyleForEntryFields.Tag = "1"
        Me.tsbtnStyleForEntryFields.Text = "Entry Fields"
        '
        'ListColumnsAndFieldsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.GhostWhite
        Me.ClientSize = New System.Drawing.Size(824, 652)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(200, 100)
        Me.Name = "ListColumnsAndFieldsForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Column And Field Properties for List: '{0}' - View: '{1}'"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.ToolStripMenu3.ResumeLayout(False)
        Me.ToolStripMenu3.PerformLayout()
        Me.ToolStripMenu2.ResumeLayout(False)
        Me.ToolStripMenu2.PerformLayout()
        Me.ToolStripMenu1.ResumeLayout(False)
        Me.ToolStripMenu1.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.PanelExternal.ResumeLayout(False)
        Me.PanelInternal.ResumeLayout(False)
        Me.SplitContainerMain.Panel1.ResumeLayout(False)
        Me.SplitContainerMain.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerMain.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SplitContainerRight.Panel1.ResumeLayout(False)
        Me.SplitContainerRight.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerRight.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.dgvFieldProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.TabStripStyle.ResumeLayout(False)
        Me.TabStripStyle.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
