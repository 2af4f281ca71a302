<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ViewSettingsForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ViewSettingsForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TabControlViewSettings = New System.Windows.Forms.TabControl()
        Me.TabPageGeneral = New System.Windows.Forms.TabPage()
        Me.TabPageSort = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnClearSort3 = New System.Windows.Forms.Button()
        Me.rbtnDesc3 = New System.Windows.Forms.RadioButton()
        Me.rbtnAsc3 = New System.Windows.Forms.RadioButton()
        Me.cbColumn3 = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnClearSort2 = New System.Windows.Forms.Button()
        Me.rbtnDesc2 = New System.Windows.Forms.RadioButton()
        Me.rbtnAsc2 = New System.Windows.Forms.RadioButton()
        Me.cbColumn2 = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnClearSort1 = New System.Windows.Forms.Button()
        Me.rbtnDesc1 = New System.Windows.Forms.RadioButton()
        Me.rbtnAsc1 = New System.Windows.Forms.RadioButton()
        Me.cbColumn1 = New System.Windows.Forms.ComboBox()
        Me.rbtnSortAuto = New System.Windows.Forms.RadioButton()
        Me.rbtnSortManual = New System.Windows.Forms.RadioButton()
        Me.TabPageFilter = New System.Windows.Forms.TabPage()
        Me.lblFilterOff = New System.Windows.Forms.Label()
        Me.btnAddCondition = New System.Windows.Forms.Button()
        Me.dgvFilter = New System.Windows.Forms.DataGridView()
        Me.FilterColName = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.FilterCondition = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.FilterValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FilterDeleteCondition = New System.Windows.Forms.DataGridViewImageColumn()
        Me.TabPageSqlFilter = New System.Windows.Forms.TabPage()
        Me.btnTest = New System.Windows.Forms.Button()
        Me.tbSqlFilter = New System.Windows.Forms.TextBox()
        Me.chkSqlFilter = New System.Windows.Forms.CheckBox()
        Me.TabPageFormatting = New System.Windows.Forms.TabPage()
        Me.TabPageTotals = New System.Windows.Forms.TabPage()
        Me.chkTotalsBelow = New System.Windows.Forms.CheckBox()
        Me.cbSubtotalsByColumn = New System.Windows.Forms.ComboBox()
        Me.chkSubtotals = New System.Windows.Forms.CheckBox()
        Me.chkTotals = New System.Windows.Forms.CheckBox()
        Me.TabPageGrouping = New System.Windows.Forms.TabPage()
        Me.cbGroupByColumn = New System.Windows.Forms.ComboBox()
        Me.chkGroup = New System.Windows.Forms.CheckBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.TabControlViewSettings.SuspendLayout()
        Me.TabPageSort.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPageFilter.SuspendLayout()
        CType(Me.dgvFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageSqlFilter.SuspendLayout()
        Me.TabPageTotals.SuspendLayout()
        Me.TabPageGrouping.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControlViewSettings
        '
        Me.TabControlViewSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControlViewSettings.Controls.Add(Me.TabPageGeneral)
        Me.TabControlViewSettings.Controls.Add(Me.TabPageSort)
        Me.TabControlViewSettings.Controls.Add(Me.TabPageFilter)
        Me.TabControlViewSettings.Controls.Add(Me.TabPageSqlFilter)
        Me.TabControlViewSettings.Controls.Add(Me.TabPageFormatting)
        Me.TabControlViewSettings.Controls.Add(Me.TabPageTotals)
        Me.TabControlViewSettings.Controls.Add(Me.TabPageGrouping)
        Me.TabControlViewSettings.HotTrack = True
        Me.TabControlViewSettings.ItemSize = New System.Drawing.Size(85, 26)
        Me.TabControlViewSettings.Location = New System.Drawing.Point(10, 10)
        Me.TabControlViewSettings.Margin = New System.Windows.Forms.Padding(1)
        Me.TabControlViewSettings.Name = "TabControlViewSettings"
        Me.TabControlViewSettings.Padding = New System.Drawing.Point(9, 4)
        Me.TabControlViewSettings.SelectedIndex = 0
        Me.TabControlViewSettings.Size = New System.Drawing.Size(664, 408)
        Me.TabControlViewSettings.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControlViewSettings.TabIndex = 0
        '
        'TabPageGeneral
        '
        Me.TabPageGeneral.AutoScroll = True
        Me.TabPageGeneral.Location = New System.Drawing.Point(4, 30)
        Me.TabPageGeneral.Name = "TabPageGeneral"
        Me.TabPageGeneral.Size = New System.Drawing.Size(656, 374)
        Me.TabPageGeneral.TabIndex = 6
        Me.TabPageGeneral.Text = "General"
        Me.TabPageGeneral.UseVisualStyleBackColor = True
        '
        'TabPageSort
        '
        Me.TabPageSort.AutoScroll = True
        Me.TabPageSort.Controls.Add(Me.GroupBox3)
        Me.TabPageSort.Controls.Add(Me.GroupBox2)
        Me.TabPageSort.Controls.Add(Me.GroupBox1)
        Me.TabPageSort.Controls.Add(Me.rbtnSortAuto)
        Me.TabPageSort.Controls.Add(Me.rbtnSortManual)
        Me.TabPageSort.Location = New System.Drawing.Point(4, 30)
        Me.TabPageSort.Name = "TabPageSort"
        Me.TabPageSort.Size = New System.Drawing.Size(656, 374)
        Me.TabPageSort.TabIndex = 3
        Me.TabPageSort.Text = "Sort"
        Me.TabPageSort.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.btnClearSort3)
        Me.GroupBox3.Controls.Add(Me.rbtnDesc3)
        Me.GroupBox3.Controls.Add(Me.rbtnAsc3)
        Me.GroupBox3.Controls.Add(Me.cbColumn3)
        Me.GroupBox3.Location = New System.Drawing.Point(20, 258)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(6)
        Me.GroupBox3.MaximumSize = New System.Drawing.Size(800, 100)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(612, 70)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Then by Column:"
        '
        'btnClearSort3
        '
        Me.btnClearSort3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClearSort3.FlatAppearance.BorderSize = 0
        Me.btnClearSort3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClearSort3.Image = CType(resources.GetObject("btnClearSort3.Image"), System.Drawing.Image)
        Me.btnClearSort3.Location = New System.Drawing.Point(571, 25)
        Me.btnClearSort3.Margin = New System.Windows.Forms.Padding(3, 3, 12, 3)
        Me.btnClearSort3.Name = "btnClearSort3"
        Me.btnClearSort3.Size = New System.Drawing.Size(26, 26)
        Me.btnClearSort3.TabIndex = 4
        Me.btnClearSort3.UseVisualStyleBackColor = True
        '
        'rbtnDesc3
        '
        Me.rbtnDesc3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbtnDesc3.AutoSize = True
        Me.rbtnDesc3.Enabled = False
        Me.rbtnDesc3.Location = New System.Drawing.Point(471, 29)
        Me.rbtnDesc3.Name = "rbtnDesc3"
        Me.rbtnDesc3.Size = New System.Drawing.Size(87, 19)
        Me.rbtnDesc3.TabIndex = 2
        Me.rbtnDesc3.TabStop = True
        Me.rbtnDesc3.Text = "Descending"
        Me.rbtnDesc3.UseVisualStyleBackColor = True
        '
        'rbtnAsc3
        '
        Me.rbtnAsc3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbtnAsc3.AutoSize = True
        Me.rbtnAsc3.Enabled = False
        Me.rbtnAsc3.Location = New System.Drawing.Point(371, 29)
        Me.rbtnAsc3.Name = "rbtnAsc3"
        Me.rbtnAsc3.Size = New System.Drawing.Size(81, 19)
        Me.rbtnAsc3.TabIndex = 1
        Me.rbtnAsc3.TabStop = True
        Me.rbtnAsc3.Text = "Ascending"
        Me.rbtnAsc3.UseVisualStyleBackColor = True
        '
        'cbColumn3
        '
        Me.cbColumn3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbColumn3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbColumn3.Enabled = False
        Me.cbColumn3.FormattingEnabled = True
        Me.cbColumn3.Location = New System.Drawing.Point(22, 28)
        Me.cbColumn3.Name = "cbColumn3"
        Me.cbColumn3.Size = New System.Drawing.Size(317, 23)
        Me.cbColumn3.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.btnClearSort2)
        Me.GroupBox2.Controls.Add(Me.rbtnDesc2)
        Me.GroupBox2.Controls.Add(Me.rbtnAsc2)
        Me.GroupBox2.Controls.Add(Me.cbColumn2)
        Me.GroupBox2.Location = New System.Drawing.Point(20, 176)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(6)
        Me.GroupBox2.MaximumSize = New System.Drawing.Size(800, 100)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(612, 70)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Then by Column:"
        '
        'btnClearSort2
        '
        Me.btnClearSort2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClearSort2.FlatAppearance.BorderSize = 0
        Me.btnClearSort2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClearSort2.Image = CType(resources.GetObject("btnClearSort2.Image"), System.Drawing.Image)
        Me.btnClearSort2.Location = New System.Drawing.Point(571, 25)
        Me.btnClearSort2.Margin = New System.Windows.Forms.Padding(3, 3, 12, 3)
        Me.btnClearSort2.Name = "btnClearSort2"
        Me.btnClearSort2.Size = New System.Drawing.Size(26, 26)
        Me.btnClearSort2.TabIndex = 4
        Me.btnClearSort2.UseVisualStyleBackColor = True
        '
        'rbtnDesc2
        '
        Me.rbtnDesc2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbtnDesc2.AutoSize = True
        Me.rbtnDesc2.Enabled = False
        Me.rbtnDesc2.Location = New System.Drawing.Point(471, 29)
        Me.rbtnDesc2.Name = "rbtnDesc2"
        Me.rbtnDesc2.Size = New System.Drawing.Size(87, 19)
        Me.rbtnDesc2.TabIndex = 2
        Me.rbtnDesc2.TabStop = True
        Me.rbtnDesc2.Text = "Descending"
        Me.rbtnDesc2.UseVisualStyleBackColor = True
        '
        'rbtnAsc2
        '
        Me.rbtnAsc2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbtnAsc2.AutoSize = True
        Me.rbtnAsc2.Enabled = False
        Me.rbtnAsc2.Location = New System.Drawing.Point(371, 29)
        Me.rbtnAsc2.Name = "rbtnAsc2"
        Me.rbtnAsc2.Size = New System.Drawing.Size(81, 19)
        Me.rbtnAsc2.TabIndex = 1
        Me.rbtnAsc2.TabStop = True
        Me.rbtnAsc2.Text = "Ascending"
        Me.rbtnAsc2.UseVisualStyleBackColor = True
        '
        'cbColumn2
        '
        Me.cbColumn2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbColumn2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbColumn2.Enabled = False
        Me.cbColumn2.FormattingEnabled = True
        Me.cbColumn2.Location = New System.Drawing.Point(22, 28)
        Me.cbColumn2.Name = "cbColumn2"
        Me.cbColumn2.Size = New System.Drawing.Size(317, 23)
        Me.cbColumn2.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.btnClearSort1)
        Me.GroupBox1.Controls.Add(Me.rbtnDesc1)
        Me.GroupBox1.Controls.Add(Me.rbtnAsc1)
        Me.GroupBox1.Controls.Add(Me.cbColumn1)
        Me.GroupBox1.Location = New System.Drawing.Point(20, 94)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(6)
        Me.GroupBox1.MaximumSize = New System.Drawing.Size(800, 100)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(612, 70)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Sort by Column:"
        '
        'btnClearSort1
        '
        Me.btnClearSort1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClearSort1.FlatAppearance.BorderSize = 0
        Me.btnClearSort1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClearSort1.Image = CType(resources.GetObject("btnClearSort1.Image"), System.Drawing.Image)
        Me.btnClearSort1.Location = New System.Drawing.Point(571, 25)
        Me.btnClearSort1.Margin = New System.Windows.Forms.Padding(3, 3, 12, 3)
        Me.btnClearSort1.Name = "btnClearSort1"
        Me.btnClearSort1.Size = New System.Drawing.Size(26, 26)
        Me.btnClearSort1.TabIndex = 3
        Me.btnClearSort1.UseVisualStyleBackColor = True
        '
        'rbtnDesc1
        '
        Me.rbtnDesc1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbtnDesc1.AutoSize = True
        Me.rbtnDesc1.Enabled = False
        Me.rbtnDesc1.Location = New System.Drawing.Point(471, 29)
        Me.rbtnDesc1.Name = "rbtnDesc1"
        Me.rbtnDesc1.Size = New System.Drawing.Size(87, 19)
        Me.rbtnDesc1.TabIndex = 2
        Me.rbtnDesc1.TabStop = True
        Me.rbtnDesc1.Text = "Descending"
        Me.rbtnDesc1.UseVisualStyleBackColor = True
        '
        'rbtnAsc1
        '
        Me.rbtnAsc1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbtnAsc1.AutoSize = True
        Me.rbtnAsc1.Enabled = False
        Me.rbtnAsc1.Location = New System.Drawing.Point(371, 29)
        Me.rbtnAsc1.Name = "rbtnAsc1"
        Me.rbtnAsc1.Size = New System.Drawing.Size(81, 19)
        Me.rbtnAsc1.TabIndex = 1
        Me.rbtnAsc1.TabStop = True
        Me.rbtnAsc1.Text = "Ascending"
        Me.rbtnAsc1.UseVisualStyleBackColor = True
        '
        'cbColumn1
        '
        Me.cbColumn1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbColumn1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbColumn1.Enabled = False
        Me.cbColumn1.FormattingEnabled = True
        Me.cbColumn1.Location = New System.Drawing.Point(22, 28)
        Me.cbColumn1.Name = "cbColumn1"
        Me.cbColumn1.Size = New System.Drawing.Size(317, 23)
        Me.cbColumn1.TabIndex = 0
        '
        'rbtnSortAuto
        '
        Me.rbtnSortAuto.AutoSize = True
        Me.rbtnSortAuto.Location = New System.Drawing.Point(20, 45)
        Me.rbtnSortAuto.Name = "rbtnSortAuto"
        Me.rbtnSortAuto.Size = New System.Drawing.Size(271, 19)
        Me.rbtnSortAuto.TabIndex = 1
        Me.rbtnSortAuto.Text = "Sort automatically based on the following rule:"
        Me.rbtnSortAuto.UseVisualStyleBackColor = True
        '
        'rbtnSortManual
        '
        Me.rbtnSortManual.AutoSize = True
        Me.rbtnSortManual.Checked = True
        Me.rbtnSortManual.Location = New System.Drawing.Point(20, 19)
        Me.rbtnSortManual.Name = "rbtnSortManual"
        Me.rbtnSortManual.Size = New System.Drawing.Size(198, 19)
        Me.rbtnSortManual.TabIndex = 0
        Me.rbtnSortManual.TabStop = True
        Me.rbtnSortManual.Text = "Sort by clicking a column header"
        Me.rbtnSortManual.UseVisualStyleBackColor = True
        '
        'TabPageFilter
        '
        Me.TabPageFilter.Controls.Add(Me.lblFilterOff)
        Me.TabPageFilter.Controls.Add(Me.btnAddCondition)
        Me.TabPageFilter.Controls.Add(Me.dgvFilter)
        Me.TabPageFilter.Location = New System.Drawing.Point(4, 30)
        Me.TabPageFilter.Name = "TabPageFilter"
        Me.TabPageFilter.Size = New System.Drawing.Size(656, 374)
        Me.TabPageFilter.TabIndex = 4
        Me.TabPageFilter.Text = "Filter"
        Me.TabPageFilter.UseVisualStyleBackColor = True
        '
        'lblFilterOff
        '
        Me.lblFilterOff.ForeColor = System.Drawing.Color.DimGray
        Me.lblFilterOff.Location = New System.Drawing.Point(16, 71)
        Me.lblFilterOff.Name = "lblFilterOff"
        Me.lblFilterOff.Padding = New System.Windows.Forms.Padding(100, 0, 100, 0)
        Me.lblFilterOff.Size = New System.Drawing.Size(472, 234)
        Me.lblFilterOff.TabIndex = 3
        Me.lblFilterOff.Text = "The filter settings on this tab are not available because the advanced Sql Filter" & _
    " has been activated."
        Me.lblFilterOff.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnAddCondition
        '
        Me.btnAddCondition.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddCondition.Location = New System.Drawing.Point(16, 333)
        Me.btnAddCondition.Name = "btnAddCondition"
        Me.btnAddCondition.Size = New System.Drawing.Size(149, 23)
        Me.btnAddCondition.TabIndex = 2
        Me.btnAddCondition.Text = "Add Condition"
        Me.btnAddCondition.UseVisualStyleBackColor = True
        '
        'dgvFilter
        '
        Me.dgvFilter.AllowUserToAddRows = False
        Me.dgvFilter.AllowUserToDeleteRows = False
        Me.dgvFilter.AllowUserToResizeRows = False
        Me.dgvFilter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvFilter.BackgroundColor = System.Drawing.Color.White
        Me.dgvFilter.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvFilter.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.Padding = New System.Windows.Forms.Padding(3, 1, 3, 1)
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvFilter.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvFilter.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFilter.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FilterColName, Me.FilterCondition, Me.FilterValue, Me.FilterDeleteCondition})
        Me.dgvFilter.EnableHeadersVisualStyles = False
        Me.dgvFilter.GridColor = System.Drawing.Color.Gainsboro
        Me.dgvFilter.Location = New System.Drawing.Point(16, 17)
        Me.dgvFilter.MultiSelect = False
        Me.dgvFilter.Name = "dgvFilter"
        Me.dgvFilter.RowHeadersVisible = False
        Me.dgvFilter.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvFilter.Size = New System.Drawing.Size(624, 300)
        Me.dgvFilter.TabIndex = 0
        '
        'FilterColName
        '
        Me.FilterColName.DisplayStyleForCurrentCellOnly = True
        Me.FilterColName.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FilterColName.HeaderText = "Column"
        Me.FilterColName.MinimumWidth = 10
        Me.FilterColName.Name = "FilterColName"
        Me.FilterColName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FilterColName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.FilterColName.Width = 180
        '
        'FilterCondition
        '
        Me.FilterCondition.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.FilterCondition.DisplayStyleForCurrentCellOnly = True
        Me.FilterCondition.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FilterCondition.HeaderText = "Condition"
        Me.FilterCondition.Items.AddRange(New Object() {"Equal", "Not equal", "Less than ", "Less than or equal", "Greater than", "Greater than or equal", "Between", "Contains ", "Does not contain"})
        Me.FilterCondition.MinimumWidth = 80
        Me.FilterCondition.Name = "FilterCondition"
        Me.FilterCondition.Width = 80
        '
        'FilterValue
        '
        Me.FilterValue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.FilterValue.HeaderText = "Value"
        Me.FilterValue.MinimumWidth = 10
        Me.FilterValue.Name = "FilterValue"
        '
        'FilterDeleteCondition
        '
        Me.FilterDeleteCondition.HeaderText = ""
        Me.FilterDeleteCondition.Image = CType(resources.GetObject("FilterDeleteCondition.Image"), System.Drawing.Image)
        Me.FilterDeleteCondition.MinimumWidth = 45
        Me.FilterDeleteCondition.Name = "FilterDeleteCondition"
        Me.FilterDeleteCondition.ReadOnly = True
        Me.FilterDeleteCondition.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FilterDeleteCondition.Width = 45
        '
        'TabPageSqlFilter
        '
        Me.TabPageSqlFilter.Controls.Add(Me.btnTest)
        Me.TabPageSqlFilter.Controls.Add(Me.tbSqlFilter)
        Me.TabPageSqlFilter.Controls.Add(Me.chkSqlFilter)
        Me.TabPageSqlFilter.Location = New System.Drawing.Point(4, 30)
        Me.TabPageSqlFilter.Name = "TabPageSqlFilter"
        Me.TabPageSqlFilter.Size = New System.Drawing.Size(656, 374)
        Me.TabPageSqlFilter.TabIndex = 5
        Me.TabPageSqlFilter.Text = "SQL Filter"
        Me.TabPageSqlFilter.UseVisualStyleBackColor = True
        '
        'btnTest
        '
        Me.btnTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnTest.Location = New System.Drawing.Point(18, 336)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(75, 23)
        Me.btnTest.TabIndex = 2
        Me.btnTest.Text = "Test"
        Me.btnTest.UseVisualStyleBackColor = True
        '
        'tbSqlFilter
        '
        Me.tbSqlFilter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbSqlFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbSqlFilter.Location = New System.Drawing.Point(18, 53)
        Me.tbSqlFilter.Multiline = True
        Me.tbSqlFilter.Name = "tbSqlFilter"
        Me.tbSqlFilter.Size = New System.Drawing.Size(619, 268)
        Me.tbSqlFilter.TabIndex = 1
        '
        'chkSqlFilter
        '
        Me.chkSqlFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkSqlFilter.AutoEllipsis = True
        Me.chkSqlFilter.Location = New System.Drawing.Point(18, 17)
        Me.chkSqlFilter.Name = "chkSqlFilter"
        Me.chkSqlFilter.Size = New System.Drawing.Size(751, 19)
        Me.chkSqlFilter.TabIndex = 0
        Me.chkSqlFilter.Text = "Use the advanced filter expression below instead of the standard filter settings." & _
    ""
        Me.chkSqlFilter.UseVisualStyleBackColor = True
        '
        'TabPageFormatting
        '
        Me.TabPageFormatting.Location = New System.Drawing.Point(4, 30)
        Me.TabPageFormatting.Name = "TabPageFormatting"
        Me.TabPageFormatting.Size = New System.Drawing.Size(656, 374)
        Me.TabPageFormatting.TabIndex = 7
        Me.TabPageFormatting.Text = "Formatting"
        Me.TabPageFormatting.UseVisualStyleBackColor = True
        '
        'TabPageTotals
        '
        Me.TabPageTotals.Controls.Add(Me.chkTotalsBelow)
        Me.TabPageTotals.Controls.Add(Me.cbSubtotalsByColumn)
        Me.TabPageTotals.Controls.Add(Me.chkSubtotals)
        Me.TabPageTotals.Controls.Add(Me.chkTotals)
        Me.TabPageTotals.Location = New System.Drawing.Point(4, 30)
        Me.TabPageTotals.Name = "TabPageTotals"
        Me.TabPageTotals.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageTotals.Size = New System.Drawing.Size(656, 374)
        Me.TabPageTotals.TabIndex = 0
        Me.TabPageTotals.Text = "Totals"
        Me.TabPageTotals.UseVisualStyleBackColor = True
        '
        'chkTotalsBelow
        '
        Me.chkTotalsBelow.AutoSize = True
        Me.chkTotalsBelow.Location = New System.Drawing.Point(24, 108)
        Me.chkTotalsBelow.Name = "chkTotalsBelow"
        Me.chkTotalsBelow.Size = New System.Drawing.Size(232, 19)
        Me.chkTotalsBelow.TabIndex = 6
        Me.chkTotalsBelow.Text = "Show Totals and Subtotals Below Detail"
        Me.chkTotalsBelow.UseVisualStyleBackColor = True
        '
        'cbSubtotalsByColumn
        '
        Me.cbSubtotalsByColumn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbSubtotalsByColumn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSubtotalsByColumn.FormattingEnabled = True
        Me.cbSubtotalsByColumn.Location = New System.Drawing.Point(43, 70)
        Me.cbSubtotalsByColumn.Name = "cbSubtotalsByColumn"
        Me.cbSubtotalsByColumn.Size = New System.Drawing.Size(572, 23)
        Me.cbSubtotalsByColumn.TabIndex = 2
        '
        'chkSubtotals
        '
        Me.chkSubtotals.AutoSize = True
        Me.chkSubtotals.Location = New System.Drawing.Point(24, 45)
        Me.chkSubtotals.Name = "chkSubtotals"
        Me.chkSubtotals.Size = New System.Drawing.Size(207, 19)
        Me.chkSubtotals.TabIndex = 1
        Me.chkSubtotals.Text = "Show Subtotals Based on Column:"
        Me.chkSubtotals.UseVisualStyleBackColor = True
        '
        'chkTotals
        '
        Me.chkTotals.AutoSize = True
        Me.chkTotals.Location = New System.Drawing.Point(24, 19)
        Me.chkTotals.Name = "chkTotals"
        Me.chkTotals.Size = New System.Drawing.Size(82, 19)
        Me.chkTotals.TabIndex = 0
        Me.chkTotals.Text = "Totals Line"
        Me.chkTotals.UseVisualStyleBackColor = True
        '
        'TabPageGrouping
        '
        Me.TabPageGrouping.Controls.Add(Me.cbGroupByColumn)
        Me.TabPageGrouping.Controls.Add(Me.chkGroup)
        Me.TabPageGrouping.Location = New System.Drawing.Point(4, 30)
        Me.TabPageGrouping.Name = "TabPageGrouping"
        Me.TabPageGrouping.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageGrouping.Size = New System.Drawing.Size(656, 374)
        Me.TabPageGrouping.TabIndex = 1
        Me.TabPageGrouping.Text = "Grouping"
        Me.TabPageGrouping.UseVisualStyleBackColor = True
        '
        'cbGroupByColumn
        '
        Me.cbGroupByColumn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbGroupByColumn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGroupByColumn.FormattingEnabled = True
        Me.cbGroupByColumn.Location = New System.Drawing.Point(42, 42)
        Me.cbGroupByColumn.Margin = New System.Windows.Forms.Padding(3, 3, 3, 9)
        Me.cbGroupByColumn.Name = "cbGroupByColumn"
        Me.cbGroupByColumn.Size = New System.Drawing.Size(566, 23)
        Me.cbGroupByColumn.TabIndex = 4
        '
        'chkGroup
        '
        Me.chkGroup.AutoSize = True
        Me.chkGroup.Location = New System.Drawing.Point(23, 17)
        Me.chkGroup.Name = "chkGroup"
        Me.chkGroup.Size = New System.Drawing.Size(124, 19)
        Me.chkGroup.TabIndex = 3
        Me.chkGroup.Text = "Group by Column:"
        Me.chkGroup.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(501, 426)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(593, 426)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'ViewSettingsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(684, 461)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.TabControlViewSettings)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ViewSettingsForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "List View Settings"
        Me.TabControlViewSettings.ResumeLayout(False)
        Me.TabPageSort.ResumeLayout(False)
        Me.TabPageSort.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPageFilter.ResumeLayout(False)
        CType(Me.dgvFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageSqlFilter.ResumeLayout(False)
        Me.TabPageSqlFilter.PerformLayout()
        Me.TabPageTotals.ResumeLayout(False)
        Me.TabPageTotals.PerformLayout()
        Me.TabPageGrouping.ResumeLayout(False)
        Me.TabPageGrouping.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControlViewSettings As System.Windows.Forms.TabControl
    Friend WithEvents TabPageTotals As System.Windows.Forms.TabPage
    Friend WithEvents cbSubtotalsByColumn As System.Windows.Forms.ComboBox
    Friend WithEvents chkSubtotals As System.Windows.Forms.CheckBox
    Friend WithEvents chkTotals As System.Windows.Forms.CheckBox
    Friend WithEvents TabPageGrouping As System.Windows.Forms.TabPage
    Friend WithEvents cbGroupByColumn As System.Windows.Forms.ComboBox
    Friend WithEvents chkGroup As System.Windows.Forms.CheckBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents chkTotalsBelow As System.Windows.Forms.CheckBox
    Friend WithEvents TabPageSort As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnDesc3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnAsc3 As System.Windows.Forms.RadioButton
    Friend WithEvents cbColumn3 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnDesc2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnAsc2 As System.Windows.Forms.RadioButton
    Friend WithEvents cbColumn2 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnDesc1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnAsc1 As System.Windows.Forms.RadioButton
    Friend WithEvents cbColumn1 As System.Windows.Forms.ComboBox
    Friend WithEvents rbtnSortAuto As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnSortManual As System.Windows.Forms.RadioButton
    Friend WithEvents TabPageFilter As System.Windows.Forms.TabPage
    Friend WithEvents TabPageSqlFilter As System.Windows.Forms.TabPage
    Friend WithEvents tbSqlFilter As System.Windows.Forms.TextBox
    Friend WithEvents chkSqlFilter As System.Windows.Forms.CheckBox
    Friend WithEvents btnAddCondition As System.Windows.Forms.Button
    Friend WithEvents dgvFilter As System.Windows.Forms.DataGridView
    Friend WithEvents lblFilterOff As System.Windows.Forms.Label
    Friend WithEvents FilterColName As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents FilterCondition As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents FilterValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FilterDeleteCondition As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents btnClearSort3 As System.Windows.Forms.Button
    Friend WithEvents btnClearSort2 As System.Windows.Forms.Button
    Friend WithEvents btnClearSort1 As System.Windows.Forms.Button
    Friend WithEvents TabPageGeneral As System.Windows.Forms.TabPage
    Friend WithEvents TabPageFormatting As System.Windows.Forms.TabPage
End Class
