<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintScreenForm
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
        Me.LabelHole = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'LabelHole
        '
        Me.LabelHole.BackColor = System.Drawing.Color.White
        Me.LabelHole.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelHole.Location = New System.Drawing.Point(28, 34)
        Me.LabelHole.Name = "LabelHole"
        Me.LabelHole.Size = New System.Drawing.Size(2, 2)
        Me.LabelHole.TabIndex = 0
        '
        'PrintScreenForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(564, 372)
        Me.Controls.Add(Me.LabelHole)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "PrintScreenForm"
        Me.Opacity = 0.05R
        Me.ShowInTaskbar = False
        Me.Text = "PrintScreenForm"
        Me.TopMost = True
        Me.TransparencyKey = System.Drawing.Color.White
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelHole As System.Windows.Forms.Label
End Class
