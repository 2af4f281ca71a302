''' <summary>
''' On load, fills the control with the theme outline color behind a one-pixel padding.
''' </summary>
Public Class EmptyPreviewControl

    Private Sub EmptyPreviewControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.BackColor = My.Settings.ThemeOutlineColor
        Me.Padding = New System.Windows.Forms.Padding(1)
    End Sub
End Class
