<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RegistrationInfoForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RegistrationInfoForm))
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnChangeKey = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblLicensee = New System.Windows.Forms.Label()
        Me.lblLicEdition = New System.Windows.Forms.Label()
        Me.lblExpiry = New System.Windows.Forms.Label()
        Me.tbLicensee = New System.Windows.Forms.TextBox()
        Me.LabelLicEdition = New System.Windows.Forms.Label()
        Me.LabelExpiry = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.FlowLayoutPanel1.Controls.Add(Me.btnClose)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnChangeKey)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 268)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Padding = New System.Windows.Forms.Padding(6, 9, 6, 9)
        Me.FlowLayoutPanel1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(494, 46)
        Me.FlowLayoutPanel1.TabIndex = 10
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.SteelBlue
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnClose.Location = New System.Drawing.Point(395, 12)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(12, 3, 6, 3)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 25)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnChangeKey
        '
        Me.btnChangeKey.BackColor = System.Drawing.Color.SteelBlue
        Me.btnChangeKey.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnChangeKey.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChangeKey.ForeColor = System.Drawing.Color.White
        Me.btnChangeKey.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnChangeKey.Location = New System.Drawing.Point(258, 12)
        Me.btnChangeKey.Margin = New System.Windows.Forms.Padding(6, 3, 12, 3)
        Me.btnChangeKey.Name = "btnChangeKey"
        Me.btnChangeKey.Size = New System.Drawing.Size(125, 25)
        Me.btnChangeKey.TabIndex = 0
        Me.btnChangeKey.Text = "Change Licence Key"
        Me.btnChangeKey.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 48.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(28, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(429, 84)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "qbase"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.LabelExpiry)
        Me.GroupBox1.Controls.Add(Me.lblLicensee)
        Me.GroupBox1.Controls.Add(Me.lblExpiry)
        Me.GroupBox1.Controls.Add(Me.LabelLicEdition)
        Me.GroupBox1.Controls.Add(Me.lblLicEdition)
        Me.GroupBox1.Controls.Add(Me.tbLicensee)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 114)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(12, 9, 12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(467, 132)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        '
        'lblLicensee
        '
        Me.lblLicensee.AutoSize = True
        Me.lblLicensee.BackColor = System.Drawing.Color.Transparent
        Me.lblLicensee.ForeColor = System.Drawing.Color.White
        Me.lblLicensee.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblLicensee.Location = New System.Drawing.Point(23, 23)
        Me.lblLicensee.Name = "lblLicensee"
        Me.lblLicensee.Size = New System.Drawing.Size(152, 15)
        Me.lblLicensee.TabIndex = 5
        Me.lblLicensee.Text = "This program is licensed to:"
        '
        'lblLicEdition
        '
        Me.lblLicEdition.AutoSize = True
        Me.lblLicEdition.BackColor = System.Drawing.Color.Transparent
        Me.lblLicEdition.ForeColor = System.Drawing.Color.White
        Me.lblLicEdition.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblLicEdition.Location = New System.Drawing.Point(25, 76)
        Me.lblLicEdition.Name = "lblLicEdition"
        Me.lblLicEdition.Size = New System.Drawing.Size(96, 15)
        Me.lblLicEdition.TabIndex = 6
        Me.lblLicEdition.Text = "Software Edition:"
        '
        'lblExpiry
        '
        Me.lblExpiry.AutoSize = True
        Me.lblExpiry.BackColor = System.Drawing.Color.Transparent
        Me.lblExpiry.ForeColor = System.Drawing.Color.White
        Me.lblExpiry.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblExpiry.Location = New System.Drawing.Point(278, 76)
        Me.lblExpiry.Name = "lblExpiry"
        Me.lblExpiry.Size = New System.Drawing.Size(46, 15)
        Me.lblExpiry.TabIndex = 10
        Me.lblExpiry.Text = "Expires:"
        '
        'tbLicensee
        '
        Me.tbLicensee.Enabled = False
        Me.tbLicensee.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.tbLicensee.Location = New System.Drawing.Point(26, 41)
        Me.tbLicensee.Name = "tbLicensee"
        Me.tbLicensee.Size = New System.Drawing.Size(419, 23)
        Me.tbLicensee.TabIndex = 7
        '
        'LabelLicEdition
        '
        Me.LabelLicEdition.AutoSize = True
        Me.LabelLicEdition.BackColor = System.Drawing.Color.Transparent
        Me.LabelLicEdition.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LabelLicEdition.ForeColor = System.Drawing.Color.White
        Me.LabelLicEdition.Location = New System.Drawing.Point(23, 95)
        Me.LabelLicEdition.Name = "LabelLicEdition"
        Me.LabelLicEdition.Size = New System.Drawing.Size(147, 16)
        Me.LabelLicEdition.TabIndex = 14
        Me.LabelLicEdition.Text = "Free|Standard|Pro"
        '
        'LabelExpiry
        '
        Me.LabelExpiry.AutoSize = True
        Me.LabelExpiry.BackColor = System.Drawing.Color.Transparent
        Me.LabelExpiry.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LabelExpiry.ForeColor = System.Drawing.Color.White
        Me.LabelExpiry.Location = New System.Drawing.Point(278, 95)
        Me.LabelExpiry.Name = "LabelExpiry"
        Me.LabelExpiry.Size = New System.Drawing.Size(51, 16)
        Me.LabelExpiry.TabIndex = 15
        Me.LabelExpiry.Text = "Never"
        '
        'RegistrationInfoForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(494, 314)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RegistrationInfoForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Licence Registration Information"
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnChangeKey As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblLicensee As System.Windows.Forms.Label
    Friend WithEvents lblLicEdition As System.Windows.Forms.Label
    Friend WithEvents lblExpiry As System.Windows.Forms.Label
    Friend WithEvents tbLicensee As System.Windows.Forms.TextBox
    Friend WithEvents LabelExpiry As System.Windows.Forms.Label
    Friend WithEvents LabelLicEdition As System.Windows.Forms.Label
End Class
