<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LinkedListControl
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.MyLVC = New ListViewControl()
        Me.ToolStripMenu = New System.Windows.Forms.ToolStrip()
        Me.tslblFieldName = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripBottom = New System.Windows.Forms.ToolStrip()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ToolStripMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.MyLVC, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ToolStripMenu, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ToolStripBottom, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 3.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(617, 326)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'MyLVC
        '
        Me.MyLVC.Binding = Nothing
        Me.MyLVC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyLVC.Location = New System.Drawing.Point(3, 33)
        Me.MyLVC.Mode = ListViewControl.ModeEnum.NotSet
        Me.MyLVC.Name = "MyLVC"
        Me.MyLVC.Size = New System.Drawing.Size(611, 287)
        Me.MyLVC.TabIndex = 0
        '
        'ToolStripMenu
        '
        Me.ToolStripMenu.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripMenu.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblFieldName})
        Me.ToolStripMenu.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripMenu.Name = "ToolStripMenu"
        Me.ToolStripMenu.Size = New System.Drawing.Size(617, 25)
        Me.ToolStripMenu.TabIndex = 1
        Me.ToolStripMenu.Text = "ToolStrip1"
        '
        'tslblFieldName
        '
        Me.tslblFieldName.Name = "tslblFieldName"
        Me.tslblFieldName.Size = New System.Drawing.Size(16, 22)
        Me.tslblFieldName.Text = "..."
        '
        'ToolStripBottom
        '
        Me.ToolStripBottom.BackColor = System.Drawing.Color.White
        Me.ToolStripBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripBottom.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripBottom.Location = New System.Drawing.Point(0, 323)
        Me.ToolStripBottom.Name = "ToolStripBottom"
        Me.ToolStripBottom.Size = New System.Drawing.Size(617, 3)
        Me.ToolStripBottom.TabIndex = 2
        Me.ToolStripBottom.Text = "ToolStrip1"
        '
        'LinkedListControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "LinkedListControl"
        Me.Size = New System.Drawing.Size(617, 326)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ToolStripMenu.ResumeLayout(False)
        Me.ToolStripMenu.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MyLVC As ListViewControl
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ToolStripMenu As System.Windows.Forms.ToolStrip
    Friend WithEvents tslblFieldName As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripBottom As System.Windows.Forms.ToolStrip

End Class
