<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CategoriesControl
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
        Me.MyDGV = New System.Windows.Forms.DataGridView
        Me.CatItemGUID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CatListGUID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CatItemOrder = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CatItemColor = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CatItemColorImg = New System.Windows.Forms.DataGridViewImageColumn
        Me.CatItemImgKey = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CatItemImg = New System.Windows.Forms.DataGridViewImageColumn
        Me.CatItemName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CatItemIsDef = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.CatItemX = New System.Windows.Forms.DataGridViewImageColumn
        CType(Me.MyDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MyDGV
        '
        Me.MyDGV.AllowUserToAddRows = False
        Me.MyDGV.AllowUserToDeleteRows = False
        Me.MyDGV.AllowUserToOrderColumns = True
        Me.MyDGV.BackgroundColor = System.Drawing.Color.White
        Me.MyDGV.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MyDGV.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.MyDGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MyDGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CatItemGUID, Me.CatListGUID, Me.CatItemOrder, Me.CatItemColor, Me.CatItemColorImg, Me.CatItemImgKey, Me.CatItemImg, Me.CatItemName, Me.CatItemIsDef, Me.CatItemX})
        Me.MyDGV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyDGV.EnableHeadersVisualStyles = False
        Me.MyDGV.GridColor = System.Drawing.SystemColors.InactiveCaption
        Me.MyDGV.Location = New System.Drawing.Point(0, 0)
        Me.MyDGV.Name = "MyDGV"
        Me.MyDGV.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        Me.MyDGV.RowHeadersVisible = False
        Me.MyDGV.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.MyDGV.RowTemplate.DefaultCellStyle.Padding = New System.Windows.Forms.Padding(2)
        Me.MyDGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.MyDGV.Size = New System.Drawing.Size(426, 271)
        Me.MyDGV.TabIndex = 0
        '
        'CatItemGUID
        '
        Me.CatItemGUID.HeaderText = "CatItemGUID"
        Me.CatItemGUID.Name = "CatItemGUID"
        Me.CatItemGUID.ReadOnly = True
        Me.CatItemGUID.Visible = False
        Me.CatItemGUID.Width = 120
        '
        'CatListGUID
        '
        Me.CatListGUID.HeaderText = "CatListGUID"
        Me.CatListGUID.Name = "CatListGUID"
        Me.CatListGUID.ReadOnly = True
        Me.CatListGUID.Visible = False
        Me.CatListGUID.Width = 120
        '
        'CatItemOrder
        '
        Me.CatItemOrder.HeaderText = "CatItemOrder"
        Me.CatItemOrder.Name = "CatItemOrder"
        Me.CatItemOrder.Visible = False
        Me.CatItemOrder.Width = 80
        '
        'CatItemColor
        '
        Me.CatItemColor.HeaderText = "CatItemColor"
        Me.CatItemColor.Name = "CatItemColor"
        Me.CatItemColor.Visible = False
        '
        'CatItemColorImg
        '
        Me.CatItemColorImg.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCellsExceptHeader
        Me.CatItemColorImg.HeaderText = " "
        Me.CatItemColorImg.Name = "CatItemColorImg"
        Me.CatItemColorImg.ReadOnly = True
        Me.CatItemColorImg.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CatItemColorImg.Width = 5
        '
        'CatItemImgKey
        '
        Me.CatItemImgKey.HeaderText = "CatItemImgKey"
        Me.CatItemImgKey.Name = "CatItemImgKey"
        Me.CatItemImgKey.Visible = False
        '
        'CatItemImg
        '
        Me.CatItemImg.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCellsExceptHeader
        Me.CatItemImg.HeaderText = " "
        Me.CatItemImg.Name = "CatItemImg"
        Me.CatItemImg.ReadOnly = True
        Me.CatItemImg.Width = 5
        '
        'CatItemName
        '
        Me.CatItemName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.CatItemName.HeaderText = "Name"
        Me.CatItemName.MinimumWidth = 20
        Me.CatItemName.Name = "CatItemName"
        '
        'CatItemIsDef
        '
        Me.CatItemIsDef.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.CatItemIsDef.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CatItemIsDef.HeaderText = "Default"
        Me.CatItemIsDef.MinimumWidth = 20
        Me.CatItemIsDef.Name = "CatItemIsDef"
        Me.CatItemIsDef.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CatItemIsDef.Width = 45
        '
        'CatItemX
        '
        Me.CatItemX.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCellsExceptHeader
        Me.CatItemX.HeaderText = "X"
        Me.CatItemX.MinimumWidth = 30
        Me.CatItemX.Name = "CatItemX"
        Me.CatItemX.ReadOnly = True
        Me.CatItemX.Width = 30
        '
        'CategoriesControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.MyDGV)
        Me.Name = "CategoriesControl"
        Me.Size = New System.Drawing.Size(426, 271)
        CType(Me.MyDGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MyDGV As System.Windows.Forms.DataGridView
    Friend WithEvents CatItemGUID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CatListGUID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CatItemOrder As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CatItemColor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CatItemColorImg As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents CatItemImgKey As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CatItemImg As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents CatItemName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CatItemIsDef As System.Windows.Forms.DataGridViewCheckBoxColumn
    Public WithEvents Binding1 As New System.Windows.Forms.BindingSource
    Friend WithEvents CatItemX As System.Windows.Forms.DataGridViewImageColumn
End Class
