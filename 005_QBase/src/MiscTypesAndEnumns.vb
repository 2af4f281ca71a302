Imports System.Drawing.Drawing2D

''' <summary>
''' Renders a small bullet bitmap into Image. Nothing is drawn until Refresh is called, and later
''' property changes show only after the next Refresh.
''' </summary>
Friend Class ColorBullet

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

Public Class TreeViewExt
    Inherits TreeView

    Public Property [TreeStyle] As TreeStyleEnum

    ''' <summary>
    ''' Custom painting happens before the base call raises DrawNode, so external DrawNode handlers
    ''' draw on top of it.
    ''' </summary>
    Protected Overrides Sub OnDrawNode(ByVal e As System.Windows.Forms.DrawTreeNodeEventArgs)
        CustomDrawNode(e)
        MyBase.OnDrawNode(e)
    End Sub

    Private Sub CustomDrawNode(ByVal e As System.Windows.Forms.DrawTreeNodeEventArgs)

        ' For IconsOnly, neither custom painting nor DrawDefault is set here.
        If TreeStyle <> TreeStyleEnum.IconsOnly Then

            Dim oRectDt As Rectangle = e.Node.Bounds
            Dim oRectTT As Rectangle = New Rectangle(oRectDt.Location.X, oRectDt.Location.Y, oRectDt.Width, oRectDt.Height)
            ' Highlight stripe 3 pixels tall ending 1 pixel above the node's bottom. For a node 16
            ' high it covers Y+12 to Y+14.
            Dim oRectBR As Rectangle = New Rectangle(oRectDt.Location.X, oRectDt.Location.Y + oRectDt.Height - 4, oRectDt.Width + 0, 3)
            ' Widened by 32 pixels and raised 1 pixel compared with the node bounds.
            Dim oRectTx As Rectangle = New Rectangle(oRectDt.Location.X, oRectDt.Location.Y - 1, oRectDt.Width + 32, oRectDt.Height)

            If (e.State And TreeNodeStates.Selected) <> 0 Then

                e.Graphics.FillRectangle(New SolidBrush(Color.AliceBlue), oRectTT)
                e.Graphics.FillRectangle(New SolidBrush(My.Settings.ThemeSelHighlightColor), oRectBR)

                ' Text color
                Dim oFont As Font = e.Node.NodeFont
                Dim oColor As Color
                ' Comparing a Color to Nothing tests against Color.Empty. A node with no colour of
                ' its own uses the tree's ForeColor.
                If e.Node.ForeColor = Nothing Then
                    oColor = ForeColor
                Else
                    oColor = e.Node.ForeColor
                End If
                If oFont Is Nothing Then oFont = Font
                Dim oBrush As SolidBrush = New SolidBrush(oColor)
                e.Graphics.DrawString(e.Node.Text, oFont, oBrush, oRectTx)
                ' Returning skips DrawDefault, so the system does not draw the selected node over
                ' this painting.
                Return
            End If

            ' Unselected nodes are left to the system's default drawing.
            e.DrawDefault = True
        End If

    End Sub

    Private Sub MyTreeXXX_DrawNode(ByVal sender As Object, _
       ByVal e As System.Windows.Forms.DrawTreeNodeEventArgs)

        Dim nodeRect As Rectangle = e.Node.Bounds
        Dim itemRect As Rectangle = New Rectangle(0, _
            nodeRect.Location.Y + 0, _
            Me.Width, nodeRect.Height)
        Dim itemMarkerRect As Rectangle = New Rectangle(0, _
                nodeRect.Location.Y + 0, 4, nodeRect.Height)
        Dim lineRect As Rectangle = New Rectangle(0, _
            nodeRect.Location.Y, Me.Width, 1)

        ' Draw the background and node text.

        If (e.State And TreeNodeStates.Selected) <> 0 Then
            e.Graphics.FillRectangle(Brushes.AliceBlue, itemRect)
            e.Graphics.FillRectangle(Brushes.OrangeRed, itemMarkerRect)
        ElseIf e.Node.Level = 0 Then
            e.Graphics.FillRectangle(Brushes.White, itemRect)
        Else
            e.Graphics.FillRectangle(Brushes.White, itemRect)
        End If

        ' Draw expand/collapse icons.
        Dim ptImage As Point = New Point(nodeRect.Location.X - 16, nodeRect.Location.Y + 2)
        Dim img As Image = Nothing

        ' Draw expand/collapse icon
        If e.Node.Nodes.Count > 0 Then

            If e.Node.IsExpanded Then
                img = ImageList.Images.Item("Expanded")
            Else
                img = ImageList.Images.Item("Collapsed")
            End If

        End If

        If img IsNot Nothing Then
            Dim g As Graphics = Graphics.FromImage(img)
            g.GetHdc()
            g.ReleaseHdc()
            e.Graphics.DrawImage(img, ptImage)
        End If

        ' Draw folder/list icon
        Dim ptImage2 As Point = New Point(nodeRect.Location.X + 2, nodeRect.Location.Y + 2)
        Dim img2 As Image
        If e.Node.Level = 0 Then
            img2 = ImageList.Images.Item("Folder")
        Else
            img2 = ImageList.Images.Item("List")
        End If

        Dim g2 As Graphics = Graphics.FromImage(img2)
        g2.GetHdc()
        g2.ReleaseHdc()
        e.Graphics.DrawImage(img2, ptImage2)

        ' Draw text.

        Dim nodeFont As Font = e.Node.NodeFont
        If nodeFont Is Nothing Then nodeFont = CType(sender, TreeView).Font

        Dim textBrush As Brush = New SolidBrush(Color.Black)

        If (e.State And TreeNodeStates.Selected) <> 0 Then
            textBrush = New SolidBrush(Color.Red)
            nodeFont = New Font(nodeFont, FontStyle.Bold)
        ElseIf (e.State And TreeNodeStates.Hot) <> 0 Then
            textBrush = New SolidBrush(Color.LightBlue)
        End If

        Dim textRect As Rectangle = New Rectangle(nodeRect.Location.X + 8, nodeRect.Location.Y + 1, nodeRect.Width, nodeRect.Height)
        ' After the 8-pixel shift, the extra 40 pixels and Inflate by -12, the text box starts 20
        ' pixels right of the node and is 16 pixels wider. A node 60 wide gives a box 76 wide.
        textRect.Width = textRect.Width + 40
        e.Graphics.DrawString( _
            e.Node.Text, nodeFont, textBrush, _
            Rectangle.Inflate(textRect, -12, 0))

    End Sub

End Class
