<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingsDbTile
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SettingsDbTile))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnDbColor = New System.Windows.Forms.Button()
        Me.PictureBoxDbImage = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnImportImage = New System.Windows.Forms.Button()
        Me.btnRemoveDbImage = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LabelPreview = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        CType(Me.PictureBoxDbImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(247, 137)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Database color"
        '
        'btnDbColor
        '
        Me.btnDbColor.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnDbColor.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnDbColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDbColor.Location = New System.Drawing.Point(250, 153)
        Me.btnDbColor.Name = "btnDbColor"
        Me.btnDbColor.Size = New System.Drawing.Size(75, 23)
        Me.btnDbColor.TabIndex = 2
        Me.btnDbColor.Text = "Change..."
        Me.btnDbColor.UseVisualStyleBackColor = False
        '
        'PictureBoxDbImage
        '
        Me.PictureBoxDbImage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBoxDbImage.Location = New System.Drawing.Point(20, 15)
        Me.PictureBoxDbImage.Name = "PictureBoxDbImage"
        Me.PictureBoxDbImage.Size = New System.Drawing.Size(200, 200)
        Me.PictureBoxDbImage.TabIndex = 3
        Me.PictureBoxDbImage.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(246, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Database Image"
        '
        'btnImportImage
        '
        Me.btnImportImage.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnImportImage.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnImportImage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnImportImage.Location = New System.Drawing.Point(250, 32)
        Me.btnImportImage.Name = "btnImportImage"
        Me.btnImportImage.Size = New System.Drawing.Size(75, 23)
        Me.btnImportImage.TabIndex = 5
        Me.btnImportImage.Text = "Browse..."
        Me.btnImportImage.UseVisualStyleBackColor = False
        '
        'btnRemoveDbImage
        '
        Me.btnRemoveDbImage.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnRemoveDbImage.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.btnRemoveDbImage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRemoveDbImage.Location = New System.Drawing.Point(250, 61)
        Me.btnRemoveDbImage.Name = "btnRemoveDbImage"
        Me.btnRemoveDbImage.Size = New System.Drawing.Size(75, 23)
        Me.btnRemoveDbImage.TabIndex = 6
        Me.btnRemoveDbImage.Text = "Remove"
        Me.btnRemoveDbImage.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(247, 103)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(113, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "(max 200 x 200 points)"
        '
        'Label4
        '
        Me.Label4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoEllipsis = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(55, 228)
        Me.Label4.Name = "Label4"
        Me.Label4.Padding = New System.Windows.Forms.Padding(1)
        Me.Label4.Size = New System.Drawing.Size(387, 37)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "(The tile color will only be visible when the image is smaller than the tile.)"
        '
        'LabelPreview
        '
        Me.LabelPreview.AutoSize = True
        Me.LabelPreview.BackColor = System.Drawing.Color.Transparent
        Me.LabelPreview.Location = New System.Drawing.Point(55, 103)
        Me.LabelPreview.Name = "LabelPreview"
        Me.LabelPreview.Size = New System.Drawing.Size(123, 13)
        Me.LabelPreview.TabIndex = 9
        Me.LabelPreview.Text = "Image and color preview"
        '
        'Label5
        '
        Me.Label5.Image = CType(resources.GetObject("Label5.Image"), System.Drawing.Image)
        Me.Label5.Location = New System.Drawing.Point(26, 228)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(23, 23)
        Me.Label5.TabIndex = 10
        '
        'SettingsDbTile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.GhostWhite
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.LabelPreview)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnRemoveDbImage)
        Me.Controls.Add(Me.btnImportImage)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnDbColor)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBoxDbImage)
        Me.Name = "SettingsDbTile"
        Me.Size = New System.Drawing.Size(458, 285)
        CType(Me.PictureBoxDbImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnDbColor As System.Windows.Forms.Button
    Friend WithEvents PictureBoxDbImage As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnImportImage As System.Windows.Forms.Button
    Friend WithEvents btnRemoveDbImage As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LabelPreview As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label

End Class
