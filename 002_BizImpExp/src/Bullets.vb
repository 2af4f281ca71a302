Imports System.Drawing.Drawing2D

''' <summary>
''' Renders a small bullet bitmap into Image. Nothing is drawn until Refresh is called, and later
''' property changes show only after the next Refresh.
''' </summary>
Public Class Bullets

    Public Property [Width] As Integer = 14
    Public Property [Height] As Integer = 14
    Public Property [ForeColor] As Color = Color.DimGray
    Public Property [TxtFont] As Font = New Font("Segoe UI", 8, FontStyle.Regular)
    Public Property [Txt] As String = ""
    Public Property [BackColor] As Color = Color.Transparent
    Public Property [SymbolColor] As Color = Color.Transparent
    Public Property [BackColorTop] As Color = Color.Transparent
    Public Property [BackColorBottom] As Color = Color.Transparent
    Public Property [BorderColor] As Color = Color.DimGray
    Public Property [BorderThickness] As Integer = 1
    Public Property [BorderMargin] As Integer = 1
    Public Property [CornerRounding] As Integer = 0
    Public Property [RotateFlip] As RotateFlipType = RotateFlipType.RotateNoneFlipNone
    Public Property [Style3D] As Boolean = False
    Public Property [SwitchLikeStyle] As Boolean = False
    Public Property [SymbolLocation] As SwitchSymbolPosEnum
    Public Image As Image

    Public Enum SwitchSymbolPosEnum
        Up
        Down
    End Enum

    Sub New()

    End Sub
    Sub New(Width As Integer, Height As Integer, BackColor As Color, BorderColor As Color, CornerRounding As Integer)
        Me.Width = Width
        Me.Height = Height
        Me.BackColor = BackColor
        Me.BorderColor = BorderColor
        Me.CornerRounding = CornerRounding
    End Sub

    Sub New(Width As Integer _
            , Height As Integer _
            , ForeColor As Color _
            , SymbolColor As Color _
            , BackColor As Color _
            , BorderColor As Color _
            , Txt As String _
            , TxtFont As Font _
            , BorderThickness As Integer _
            , BorderMargin As Integer _
            , CornerRounding As Integer _
            , RotateFlip As RotateFlipType _
            , Style3D As Boolean _
            , SymbolLocation As SwitchSymbolPosEnum)

        Me.Width = Width
        Me.Height = Height
        Me.ForeColor = ForeColor
        Me.SymbolColor = SymbolColor
        Me.BackColor = BackColor
        Me.BorderColor = BorderColor
        Me.Txt = Txt
        Me.TxtFont = TxtFont
        Me.BorderThickness = BorderThickness
        Me.BorderMargin = BorderMargin
        Me.CornerRounding = CornerRounding
        Me.RotateFlip = RotateFlip
        Me.Style3D = Style3D
        Me.SymbolLocation = SymbolLocation
    End Sub

    Public Sub Refresh()
        Dim bmp As New Bitmap(Width, Height)
        Dim g As Graphics = Graphics.FromImage(bmp)
        Dim format As StringFormat = New StringFormat()
        Dim points() As Point = New Point(8) {}
        ' Inner width of the switch bar. With Width 14, BorderMargin 1 and BorderThickness 1 it is
        ' 14 - 2*(1+1) = 10.
        Dim WC As Integer = Width - 2 * (BorderMargin + BorderThickness)
        Dim WS As Integer = 5
        Dim HS As Integer
        If SymbolLocation = SwitchSymbolPosEnum.Up Then
            HS = 2
        Else
            ' Measures the bar's offset from the bottom edge. With Height 14, margin 1 and
            ' thickness 1, HS is 14-5-1-1-4 = 3, so the bar starts at Y 1+1+3 = 5. With Up it
            ' starts at Y 4.
            HS = Height - WS - BorderThickness - BorderMargin - 4
        End If
        ' Outer body inset by BorderMargin on every side, so 14x14 with margin 1 gives
        ' (1,1,12,12).
        Dim RectC As New Rectangle(BorderMargin, BorderMargin, Width - 2 * BorderMargin, Height - 2 * BorderMargin)
        Dim rectS = New Rectangle(BorderMargin + BorderThickness + 1, BorderMargin + BorderThickness + HS, WC, WS)
        Dim penBorder As New Pen(BorderColor, BorderThickness)
        Dim brushBackC As Brush = New SolidBrush(BackColor)
        Dim brushFrontS As Brush = New SolidBrush(SymbolColor)

        g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality

        If CornerRounding = 0 Then

            ' The 3D gradient uses BackColorTop and BackColorBottom, not BackColor. No constructor
            ' sets them, so they stay Transparent unless assigned directly.
            If Style3D = True Then
                ' 3D Style
                Using brush As New LinearGradientBrush(RectC, BackColorTop, BackColorBottom, LinearGradientMode.Vertical)
                    g.FillRectangle(brush, RectC)
                End Using
            Else
                ' FLAT
                g.FillRectangle(brushBackC, RectC)
            End If
            g.DrawRectangle(penBorder, RectC)

        Else
            ' Corners are cut diagonally by CornerRounding pixels rather than drawn as arcs. The
            ' eight points trace that outline.
            points(0) = New Point(RectC.X + 1, RectC.Height - CornerRounding - 1)
            points(1) = New Point(RectC.X + 1, RectC.Y + CornerRounding)
            points(2) = New Point(RectC.X + CornerRounding + 1, RectC.Y)
            points(3) = New Point(RectC.Width - CornerRounding - 1, RectC.Y)
            points(4) = New Point(RectC.Width - 1, RectC.Y + CornerRounding)
            points(5) = New Point(RectC.Width - 1, RectC.Y + RectC.Height - CornerRounding - 1)
            points(6) = New Point(RectC.Width - CornerRounding - 1, RectC.Y + RectC.Height - 1)
            points(7) = New Point(RectC.X + CornerRounding + 1, RectC.Y + RectC.Height - 1)
            ' Repeats the first point because DrawLines only joins consecutive points and would
            ' otherwise leave the outline open.
            points(8) = points(0)

            If Style3D = True Then
                ' 3D Style
                Using brush As New LinearGradientBrush(RectC, BackColorTop, BackColorBottom, LinearGradientMode.Vertical)
                    g.FillPolygon(brush, points)
                End Using
            Else
                ' FLAT
                Using brushBackC : g.FillPolygon(brushBackC, points) : End Using
            End If
            g.DrawLines(penBorder, points)
        End If

        ' BULLET TEXT ----
        '---------------------
        If Txt <> "" Then
            format.Alignment = StringAlignment.Center
            format.LineAlignment = StringAlignment.Center
            ' Text is centred in the whole bitmap shifted by 1 pixel. It is drawn before the
            ' switch bar, so the bar paints over any text it overlaps.
            g.DrawString(Txt, TxtFont, New SolidBrush(ForeColor), New Rectangle(1, 1, Width, Height), format)
        End If
        '---------------------

        ' BULLET SWITCH (a small rectangle) ----
        '-------------------------------------------
        If SymbolColor <> Color.Transparent Then

            ' Reuses the same nine-point array as the body outline, now tracing the bar at rectS.
            points(0) = New Point(rectS.X + 1, rectS.Y + rectS.Height - 0 - 1)
            points(1) = New Point(rectS.X + 1, rectS.Y + 0)
            points(2) = New Point(rectS.X + 0 + 1, rectS.Y)
            points(3) = New Point(rectS.Width - 0 - 1, rectS.Y)
            points(4) = New Point(rectS.Width - 1, rectS.Y + 0)
            points(5) = New Point(rectS.Width - 1, rectS.Y + rectS.Height - 0 - 1)
            points(6) = New Point(rectS.Width - 0 - 1, rectS.Y + rectS.Height - 1)
            points(7) = New Point(rectS.X + 0 + 1, rectS.Y + rectS.Height - 1)
            points(8) = points(0)

        End If

        ' Runs even when SymbolColor is Transparent. In that case it fills and outlines whatever
        ' the array still holds: the cut-corner outline, or nine points at the origin when
        ' CornerRounding is 0.
        Using brushFrontS : g.FillPolygon(brushFrontS, points) : End Using

        g.DrawLines(penBorder, points)

        ' Rotate when necessary
        bmp.RotateFlip(RotateFlip)
        ' RotateFlip acts on the finished bitmap, text included. A 90 or 270 degree rotation swaps
        ' the image's width and height.
        g.Dispose()
        penBorder.Dispose()
        brushBackC.Dispose()

        Me.Image = bmp
    End Sub

End Class

