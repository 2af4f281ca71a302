<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ViewSettingsPageFormatting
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ViewSettingsPageFormatting))
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgvFilters = New System.Windows.Forms.DataGridView()
        Me.FmtOrder = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FmtName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FmtBoldYN = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.FmtItalicsYN = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.FmtFontColor = New System.Windows.Forms.DataGridViewImageColumn()
        Me.FmtRowColor = New System.Windows.Forms.DataGridViewImageColumn()
        Me.FmtAdvSqlYN = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.FmtFilterChunks = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FmtFilterSql = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FilterDeleteCondition = New System.Windows.Forms.DataGridViewImageColumn()
        Me.btnAddCondition = New System.Windows.Forms.Button()
        Me.tbSqlFilter = New System.Windows.Forms.TextBox()
        Me.btnTest = New System.Windows.Forms.Button()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.btnUp = New System.Windows.Forms.Button()
        CType(Me.dgvFilters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvFilters
        '
        Me.dgvFilters.AllowUserToAddRows = False
        Me.dgvFilters.AllowUserToDeleteRows = False
        Me.dgvFilters.AllowUserToResizeRows = False
        Me.dgvFilters.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvFilters.BackgroundColor = System.Drawing.Color.White
        Me.dgvFilters.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.Padding = New System.Windows.Forms.Padding(3)
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvFilters.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvFilters.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFilters.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FmtOrder, Me.FmtName, Me.FmtBoldYN, Me.FmtItalicsYN, Me.FmtFontColor, Me.FmtRowColor, Me.FmtAdvSqlYN, Me.FmtFilterChunks, Me.FmtFilterSql, Me.FilterDeleteCondition})
        Me.dgvFilters.EnableHeadersVisualStyles = False
        Me.dgvFilters.GridColor = System.Drawing.Color.Gainsboro
        Me.dgvFilters.Location = New System.Drawing.Point(12, 13)
        Me.dgvFilters.MultiSelect = False
        Me.dgvFilters.Name = "dgvFilters"
        Me.dgvFilters.RowHeadersVisible = False
        Me.dgvFilters.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.AliceBlue
        Me.dgvFilters.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvFilters.RowTemplate.Height = 26
        Me.dgvFilters.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvFilters.Size = New System.Drawing.Size(658, 207)
        Me.dgvFilters.TabIndex = 1
        '
        'FmtOrder
        '
        Me.FmtOrder.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.FmtOrder.HeaderText = "#"
        Me.FmtOrder.Name = "FmtOrder"
        Me.FmtOrder.ReadOnly = True
        Me.FmtOrder.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.FmtOrder.Width = 25
        '
        'FmtName
        '
        Me.FmtName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.FmtName.HeaderText = "Name"
        Me.FmtName.Name = "FmtName"
        Me.FmtName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'FmtBoldYN
        '
        Me.FmtBoldYN.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle2.NullValue = False
        Me.FmtBoldYN.DefaultCellStyle = DataGridViewCellStyle2
        Me.FmtBoldYN.HeaderText = "Bold"
        Me.FmtBoldYN.Name = "FmtBoldYN"
        Me.FmtBoldYN.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FmtBoldYN.Width = 42
        '
        'FmtItalicsYN
        '
        Me.FmtItalicsYN.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle3.NullValue = False
        Me.FmtItalicsYN.DefaultCellStyle = DataGridViewCellStyle3
        Me.FmtItalicsYN.HeaderText = "Italics"
        Me.FmtItalicsYN.Name = "FmtItalicsYN"
        Me.FmtItalicsYN.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FmtItalicsYN.Width = 48
        '
        'FmtFontColor
        '
        Me.FmtFontColor.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.NullValue = CType(resources.GetObject("DataGridViewCellStyle4.NullValue"), Object)
        DataGridViewCellStyle4.Padding = New System.Windows.Forms.Padding(3)
        Me.FmtFontColor.DefaultCellStyle = DataGridViewCellStyle4
        Me.FmtFontColor.HeaderText = "Font Color"
        Me.FmtFontColor.Name = "FmtFontColor"
        Me.FmtFontColor.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FmtFontColor.Width = 74
        '
        'FmtRowColor
        '
        Me.FmtRowColor.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.NullValue = CType(resources.GetObject("DataGridViewCellStyle5.NullValue"), Object)
        DataGridViewCellStyle5.Padding = New System.Windows.Forms.Padding(3)
        Me.FmtRowColor.DefaultCellStyle = DataGridViewCellStyle5
        Me.FmtRowColor.HeaderText = "Row Color"
        Me.FmtRowColor.Name = "FmtRowColor"
        Me.FmtRowColor.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FmtRowColor.Width = 73
        '
        'FmtAdvSqlYN
        '
        Me.FmtAdvSqlYN.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.FmtAdvSqlYN.HeaderText = "Use Advanced Filter"
        Me.FmtAdvSqlYN.Name = "FmtAdvSqlYN"
        Me.FmtAdvSqlYN.Visible = False
        '
        'FmtFilterChunks
        '
        Me.FmtFilterChunks.HeaderText = "Filter Chunks"
        Me.FmtFilterChunks.Name = "FmtFilterChunks"
        Me.FmtFilterChunks.ReadOnly = True
        Me.FmtFilterChunks.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.FmtFilterChunks.Visible = False
        '
        'FmtFilterSql
        '
        Me.FmtFilterSql.HeaderText = "Filter Sql"
        Me.FmtFilterSql.Name = "FmtFilterSql"
        Me.FmtFilterSql.ReadOnly = True
        Me.FmtFilterSql.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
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
        'btnAddCondition
        '
        Me.btnAddCondition.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddCondition.Location = New System.Drawing.Point(12, 352)
        Me.btnAddCondition.Name = "btnAddCondition"
        Me.btnAddCondition.Size = New System.Drawing.Size(149, 23)
        Me.btnAddCondition.TabIndex = 3
        Me.btnAddCondition.Text = "Add Condition"
        Me.btnAddCondition.UseVisualStyleBackColor = True
        '
        'tbSqlFilter
        '
        Me.tbSqlFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbSqlFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbSqlFilter.Location = New System.Drawing.Point(12, 237)
        Me.tbSqlFilter.Multiline = True
        Me.tbSqlFilter.Name = "tbSqlFilter"
        Me.tbSqlFilter.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbSqlFilter.Size = New System.Drawing.Size(658, 99)
        Me.tbSqlFilter.TabIndex = 4
        '
        'btnTest
        '
        Me.btnTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnTest.Location = New System.Drawing.Point(183, 352)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(75, 23)
        Me.btnTest.TabIndex = 5
        Me.btnTest.Text = "Test"
        Me.btnTest.UseVisualStyleBackColor = True
        '
        'btnDown
        '
        Me.btnDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDown.Image = CType(resources.GetObject("btnDown.Image"), System.Drawing.Image)
        Me.btnDown.Location = New System.Drawing.Point(685, 67)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(26, 48)
        Me.btnDown.TabIndex = 7
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'btnUp
        '
        Me.btnUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUp.Image = CType(resources.GetObject("btnUp.Image"), System.Drawing.Image)
        Me.btnUp.Location = New System.Drawing.Point(685, 13)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(26, 48)
        Me.btnUp.TabIndex = 6
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'ViewSettingsPageFormatting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.btnTest)
        Me.Controls.Add(Me.tbSqlFilter)
        Me.Controls.Add(Me.btnAddCondition)
        Me.Controls.Add(Me.dgvFilters)
        Me.Name = "ViewSettingsPageFormatting"
        Me.Size = New System.Drawing.Size(726, 400)
        CType(Me.dgvFilters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvFilters As System.Windows.Forms.DataGridView
    Friend WithEvents btnAddCondition As System.Windows.Forms.Button
    Friend WithEvents tbSqlFilter As System.Windows.Forms.TextBox
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents FmtOrder As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FmtName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FmtBoldYN As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents FmtItalicsYN As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents FmtFontColor As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents FmtRowColor As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents FmtAdvSqlYN As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents FmtFilterChunks As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FmtFilterSql As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FilterDeleteCondition As System.Windows.Forms.DataGridViewImageColumn

End Class
