''' <summary>
''' Keeps the DataGridView given at construction in a WithEvents field so that its Paint,
''' RegionChanged and Scroll events reach the handlers here. The Paint handler builds a border pen
''' and a rectangle the size of the clip area, then disposes the pen.
''' </summary>
Public Class DgvRenderer

    Private WithEvents MyDgv As DataGridView

    Public Sub New(ByVal dgv As DataGridView)
        MyDgv = dgv
    End Sub

    Private Sub MyDgv_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles MyDgv.Paint
        Dim g As Graphics = e.Graphics
        Dim BorderPen As New Pen(SystemColors.ActiveCaption, 1)
        Dim Rect As New Rectangle(0, 0, e.ClipRectangle.Width, e.ClipRectangle.Height)
        BorderPen.Dispose()
    End Sub

    Private Sub MyDgv_RegionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyDgv.RegionChanged
    End Sub

    Private Sub MyDgv_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles MyDgv.Scroll
    End Sub

End Class
