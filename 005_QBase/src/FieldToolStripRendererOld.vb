' Paints field tool strips flat, with a filled background and one thin separator line near the
' bottom. Rounded edges are turned off and no border is drawn.
Imports System.Drawing.Drawing2D

Public Class FieldToolStripRendererOld
    Inherits ToolStripProfessionalRenderer

    Public TabRounding As Integer = 0
    Public HighLightThickness As Integer = 3
    Public FullyTabbed As Boolean = False

    Public FieldSeparatorColor As Color = Color.Gainsboro
    Public FieldBackColor As Color = Color.White

    Private TabOutlineEraserPen As New Pen(Color.White, CSng(2))

    Public ActiveTab As ToolStripButton

    Private ActiveTabBoundsLeft As Integer
    Private ActiveTabBoundsRight As Integer

    Public Sub New()
        Me.RoundedEdges = False
    End Sub

    Protected Overrides Overloads Sub OnRenderToolStripBackground(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
        Dim RectPen As New Pen(Me.FieldSeparatorColor, 1)

        With e.Graphics
            Dim FillBrush As New SolidBrush(Me.FieldBackColor)

            ' The fill leaves out the bottom two pixels. For a strip 25 pixels high, rows 0 to 22
            ' are filled, the separator goes on row 23 and row 24 is left as it is.
            Dim BaseRect = New Rectangle(0, 0, e.AffectedBounds.Width, e.AffectedBounds.Height - 2)

            Try
                .FillRectangle(FillBrush, BaseRect)
            Finally
                FillBrush.Dispose()
            End Try

            Dim Border(1) As Point
            Border(0) = New Point(BaseRect.X, BaseRect.Height)
            Border(1) = New Point(BaseRect.Width, BaseRect.Height)
            .DrawLines(RectPen, Border)
            RectPen.Dispose()
        End With
    End Sub

    ''' <summary>
    ''' Left empty so that the professional renderer's own border is not drawn.
    ''' </summary>
    Protected Overrides Overloads Sub OnRenderToolStripBorder(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
    End Sub
End Class
