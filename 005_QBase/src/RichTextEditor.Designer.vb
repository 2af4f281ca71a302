<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RichTextEditor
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
        Me.MyRTB = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'MyRTB
        '
        Me.MyRTB.BackColor = System.Drawing.Color.White
        Me.MyRTB.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MyRTB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyRTB.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.MyRTB.Location = New System.Drawing.Point(0, 0)
        Me.MyRTB.Margin = New System.Windows.Forms.Padding(0)
        Me.MyRTB.Name = "MyRTB"
        Me.MyRTB.Size = New System.Drawing.Size(374, 144)
        Me.MyRTB.TabIndex = 0
        Me.MyRTB.Text = ""
        '
        'RichTextEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(374, 144)
        Me.ControlBox = False
        Me.Controls.Add(Me.MyRTB)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RichTextEditor"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MyRTB As System.Windows.Forms.RichTextBox
End Class
