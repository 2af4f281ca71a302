<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RecentTileUserControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RecentTileUserControl))
        Me.lblCreated = New System.Windows.Forms.Label()
        Me.lblModified = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnX = New System.Windows.Forms.Button()
        Me.btnPinOn = New System.Windows.Forms.Button()
        Me.btnPinOff = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblCreated
        '
        Me.lblCreated.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCreated.AutoSize = True
        Me.lblCreated.BackColor = System.Drawing.Color.Transparent
        Me.lblCreated.Font = New System.Drawing.Font("Verdana", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblCreated.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblCreated.Location = New System.Drawing.Point(9, 221)
        Me.lblCreated.Name = "lblCreated"
        Me.lblCreated.Size = New System.Drawing.Size(59, 10)
        Me.lblCreated.TabIndex = 2
        Me.lblCreated.Text = "Created: {0}"
        '
        'lblModified
        '
        Me.lblModified.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblModified.AutoSize = True
        Me.lblModified.BackColor = System.Drawing.Color.Transparent
        Me.lblModified.Font = New System.Drawing.Font("Verdana", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblModified.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblModified.Location = New System.Drawing.Point(9, 237)
        Me.lblModified.Margin = New System.Windows.Forms.Padding(3)
        Me.lblModified.Name = "lblModified"
        Me.lblModified.Size = New System.Drawing.Size(61, 10)
        Me.lblModified.TabIndex = 3
        Me.lblModified.Text = "Modified: {0}"
        '
        'lblName
        '
        Me.lblName.BackColor = System.Drawing.Color.Transparent
        Me.lblName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblName.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblName.Location = New System.Drawing.Point(6, 6)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(257, 244)
        Me.lblName.TabIndex = 4
        Me.lblName.Text = "...."
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.FlowLayoutPanel1.Controls.Add(Me.btnX)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnPinOn)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnPinOff)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(177, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(92, 29)
        Me.FlowLayoutPanel1.TabIndex = 5
        '
        'btnX
        '
        Me.btnX.AutoSize = True
        Me.btnX.BackColor = System.Drawing.Color.Transparent
        Me.btnX.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnX.FlatAppearance.BorderSize = 0
        Me.btnX.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnX.Image = CType(resources.GetObject("btnX.Image"), System.Drawing.Image)
        Me.btnX.Location = New System.Drawing.Point(69, 0)
        Me.btnX.Margin = New System.Windows.Forms.Padding(0)
        Me.btnX.Name = "btnX"
        Me.btnX.Size = New System.Drawing.Size(23, 23)
        Me.btnX.TabIndex = 0
        Me.btnX.UseVisualStyleBackColor = False
        '
        'btnPinOn
        '
        Me.btnPinOn.AutoSize = True
        Me.btnPinOn.BackColor = System.Drawing.Color.Transparent
        Me.btnPinOn.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnPinOn.FlatAppearance.BorderSize = 0
        Me.btnPinOn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPinOn.Image = CType(resources.GetObject("btnPinOn.Image"), System.Drawing.Image)
        Me.btnPinOn.Location = New System.Drawing.Point(46, 0)
        Me.btnPinOn.Margin = New System.Windows.Forms.Padding(0)
        Me.btnPinOn.Name = "btnPinOn"
        Me.btnPinOn.Size = New System.Drawing.Size(23, 24)
        Me.btnPinOn.TabIndex = 2
        Me.btnPinOn.UseVisualStyleBackColor = False
        '
        'btnPinOff
        '
        Me.btnPinOff.AutoSize = True
        Me.btnPinOff.BackColor = System.Drawing.Color.Transparent
        Me.btnPinOff.FlatAppearance.BorderColor = System.Drawing.Color.Gainsboro
        Me.btnPinOff.FlatAppearance.BorderSize = 0
        Me.btnPinOff.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPinOff.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPinOff.Image = CType(resources.GetObject("btnPinOff.Image"), System.Drawing.Image)
        Me.btnPinOff.Location = New System.Drawing.Point(23, 0)
        Me.btnPinOff.Margin = New System.Windows.Forms.Padding(0)
        Me.btnPinOff.Name = "btnPinOff"
        Me.btnPinOff.Padding = New System.Windows.Forms.Padding(1)
        Me.btnPinOff.Size = New System.Drawing.Size(23, 23)
        Me.btnPinOff.TabIndex = 1
        Me.btnPinOff.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnPinOff.UseVisualStyleBackColor = False
        '
        'RecentTileUserControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.lblModified)
        Me.Controls.Add(Me.lblCreated)
        Me.Controls.Add(Me.lblName)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Name = "RecentTileUserControl"
        Me.Padding = New System.Windows.Forms.Padding(6)
        Me.Size = New System.Drawing.Size(269, 256)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCreated As System.Windows.Forms.Label
    Friend WithEvents lblModified As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnX As System.Windows.Forms.Button
    Friend WithEvents btnPinOn As System.Windows.Forms.Button
    Friend WithEvents btnPinOff As System.Windows.Forms.Button

End Class
