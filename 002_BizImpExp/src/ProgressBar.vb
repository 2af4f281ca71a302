''' <summary>
''' The small progress window that the import dialogs and the CSV export show while they work.
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProgressBar
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.myProgressBar = New System.Windows.Forms.ProgressBar()
        Me.SuspendLayout()
        '
        'myProgressBar
        '
        Me.myProgressBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.myProgressBar.Name = "myProgressBar"
        '
        'ProgressBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 22)
        Me.ControlBox = False
        Me.Controls.Add(Me.myProgressBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "ProgressBar"
        Me.ShowInTaskbar = False
        Me.Text = "Please wait..."
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents myProgressBar As System.Windows.Forms.ProgressBar
End Class
