<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImportCsvDialog
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImportCsvDialog))
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.PanelBed = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPageSettings = New System.Windows.Forms.TabPage()
        Me.chkHeaders = New System.Windows.Forms.CheckBox()
        Me.tbSepChar = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LabelSeparatorChar = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboBoxDateTimeFormat = New System.Windows.Forms.ComboBox()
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
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 46.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(668, 414)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'PanelBed
        '
        Me.PanelBed.Controls.Add(Me.TabControl1)
        Me.PanelBed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBed.Location = New System.Drawing.Point(3, 6)
        Me.PanelBed.Name = "PanelBed"
        Me.PanelBed.Padding = New System.Windows.Forms.Padding(6, 6, 6, 3)
        Me.PanelBed.Size = New System.Drawing.Size(662, 359)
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
        Me.TabControl1.Size = New System.Drawing.Size(650, 350)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 1
        '
        'TabPageSettings
        '
        Me.TabPageSettings.Controls.Add(Me.chkHeaders)
        Me.TabPageSettings.Controls.Add(Me.tbSepChar)
        Me.TabPageSettings.Controls.Add(Me.Label3)
        Me.TabPageSettings.Controls.Add(Me.LabelSeparatorChar)
        Me.TabPageSettings.Controls.Add(Me.Label2)
        Me.TabPageSettings.Controls.Add(Me.ComboBoxDateTimeFormat)
        Me.TabPageSettings.Controls.Add(Me.tbFilePath)
        Me.TabPageSettings.Controls.Add(Me.Label1)
        Me.TabPageSettings.Controls.Add(Me.btnOpen)
        Me.TabPageSettings.Controls.Add(Me.ComboBoxMode)
        Me.TabPageSettings.Location = New System.Drawing.Point(4, 30)
        Me.TabPageSettings.Name = "TabPageSettings"
        Me.TabPageSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageSettings.Size = New System.Drawing.Size(642, 316)
        Me.TabPageSettings.TabIndex = 0
        Me.TabPageSettings.Text = "Settings"
        Me.TabPageSettings.UseVisualStyleBackColor = True
        '
        'chkHeaders
        '
        Me.chkHeaders.AutoSize = True
        Me.chkHeaders.Checked = True
        Me.chkHeaders.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHeaders.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkHeaders.Location = New System.Drawing.Point(37, 106)
        Me.chkHeaders.Name = "chkHeaders"
        Me.chkHeaders.Size = New System.Drawing.Size(160, 19)
        Me.chkHeaders.TabIndex = 2
        Me.chkHeaders.Text = "First row contains headers"
        Me.chkHeaders.UseVisualStyleBackColor = True
        '
        'tbSepChar
        '
        Me.tbSepChar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbSepChar.Location = New System.Drawing.Point(37, 140)
        Me.tbSepChar.Name = "tbSepChar"
        Me.tbSepChar.Size = New System.Drawing.Size(25, 23)
        Me.tbSepChar.TabIndex = 3
        Me.tbSepChar.Text = ","
        Me.tbSepChar.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(34, 239)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 15)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Mode:"
        '
        'LabelSeparatorChar
        '
        Me.LabelSeparatorChar.AutoSize = True
        Me.LabelSeparatorChar.Location = New System.Drawing.Point(68, 142)
        Me.LabelSeparatorChar.Name = "LabelSeparatorChar"
        Me.LabelSeparatorChar.Size = New System.Drawing.Size(144, 15)
        Me.LabelSeparatorChar.TabIndex = 4
        Me.LabelSeparatorChar.Text = "Data Separating Character"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(34, 185)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(107, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Date/Time Format:"
        '
        'ComboBoxDateTimeFormat
        '
        Me.ComboBoxDateTimeFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxDateTimeFormat.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ComboBoxDateTimeFormat.FormattingEnabled = True
        Me.ComboBoxDateTimeFormat.Location = New System.Drawing.Point(29, 203)
        Me.ComboBoxDateTimeFormat.Name = "ComboBoxDateTimeFormat"
        Me.ComboBoxDateTimeFormat.Size = New System.Drawing.Size(219, 23)
        Me.ComboBoxDateTimeFormat.TabIndex = 6
        '
        'tbFilePath
        '
        Me.tbFilePath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbFilePath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbFilePath.Location = New System.Drawing.Point(29, 43)
        Me.tbFilePath.Name = "tbFilePath"
        Me.tbFilePath.Size = New System.Drawing.Size(487, 23)
        Me.tbFilePath.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(34, 25)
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
        Me.btnOpen.Location = New System.Drawing.Point(522, 43)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(90, 23)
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
        Me.ComboBoxMode.Location = New System.Drawing.Point(29, 257)
        Me.ComboBoxMode.Name = "ComboBoxMode"
        Me.ComboBoxMode.Size = New System.Drawing.Size(355, 23)
        Me.ComboBoxMode.TabIndex = 5
        '
        'TabPageMapping
        '
        Me.TabPageMapping.Controls.Add(Me.panelDgvMapping)
        Me.TabPageMapping.Location = New System.Drawing.Point(4, 30)
        Me.TabPageMapping.Name = "TabPageMapping"
        Me.TabPageMapping.Padding = New System.Windows.Forms.Padding(12)
        Me.TabPageMapping.Size = New System.Drawing.Size(642, 316)
        Me.TabPageMapping.TabIndex = 1
        Me.TabPageMapping.Text = "Mapping"
        Me.TabPageMapping.UseVisualStyleBackColor = True
        '
        'panelDgvMapping
        '
        Me.panelDgvMapping.Controls.Add(Me.dgvMapping)
        Me.panelDgvMapping.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelDgvMapping.Location = New System.Drawing.Point(12, 12)
        Me.panelDgvMapping.Margin = New System.Windows.Forms.Padding(0)
        Me.panelDgvMapping.Name = "panelDgvMapping"
        Me.panelDgvMapping.Size = New System.Drawing.Size(618, 292)
        Me.panelDgvMapping.TabIndex = 0
        '
        'dgvMapping
        '
        Me.dgvMapping.AllowUserToAddRows = False
        Me.dgvMapping.AllowUserToDeleteRows = False
        Me.dgvMapping.BackgroundColor = System.Drawing.Color.White
        Me.dgvMapping.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvMapping.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Gainsboro
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvMapping.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvMapping.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMapping.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColKey, Me.ColRequired, Me.ColNameTarget, Me.ColNameSource})
        Me.dgvMapping.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvMapping.EnableHeadersVisualStyles = False
        Me.dgvMapping.GridColor = System.Drawing.Color.Silver
        Me.dgvMapping.Location = New System.Drawing.Point(0, 0)
        Me.dgvMapping.Name = "dgvMapping"
        Me.dgvMapping.ReadOnly = True
        Me.dgvMapping.RowHeadersVisible = False
        Me.dgvMapping.RowTemplate.Height = 24
        Me.dgvMapping.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMapping.Size = New System.Drawing.Size(618, 292)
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
        DataGridViewCellStyle2.Padding = New System.Windows.Forms.Padding(12, 3, 12, 3)
        Me.ColNameTarget.DefaultCellStyle = DataGridViewCellStyle2
        Me.ColNameTarget.HeaderText = "Column Name"
        Me.ColNameTarget.Name = "ColNameTarget"
        Me.ColNameTarget.ReadOnly = True
        Me.ColNameTarget.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColNameTarget.Width = 96
        '
        'ColNameSource
        '
        Me.ColNameSource.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle3.Padding = New System.Windows.Forms.Padding(12, 3, 12, 3)
        Me.ColNameSource.DefaultCellStyle = DataGridViewCellStyle3
        Me.ColNameSource.HeaderText = "Mapped From"
        Me.ColNameSource.Name = "ColNameSource"
        Me.ColNameSource.ReadOnly = True
        '
        'TabPagePreview
        '
        Me.TabPagePreview.Controls.Add(Me.panelPreview)
        Me.TabPagePreview.Location = New System.Drawing.Point(4, 30)
        Me.TabPagePreview.Name = "TabPagePreview"
        Me.TabPagePreview.Padding = New System.Windows.Forms.Padding(12)
        Me.TabPagePreview.Size = New System.Drawing.Size(642, 316)
        Me.TabPagePreview.TabIndex = 2
        Me.TabPagePreview.Text = "Preview"
        Me.TabPagePreview.UseVisualStyleBackColor = True
        '
        'panelPreview
        '
        Me.panelPreview.Controls.Add(Me.dgvPreview)
        Me.panelPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelPreview.Location = New System.Drawing.Point(12, 12)
        Me.panelPreview.Margin = New System.Windows.Forms.Padding(0)
        Me.panelPreview.Name = "panelPreview"
        Me.panelPreview.Size = New System.Drawing.Size(618, 292)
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
        Me.dgvPreview.Size = New System.Drawing.Size(618, 292)
        Me.dgvPreview.TabIndex = 8
        '
        'TabPageErrors
        '
        Me.TabPageErrors.Controls.Add(Me.panelErrors)
        Me.TabPageErrors.Location = New System.Drawing.Point(4, 30)
        Me.TabPageErrors.Name = "TabPageErrors"
        Me.TabPageErrors.Padding = New System.Windows.Forms.Padding(12)
        Me.TabPageErrors.Size = New System.Drawing.Size(642, 316)
        Me.TabPageErrors.TabIndex = 3
        Me.TabPageErrors.Text = "Errors"
        Me.TabPageErrors.UseVisualStyleBackColor = True
        '
        'panelErrors
        '
        Me.panelErrors.Controls.Add(Me.dgvErrors)
        Me.panelErrors.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelErrors.Location = New System.Drawing.Point(12, 12)
        Me.panelErrors.Margin = New System.Windows.Forms.Padding(0)
        Me.panelErrors.Name = "panelErrors"
        Me.panelErrors.Size = New System.Drawing.Size(618, 292)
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
        Me.dgvErrors.Size = New System.Drawing.Size(618, 292)
        Me.dgvErrors.TabIndex = 8
        '
        'RowIx
        '
        Me.RowIx.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.Padding = New System.Windows.Forms.Padding(3)
        Me.RowIx.DefaultCellStyle = DataGridViewCellStyle4
        Me.RowIx.HeaderText = "Row"
        Me.RowIx.Name = "RowIx"
        Me.RowIx.ReadOnly = True
        Me.RowIx.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.RowIx.Width = 35
        '
        'ColHdrName
        '
        Me.ColHdrName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.Padding = New System.Windows.Forms.Padding(12, 3, 12, 3)
        Me.ColHdrName.DefaultCellStyle = DataGridViewCellStyle5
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
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.NullValue = CType(resources.GetObject("DataGridViewCellStyle6.NullValue"), Object)
        DataGridViewCellStyle6.Padding = New System.Windows.Forms.Padding(3)
        Me.Bullet.DefaultCellStyle = DataGridViewCellStyle6
        Me.Bullet.HeaderText = ""
        Me.Bullet.MinimumWidth = 20
        Me.Bullet.Name = "Bullet"
        Me.Bullet.ReadOnly = True
        Me.Bullet.Width = 20
        '
        'ErrorText
        '
        Me.ErrorText.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle7.Padding = New System.Windows.Forms.Padding(12, 3, 12, 3)
        Me.ErrorText.DefaultCellStyle = DataGridViewCellStyle7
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
        Me.PanelBottom.Location = New System.Drawing.Point(3, 371)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelBottom.Size = New System.Drawing.Size(662, 40)
        Me.PanelBottom.TabIndex = 2
        '
        'LabelIcon
        '
        Me.LabelIcon.Location = New System.Drawing.Point(9, 13)
        Me.LabelIcon.Name = "LabelIcon"
        Me.LabelIcon.Size = New System.Drawing.Size(12, 16)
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
        Me.btnRefresh.Location = New System.Drawing.Point(289, 7)
        Me.btnRefresh.Margin = New System.Windows.Forms.Padding(6, 3, 6, 3)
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
        Me.LabelInfo.Location = New System.Drawing.Point(24, 13)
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
        Me.btnImport.Location = New System.Drawing.Point(547, 7)
        Me.btnImport.Margin = New System.Windows.Forms.Padding(6, 3, 6, 3)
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
        Me.btnStop.Location = New System.Drawing.Point(401, 7)
        Me.btnStop.Margin = New System.Windows.Forms.Padding(6, 3, 6, 3)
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
        Me.btnCancel.Location = New System.Drawing.Point(177, 7)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(6, 3, 6, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'ImportCsvDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(668, 414)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(650, 450)
        Me.Name = "ImportCsvDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import from a text file"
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
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents tbFilePath As System.Windows.Forms.TextBox
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents LabelInfo As System.Windows.Forms.Label
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents ComboBoxDateTimeFormat As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxMode As System.Windows.Forms.ComboBox
    Friend WithEvents LabelSeparatorChar As System.Windows.Forms.Label
    Friend WithEvents tbSepChar As System.Windows.Forms.TextBox
    Friend WithEvents chkHeaders As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dgvMapping As System.Windows.Forms.DataGridView
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPageSettings As System.Windows.Forms.TabPage
    Friend WithEvents TabPageMapping As System.Windows.Forms.TabPage
    Friend WithEvents panelDgvMapping As System.Windows.Forms.Panel
    Friend WithEvents TabPagePreview As System.Windows.Forms.TabPage
    Friend WithEvents TabPageErrors As System.Windows.Forms.TabPage
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents panelPreview As System.Windows.Forms.Panel
    Friend WithEvents dgvPreview As System.Windows.Forms.DataGridView
    Friend WithEvents panelErrors As System.Windows.Forms.Panel
    Friend WithEvents dgvErrors As System.Windows.Forms.DataGridView
    Friend WithEvents LabelIcon As System.Windows.Forms.Label
    Friend WithEvents ColKey As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColRequired As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ColNameTarget As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColNameSource As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents RowIx As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColHdrName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ErrorID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Bullet As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents ErrorText As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
