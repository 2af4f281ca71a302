<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImportSqlCeDialog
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

        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImportSqlCeDialog))
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.PanelBed = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPageSettings = New System.Windows.Forms.TabPage()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboBoxTable = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbFilePath = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.ComboBoxMode = New System.Windows.Forms.ComboBox()
        Me.TabPageMapping = New System.Windows.Forms.TabPage()
        Me.panelDgvMapping = New System.Windows.Forms.Panel()
        Me.dgvMapping = New System.Windows.Forms.DataGridView()
        Me.ColKey = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColRequired = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColNameTarget = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColNameSource = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.TabPagePreview = New System.Windows.Forms.TabPage()
        Me.panelPreview = New System.Windows.Forms.Panel()
        Me.dgvPreview = New System.Windows.Forms.DataGridView()
        Me.TabPageErrors = New System.Windows.Forms.TabPage()
        Me.panelErrors = New System.Windows.Forms.Panel()
        Me.dgvErrors = New System.Windows.Forms.DataGridView()
        Me.RowIx = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColHdrName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ErrorID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Bullet = New System.Windows.Forms.DataGridViewImageColumn()
        Me.ErrorText = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PanelBottom = New System.Windows.Forms.Panel()
        Me.LabelIcon = New System.Windows.Forms.Label()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.LabelInfo = New System.Windows.Forms.Label()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.btnStop = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.PanelBed.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPageSettings.SuspendLayout()
        Me.TabPageMapping.SuspendLayout()
        Me.panelDgvMapping.SuspendLayout()
        CType(Me.dgvMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPagePreview.SuspendLayout()
        Me.panelPreview.SuspendLayout()
        CType(Me.dgvPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageErrors.SuspendLayout()
        Me.panelErrors.SuspendLayout()
        CType(Me.dgvErrors, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.PanelBed, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.PanelBottom, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 3.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 53.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(668, 414)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'PanelBed
        '
        Me.PanelBed.Controls.Add(Me.TabControl1)
        Me.PanelBed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBed.Location = New System.Drawing.Point(3, 6)
        Me.PanelBed.Name = "PanelBed"
        Me.PanelBed.Padding = New System.Windows.Forms.Padding(6, 6, 6, 3)
        Me.PanelBed.Size = New System.Drawing.Size(662, 352)
        Me.PanelBed.TabIndex = 1
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPageSettings)
        Me.TabControl1.Controls.Add(Me.TabPageMapping)
        Me.TabControl1.Controls.Add(Me.TabPagePreview)
        Me.TabControl1.Controls.Add(Me.TabPageErrors)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.HotTrack = True
        Me.TabControl1.Location = New System.Drawing.Point(6, 6)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Padding = New System.Drawing.Point(12, 6)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(650, 343)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 1
        '
        'TabPageSettings
        '
        Me.TabPageSettings.Controls.Add(Me.Label2)
        Me.TabPageSettings.Controls.Add(Me.ComboBoxTable)
        Me.TabPageSettings.Controls.Add(Me.Label3)
        Me.TabPageSettings.Controls.Add(Me.tbFilePath)
        Me.TabPageSettings.Controls.Add(Me.Label1)
        Me.TabPageSettings.Controls.Add(Me.btnOpen)
        Me.TabPageSettings.Controls.Add(Me.ComboBoxMode)
        Me.TabPageSettings.Location = New System.Drawing.Point(4, 30)
        Me.TabPageSettings.Name = "TabPageSettings"
        Me.TabPageSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageSettings.Size = New System.Drawing.Size(642, 309)
        Me.TabPageSettings.TabIndex = 0
        Me.TabPageSettings.Text = "Settings"
        Me.TabPageSettings.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(31, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 15)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Table:"
        '
        'ComboBoxTable
        '
        Me.ComboBoxTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxTable.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBoxTable.FormattingEnabled = True
        Me.ComboBoxTable.Location = New System.Drawing.Point(34, 115)
        Me.ComboBoxTable.Name = "ComboBoxTable"
        Me.ComboBoxTable.Size = New System.Drawing.Size(460, 23)
        Me.ComboBoxTable.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(31, 156)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 15)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Mode:"
        '
        'tbFilePath
        '
        Me.tbFilePath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbFilePath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbFilePath.Location = New System.Drawing.Point(34, 40)
        Me.tbFilePath.Name = "tbFilePath"
        Me.tbFilePath.Size = New System.Drawing.Size(460, 23)
        Me.tbFilePath.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(31, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "File:"
        '
        'btnOpen
        '
        Me.btnOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpen.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnOpen.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnOpen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOpen.Location = New System.Drawing.Point(509, 40)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(105, 27)
        Me.btnOpen.TabIndex = 1
        Me.btnOpen.Text = "Open"
        Me.btnOpen.UseVisualStyleBackColor = False
        '
        'ComboBoxMode
        '
        Me.ComboBoxMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxMode.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBoxMode.FormattingEnabled = True
        Me.ComboBoxMode.Items.AddRange(New Object() {"Clear existing table contents before importing new values", "Keep existing contents unchanged"})
        Me.ComboBoxMode.Location = New System.Drawing.Point(34, 183)
        Me.ComboBoxMode.Name = "ComboBoxMode"
        Me.ComboBoxMode.Size = New System.Drawing.Size(460, 23)
        Me.ComboBoxMode.TabIndex = 5
        '
        'TabPageMapping
        '
        Me.TabPageMapping.Controls.Add(Me.panelDgvMapping)
        Me.TabPageMapping.Location = New System.Drawing.Point(4, 30)
        Me.TabPageMapping.Name = "TabPageMapping"
        Me.TabPageMapping.Padding = New System.Windows.Forms.Padding(14)
        Me.TabPageMapping.Size = New System.Drawing.Size(642, 309)
        Me.TabPageMapping.TabIndex = 1
        Me.TabPageMapping.Text = "Mapping"
        Me.TabPageMapping.UseVisualStyleBackColor = True
        '
        'panelDgvMapping
        '
        Me.panelDgvMapping.Controls.Add(Me.dgvMapping)
        Me.panelDgvMapping.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelDgvMapping.Location = New System.Drawing.Point(14, 14)
        Me.panelDgvMapping.Margin = New System.Windows.Forms.Padding(0)
        Me.panelDgvMapping.Name = "panelDgvMapping"
        Me.panelDgvMapping.Size = New System.Drawing.Size(614, 281)
        Me.panelDgvMapping.TabIndex = 0
        '
        'dgvMapping
        '
        Me.dgvMapping.AllowUserToAddRows = False
        Me.dgvMapping.AllowUserToDeleteRows = False
        Me.dgvMapping.BackgroundColor = System.Drawing.Color.White
        Me.dgvMapping.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvMapping.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.Gainsboro
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvMapping.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.dgvMapping.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMapping.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColKey, Me.ColRequired, Me.ColNameTarget, Me.ColNameSource})
        Me.dgvMapping.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvMapping.EnableHeadersVisualStyles = False
        Me.dgvMapping.GridColor = System.Drawing.Color.Silver
        Me.dgvMapping.Location = New System.Drawing.Point(0, 0)
        Me.dgvMapping.Name = "dgvMapping"
        Me.dgvMapping.ReadOnly = True
        Me.dgvMapping.RowHeadersVisible = False
        Me.dgvMapping.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMapping.Size = New System.Drawing.Size(614, 281)
        Me.dgvMapping.TabIndex = 8
        '
        'ColKey
        '
        Me.ColKey.HeaderText = "ColKey"
        Me.ColKey.Name = "ColKey"
        Me.ColKey.ReadOnly = True
        Me.ColKey.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColKey.Visible = False
        '
        'ColRequired
        '
        Me.ColRequired.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColRequired.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ColRequired.HeaderText = "Required"
        Me.ColRequired.Name = "ColRequired"
        Me.ColRequired.ReadOnly = True
        Me.ColRequired.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColRequired.Width = 65
        '
        'ColNameTarget
        '
        Me.ColNameTarget.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle14.Padding = New System.Windows.Forms.Padding(12, 3, 12, 3)
        Me.ColNameTarget.DefaultCellStyle = DataGridViewCellStyle14
        Me.ColNameTarget.HeaderText = "Column Name"
        Me.ColNameTarget.Name = "ColNameTarget"
        Me.ColNameTarget.ReadOnly = True
        Me.ColNameTarget.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColNameTarget.Width = 96
        '
        'ColNameSource
        '
        Me.ColNameSource.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle15.Padding = New System.Windows.Forms.Padding(12, 3, 12, 3)
        Me.ColNameSource.DefaultCellStyle = DataGridViewCellStyle15
        Me.ColNameSource.HeaderText = "Mapped From"
        Me.ColNameSource.Name = "ColNameSource"
        Me.ColNameSource.ReadOnly = True
        '
        'TabPagePreview
        '
        Me.TabPagePreview.Controls.Add(Me.panelPreview)
        Me.TabPagePreview.Location = New System.Drawing.Point(4, 30)
        Me.TabPagePreview.Name = "TabPagePreview"
        Me.TabPagePreview.Padding = New System.Windows.Forms.Padding(14)
        Me.TabPagePreview.Size = New System.Drawing.Size(642, 309)
        Me.TabPagePreview.TabIndex = 2
        Me.TabPagePreview.Text = "Preview"
        Me.TabPagePreview.UseVisualStyleBackColor = True
        '
        'panelPreview
        '
        Me.panelPreview.Controls.Add(Me.dgvPreview)
        Me.panelPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelPreview.Location = New System.Drawing.Point(14, 14)
        Me.panelPreview.Margin = New System.Windows.Forms.Padding(0)
        Me.panelPreview.Name = "panelPreview"
        Me.panelPreview.Size = New System.Drawing.Size(614, 281)
        Me.panelPreview.TabIndex = 1
        '
        'dgvPreview
        '
        Me.dgvPreview.AllowUserToAddRows = False
        Me.dgvPreview.AllowUserToDeleteRows = False
        Me.dgvPreview.BackgroundColor = System.Drawing.Color.White
        Me.dgvPreview.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvPreview.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvPreview.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvPreview.EnableHeadersVisualStyles = False
        Me.dgvPreview.GridColor = System.Drawing.Color.Silver
        Me.dgvPreview.Location = New System.Drawing.Point(0, 0)
        Me.dgvPreview.Name = "dgvPreview"
        Me.dgvPreview.ReadOnly = True
        Me.dgvPreview.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvPreview.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToDisplayedHeaders
        Me.dgvPreview.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPreview.Size = New System.Drawing.Size(614, 281)
        Me.dgvPreview.TabIndex = 8
        '
        'TabPageErrors
        '
        Me.TabPageErrors.Controls.Add(Me.panelErrors)
        Me.TabPageErrors.Location = New System.Drawing.Point(4, 30)
        Me.TabPageErrors.Name = "TabPageErrors"
        Me.TabPageErrors.Padding = New System.Windows.Forms.Padding(14)
        Me.TabPageErrors.Size = New System.Drawing.Size(642, 309)
        Me.TabPageErrors.TabIndex = 3
        Me.TabPageErrors.Text = "Errors"
        Me.TabPageErrors.UseVisualStyleBackColor = True
        '
        'panelErrors
        '
        Me.panelErrors.Controls.Add(Me.dgvErrors)
        Me.panelErrors.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelErrors.Location = New System.Drawing.Point(14, 14)
        Me.panelErrors.Margin = New System.Windows.Forms.Padding(0)
        Me.panelErrors.Name = "panelErrors"
        Me.panelErrors.Size = New System.Drawing.Size(614, 281)
        Me.panelErrors.TabIndex = 1
        '
        'dgvErrors
        '
        Me.dgvErrors.AllowUserToAddRows = False
        Me.dgvErrors.AllowUserToDeleteRows = False
        Me.dgvErrors.BackgroundColor = System.Drawing.Color.White
        Me.dgvErrors.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvErrors.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvErrors.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvErrors.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.RowIx, Me.ColHdrName, Me.ErrorID, Me.Bullet, Me.ErrorText})
        Me.dgvErrors.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvErrors.EnableHeadersVisualStyles = False
        Me.dgvErrors.GridColor = System.Drawing.Color.Silver
        Me.dgvErrors.Location = New System.Drawing.Point(0, 0)
        Me.dgvErrors.Name = "dgvErrors"
        Me.dgvErrors.ReadOnly = True
        Me.dgvErrors.RowHeadersVisible = False
        Me.dgvErrors.RowTemplate.Height = 24
        Me.dgvErrors.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvErrors.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvErrors.Size = New System.Drawing.Size(614, 281)
        Me.dgvErrors.TabIndex = 8
        '
        'RowIx
        '
        Me.RowIx.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle16.Padding = New System.Windows.Forms.Padding(3)
        Me.RowIx.DefaultCellStyle = DataGridViewCellStyle16
        Me.RowIx.HeaderText = "Row"
        Me.RowIx.Name = "RowIx"
        Me.RowIx.ReadOnly = True
        Me.RowIx.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.RowIx.Width = 35
        '
        'ColHdrName
        '
        Me.ColHdrName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle17.Padding = New System.Windows.Forms.Padding(12, 3, 12, 3)
        Me.ColHdrName.DefaultCellStyle = DataGridViewCellStyle17
        Me.ColHdrName.HeaderText = "Column"
        Me.ColHdrName.Name = "ColHdrName"
        Me.ColHdrName.ReadOnly = True
        Me.ColHdrName.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColHdrName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColHdrName.Width = 55
        '
        'ErrorID
        '
        Me.ErrorID.HeaderText = "ErrorID"
        Me.ErrorID.Name = "ErrorID"
        Me.ErrorID.ReadOnly = True
        Me.ErrorID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ErrorID.Visible = False
        '
        'Bullet
        '
        Me.Bullet.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCellsExceptHeader
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle18.NullValue = CType(resources.GetObject("DataGridViewCellStyle6.NullValue"), Object)
        DataGridViewCellStyle18.Padding = New System.Windows.Forms.Padding(3)
        Me.Bullet.DefaultCellStyle = DataGridViewCellStyle18
        Me.Bullet.HeaderText = ""
        Me.Bullet.MinimumWidth = 20
        Me.Bullet.Name = "Bullet"
        Me.Bullet.ReadOnly = True
        Me.Bullet.Width = 20
        '
        'ErrorText
        '
        Me.ErrorText.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle19.Padding = New System.Windows.Forms.Padding(12, 3, 12, 3)
        Me.ErrorText.DefaultCellStyle = DataGridViewCellStyle19
        Me.ErrorText.HeaderText = "Error"
        Me.ErrorText.Name = "ErrorText"
        Me.ErrorText.ReadOnly = True
        Me.ErrorText.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'PanelBottom
        '
        Me.PanelBottom.Controls.Add(Me.LabelIcon)
        Me.PanelBottom.Controls.Add(Me.btnRefresh)
        Me.PanelBottom.Controls.Add(Me.LabelInfo)
        Me.PanelBottom.Controls.Add(Me.btnImport)
        Me.PanelBottom.Controls.Add(Me.btnStop)
        Me.PanelBottom.Controls.Add(Me.btnCancel)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBottom.Location = New System.Drawing.Point(3, 364)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelBottom.Size = New System.Drawing.Size(662, 47)
        Me.PanelBottom.TabIndex = 2
        '
        'LabelIcon
        '
        Me.LabelIcon.Location = New System.Drawing.Point(10, 15)
        Me.LabelIcon.Name = "LabelIcon"
        Me.LabelIcon.Size = New System.Drawing.Size(14, 18)
        Me.LabelIcon.TabIndex = 6
        Me.LabelIcon.Text = ".."
        '
        'btnRefresh
        '
        Me.btnRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRefresh.BackColor = System.Drawing.Color.Gainsboro
        Me.btnRefresh.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRefresh.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnRefresh.Location = New System.Drawing.Point(300, 11)
        Me.btnRefresh.Margin = New System.Windows.Forms.Padding(7, 3, 7, 3)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(100, 27)
        Me.btnRefresh.TabIndex = 5
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = False
        '
        'LabelInfo
        '
        Me.LabelInfo.AutoSize = True
        Me.LabelInfo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelInfo.Location = New System.Drawing.Point(28, 15)
        Me.LabelInfo.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.LabelInfo.Name = "LabelInfo"
        Me.LabelInfo.Size = New System.Drawing.Size(16, 15)
        Me.LabelInfo.TabIndex = 4
        Me.LabelInfo.Text = "..."
        Me.LabelInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnImport
        '
        Me.btnImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImport.BackColor = System.Drawing.Color.Gainsboro
        Me.btnImport.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnImport.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnImport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnImport.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnImport.Location = New System.Drawing.Point(549, 11)
        Me.btnImport.Margin = New System.Windows.Forms.Padding(7, 3, 7, 3)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(100, 27)
        Me.btnImport.TabIndex = 3
        Me.btnImport.Text = "Import"
        Me.btnImport.UseVisualStyleBackColor = False
        '
        'btnStop
        '
        Me.btnStop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStop.BackColor = System.Drawing.Color.Gainsboro
        Me.btnStop.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnStop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnStop.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnStop.Location = New System.Drawing.Point(414, 11)
        Me.btnStop.Margin = New System.Windows.Forms.Padding(7, 3, 7, 3)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(100, 27)
        Me.btnStop.TabIndex = 1
        Me.btnStop.Text = "Stop"
        Me.btnStop.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.Gainsboro
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(186, 11)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(7, 3, 7, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'ImportSqlCeDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(668, 414)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(650, 450)
        Me.Name = "ImportSqlCeDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import From SqlCe Database"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.PanelBed.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPageSettings.ResumeLayout(False)
        Me.TabPageSettings.PerformLayout()
        Me.TabPageMapping.ResumeLayout(False)
        Me.panelDgvMapping.ResumeLayout(False)
        CType(Me.dgvMapping, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPagePreview.ResumeLayout(False)
        Me.panelPreview.ResumeLayout(False)
        CType(Me.dgvPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageErrors.ResumeLayout(False)
        Me.panelErrors.ResumeLayout(False)
        CType(Me.dgvErrors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelBottom.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PanelBed As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPageSettings As System.Windows.Forms.TabPage
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbFilePath As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents ComboBoxMode As System.Windows.Forms.ComboBox
    Friend WithEvents TabPageMapping As System.Windows.Forms.TabPage
    Friend WithEvents panelDgvMapping As System.Windows.Forms.Panel
    Friend WithEvents dgvMapping As System.Windows.Forms.DataGridView
    Friend WithEvents ColKey As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRequired As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ColNameTarget As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColNameSource As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents TabPagePreview As System.Windows.Forms.TabPage
    Friend WithEvents panelPreview As System.Windows.Forms.Panel
    Friend WithEvents dgvPreview As System.Windows.Forms.DataGridView
    Friend WithEvents TabPageErrors As System.Windows.Forms.TabPage
    Friend WithEvents panelErrors As System.Windows.Forms.Panel
    Friend WithEvents dgvErrors As System.Windows.Forms.DataGridView
    Friend WithEvents RowIx As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColHdrName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ErrorID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Bullet As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents ErrorText As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents LabelIcon As System.Windows.Forms.Label
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents LabelInfo As System.Windows.Forms.Label
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxTable As System.Windows.Forms.ComboBox
End Class
