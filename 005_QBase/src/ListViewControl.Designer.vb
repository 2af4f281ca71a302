<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ListViewControl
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
        Me.MyDGV = New System.Windows.Forms.DataGridView()
        CType(Me.MyDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MyDGV
        '
        Me.MyDGV.AllowUserToAddRows = False
        Me.MyDGV.AllowUserToDeleteRows = False
        Me.MyDGV.AllowUserToOrderColumns = True
        Me.MyDGV.AutoGenerateColumns = False
        Me.MyDGV.BackgroundColor = System.Drawing.Color.White
        Me.MyDGV.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MyDGV.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        Me.MyDGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MyDGV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyDGV.GridColor = System.Drawing.SystemColors.InactiveCaption
        Me.MyDGV.Location = New System.Drawing.Point(0, 0)
        Me.MyDGV.Name = "MyDGV"
        Me.MyDGV.RowHeadersVisible = False
        Me.MyDGV.RowTemplate.Height = 22
        Me.MyDGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.MyDGV.Size = New System.Drawing.Size(480, 260)
        Me.MyDGV.TabIndex = 0
        '
        'ListViewControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.MyDGV)
        Me.Name = "ListViewControl"
        Me.Size = New System.Drawing.Size(480, 260)
        CType(Me.MyDGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MyDGV As System.Windows.Forms.DataGridView
End Class
