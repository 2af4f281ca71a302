<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FolderControl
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
        Me.lvItems = New System.Windows.Forms.ListView
        Me.lblFolderName = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lvItems
        '
        Me.lvItems.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvItems.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lvItems.Location = New System.Drawing.Point(0, 41)
        Me.lvItems.MultiSelect = False
        Me.lvItems.Name = "lvItems"
        Me.lvItems.Size = New System.Drawing.Size(336, 174)
        Me.lvItems.TabIndex = 1
        Me.lvItems.UseCompatibleStateImageBehavior = False
        Me.lvItems.View = System.Windows.Forms.View.List
        '
        'lblFolderName
        '
        Me.lblFolderName.BackColor = System.Drawing.Color.Lavender
        Me.lblFolderName.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblFolderName.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblFolderName.Location = New System.Drawing.Point(0, 0)
        Me.lblFolderName.Name = "lblFolderName"
        Me.lblFolderName.Padding = New System.Windows.Forms.Padding(12)
        Me.lblFolderName.Size = New System.Drawing.Size(336, 41)
        Me.lblFolderName.TabIndex = 0
        Me.lblFolderName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FolderControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.lvItems)
        Me.Controls.Add(Me.lblFolderName)
        Me.Name = "FolderControl"
        Me.Size = New System.Drawing.Size(336, 215)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvItems As System.Windows.Forms.ListView
    Friend WithEvents lblFolderName As System.Windows.Forms.Label
End Class
