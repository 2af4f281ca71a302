<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AccountManagementDialog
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
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboBoxUsers = New System.Windows.Forms.ComboBox()
        Me.btnDeleteUser = New System.Windows.Forms.Button()
        Me.btnAddUser = New System.Windows.Forms.Button()
        Me.dgvPermissions = New System.Windows.Forms.DataGridView()
        Me.ColUIElementID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColNodeGuid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColUIElementName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColNodeName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColReadAllowed = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColChangeAllowed = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.btnResetPassword = New System.Windows.Forms.Button()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnTurnOffAccounts = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        CType(Me.dgvPermissions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel1.Controls.Add(Me.btnTurnOffAccounts)
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 315)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel1.Size = New System.Drawing.Size(534, 49)
        Me.Panel1.TabIndex = 3
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.Color.Gainsboro
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.FlatAppearance.BorderColor = System.Drawing.Color.SteelBlue
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Location = New System.Drawing.Point(421, 11)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(6)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 26)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.Gainsboro
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatAppearance.BorderColor = System.Drawing.Color.SteelBlue
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Location = New System.Drawing.Point(312, 11)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(6)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 26)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.AliceBlue
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Margin = New System.Windows.Forms.Padding(6)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(12)
        Me.Label1.Size = New System.Drawing.Size(534, 44)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Manage Users' Access to the current database"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ComboBoxUsers
        '
        Me.ComboBoxUsers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxUsers.BackColor = System.Drawing.Color.White
        Me.ComboBoxUsers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxUsers.FormattingEnabled = True
        Me.ComboBoxUsers.Location = New System.Drawing.Point(20, 82)
        Me.ComboBoxUsers.Margin = New System.Windows.Forms.Padding(12, 3, 12, 3)
        Me.ComboBoxUsers.Name = "ComboBoxUsers"
        Me.ComboBoxUsers.Size = New System.Drawing.Size(493, 23)
        Me.ComboBoxUsers.TabIndex = 5
        '
        'btnDeleteUser
        '
        Me.btnDeleteUser.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDeleteUser.Location = New System.Drawing.Point(199, 271)
        Me.btnDeleteUser.Margin = New System.Windows.Forms.Padding(12)
        Me.btnDeleteUser.Name = "btnDeleteUser"
        Me.btnDeleteUser.Size = New System.Drawing.Size(140, 23)
        Me.btnDeleteUser.TabIndex = 6
        Me.btnDeleteUser.Text = "Delete User"
        Me.btnDeleteUser.UseVisualStyleBackColor = True
        '
        'btnAddUser
        '
        Me.btnAddUser.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddUser.Location = New System.Drawing.Point(363, 271)
        Me.btnAddUser.Margin = New System.Windows.Forms.Padding(12)
        Me.btnAddUser.Name = "btnAddUser"
        Me.btnAddUser.Size = New System.Drawing.Size(140, 23)
        Me.btnAddUser.TabIndex = 7
        Me.btnAddUser.Text = "Add User"
        Me.btnAddUser.UseVisualStyleBackColor = True
        '
        'dgvPermissions
        '
        Me.dgvPermissions.AllowUserToAddRows = False
        Me.dgvPermissions.AllowUserToDeleteRows = False
        Me.dgvPermissions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvPermissions.BackgroundColor = System.Drawing.Color.White
        Me.dgvPermissions.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.Padding = New System.Windows.Forms.Padding(12, 6, 12, 6)
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPermissions.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvPermissions.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPermissions.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColUIElementID, Me.ColNodeGuid, Me.ColUIElementName, Me.ColNodeName, Me.ColReadAllowed, Me.ColChangeAllowed})
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.Padding = New System.Windows.Forms.Padding(6, 3, 6, 3)
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvPermissions.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgvPermissions.EnableHeadersVisualStyles = False
        Me.dgvPermissions.GridColor = System.Drawing.Color.Silver
        Me.dgvPermissions.Location = New System.Drawing.Point(21, 137)
        Me.dgvPermissions.MultiSelect = False
        Me.dgvPermissions.Name = "dgvPermissions"
        Me.dgvPermissions.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvPermissions.RowHeadersVisible = False
        Me.dgvPermissions.RowTemplate.Height = 28
        Me.dgvPermissions.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPermissions.Size = New System.Drawing.Size(493, 119)
        Me.dgvPermissions.TabIndex = 8
        '
        'ColUIElementID
        '
        Me.ColUIElementID.HeaderText = "ColUIElementID"
        Me.ColUIElementID.Name = "ColUIElementID"
        Me.ColUIElementID.ReadOnly = True
        Me.ColUIElementID.Visible = False
        '
        'ColNodeGuid
        '
        Me.ColNodeGuid.HeaderText = "ColNodeGuid"
        Me.ColNodeGuid.Name = "ColNodeGuid"
        Me.ColNodeGuid.ReadOnly = True
        Me.ColNodeGuid.Visible = False
        Me.ColNodeGuid.Width = 331
        '
        'ColUIElementName
        '
        Me.ColUIElementName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ColUIElementName.HeaderText = "UI Element"
        Me.ColUIElementName.MinimumWidth = 120
        Me.ColUIElementName.Name = "ColUIElementName"
        Me.ColUIElementName.Width = 120
        '
        'ColNodeName
        '
        Me.ColNodeName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ColNodeName.HeaderText = "Tree Item Name"
        Me.ColNodeName.Name = "ColNodeName"
        '
        'ColReadAllowed
        '
        Me.ColReadAllowed.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCellsExceptHeader
        Me.ColReadAllowed.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ColReadAllowed.HeaderText = "Read"
        Me.ColReadAllowed.MinimumWidth = 80
        Me.ColReadAllowed.Name = "ColReadAllowed"
        Me.ColReadAllowed.Width = 80
        '
        'ColChangeAllowed
        '
        Me.ColChangeAllowed.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCellsExceptHeader
        Me.ColChangeAllowed.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ColChangeAllowed.HeaderText = "Change"
        Me.ColChangeAllowed.MinimumWidth = 80
        Me.ColChangeAllowed.Name = "ColChangeAllowed"
        Me.ColChangeAllowed.Width = 80
        '
        'btnResetPassword
        '
        Me.btnResetPassword.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnResetPassword.Location = New System.Drawing.Point(35, 271)
        Me.btnResetPassword.Margin = New System.Windows.Forms.Padding(12)
        Me.btnResetPassword.Name = "btnResetPassword"
        Me.btnResetPassword.Size = New System.Drawing.Size(140, 23)
        Me.btnResetPassword.TabIndex = 9
        Me.btnResetPassword.Text = "Reset Password"
        Me.btnResetPassword.UseVisualStyleBackColor = True
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "ColUIElementID"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Visible = False
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "ColNodeGuid"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Visible = False
        Me.DataGridViewTextBoxColumn2.Width = 331
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn3.HeaderText = "UI Element Name"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn4.HeaderText = "Tree Item Name"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 15)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "User:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(18, 119)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 15)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Permissions:"
        '
        'btnTurnOffAccounts
        '
        Me.btnTurnOffAccounts.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnTurnOffAccounts.BackColor = System.Drawing.Color.Gainsboro
        Me.btnTurnOffAccounts.FlatAppearance.BorderColor = System.Drawing.Color.Crimson
        Me.btnTurnOffAccounts.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTurnOffAccounts.Location = New System.Drawing.Point(35, 11)
        Me.btnTurnOffAccounts.Margin = New System.Windows.Forms.Padding(6)
        Me.btnTurnOffAccounts.Name = "btnTurnOffAccounts"
        Me.btnTurnOffAccounts.Size = New System.Drawing.Size(140, 26)
        Me.btnTurnOffAccounts.TabIndex = 2
        Me.btnTurnOffAccounts.Text = "Turn off Accounts"
        Me.btnTurnOffAccounts.UseVisualStyleBackColor = False
        '
        'AccountManagementDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(534, 364)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnResetPassword)
        Me.Controls.Add(Me.dgvPermissions)
        Me.Controls.Add(Me.btnAddUser)
        Me.Controls.Add(Me.btnDeleteUser)
        Me.Controls.Add(Me.ComboBoxUsers)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(550, 400)
        Me.Name = "AccountManagementDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Account Management"
        Me.Panel1.ResumeLayout(False)
        CType(Me.dgvPermissions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxUsers As System.Windows.Forms.ComboBox
    Friend WithEvents btnDeleteUser As System.Windows.Forms.Button
    Friend WithEvents btnAddUser As System.Windows.Forms.Button
    Friend WithEvents dgvPermissions As System.Windows.Forms.DataGridView
    Friend WithEvents btnResetPassword As System.Windows.Forms.Button
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColUIElementID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColNodeGuid As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColUIElementName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColNodeName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColReadAllowed As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ColChangeAllowed As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnTurnOffAccounts As System.Windows.Forms.Button
End Class
