<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OpenDbScreen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OpenDbScreen))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.tsRecent = New System.Windows.Forms.ToolStrip()
        Me.tsbtnBrowse = New System.Windows.Forms.ToolStripButton()
        Me.Panel1.SuspendLayout()
        Me.tsRecent.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.tsRecent)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.Panel1.Size = New System.Drawing.Size(813, 381)
        Me.Panel1.TabIndex = 0
        '
        'tsRecent
        '
        Me.tsRecent.BackColor = System.Drawing.Color.White
        Me.tsRecent.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnBrowse})
        Me.tsRecent.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.tsRecent.Location = New System.Drawing.Point(0, 3)
        Me.tsRecent.Name = "tsRecent"
        Me.tsRecent.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.tsRecent.Size = New System.Drawing.Size(813, 106)
        Me.tsRecent.TabIndex = 2
        Me.tsRecent.Text = "ToolStrip1"
        '
        'tsbtnBrowse
        '
        Me.tsbtnBrowse.AutoSize = False
        Me.tsbtnBrowse.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.tsbtnBrowse.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.tsbtnBrowse.ForeColor = System.Drawing.Color.White
        Me.tsbtnBrowse.Image = CType(resources.GetObject("tsbtnBrowse.Image"), System.Drawing.Image)
        Me.tsbtnBrowse.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnBrowse.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnBrowse.Margin = New System.Windows.Forms.Padding(3)
        Me.tsbtnBrowse.Name = "tsbtnBrowse"
        Me.tsbtnBrowse.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbtnBrowse.Size = New System.Drawing.Size(100, 100)
        Me.tsbtnBrowse.Text = "Browse..."
        Me.tsbtnBrowse.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbtnBrowse.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'OpenDbScreen
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Name = "OpenDbScreen"
        Me.Size = New System.Drawing.Size(813, 381)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.tsRecent.ResumeLayout(False)
        Me.tsRecent.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tsRecent As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbtnBrowse As System.Windows.Forms.ToolStripButton

End Class
