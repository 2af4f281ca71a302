' Draws a flat, tab-style look for a ToolStrip by overriding the professional renderer's
' background, check and border hooks. An item's numeric Tag picks its shape: 1 or 2 gives a tab
' with an open-bottomed outline, and any other value gives a closed button with cut corners. Each
' background pass rebuilds the shared outline pen from OutlineColor. Button painting records the
' checked tab and its left and right edges in strip coordinates. RedrawTabOutline uses those saved
' edges to draw the strip's bottom rule with a gap under that tab, so the gap follows whatever
' edges tab painting last recorded.
Imports System.Drawing.Drawing2D

Public Class RibbonMenuStripRenderer
    Inherits ToolStripProfessionalRenderer

    ''' <summary>
    ''' Corner cut in pixels used by every shape; 0 gives square corners, and a value of n moves
    ''' each corner point n pixels along both edges it joins.
    ''' </summary>
    Public TabRounding As Integer = 0
    ''' <summary>
    ''' Height in pixels of the top highlight band on a checked or hovered tab, measured down from
    ''' the tab's top edge.
    ''' </summary>
    Public HighLightThickness As Integer = 3
    Public FullyTabbed As Boolean = False
    Public OutlineColor As Color
    Public TabTransForeColor As Color
    Public TabSelBackColor As Color
    Public TabCheckedForeColor As Color
    Public TabSelForeColor As Color
    Public BtnCheckedBackColor As Color
    Public BtnSelBackColor As Color
    Public BtnTransForeColor As Color
    Public TabCheckedBackColor As Color
    Public BackColor As Color

    Private TabOutlinePen As Pen
    ''' <summary>
    ''' White pen of width 2 used to wipe the strip's bottom rule; drawing it under the checked tab
    ''' opens that tab into the area below.
    ''' </summary>
    Private TabOutlineEraserPen As New Pen(Drawing.Color.White, 2)

    ''' <summary>
    ''' Last checked tab seen by button painting; RedrawTabOutline treats it as absent when it is
    ''' Nothing, hidden or no longer checked.
    ''' </summary>
    Public ActiveTab As ToolStripButton

    ''' <summary>
    ''' Edges of ActiveTab in ToolStrip coordinates, taken from Item.Bounds rather than the
    ''' item-relative rectangle, and reset to 0 when no tab is active.
    ''' </summary>
    Private ActiveTabBoundsLeft As Integer
    Private ActiveTabBoundsRight As Integer

    Public Sub New()
        ' Turns off the base renderer's rounded strip corners so the strip's edges stay square
        ' under the custom outline.
        RoundedEdges = False
    End Sub

    Protected Overrides Sub OnRenderButtonBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)

        ' A fresh pen on each paint picks up any change to OutlineColor; the previous pen is
        ' disposed first so pens do not pile up.
        If TabOutlinePen IsNot Nothing Then TabOutlinePen.Dispose()
        TabOutlinePen = New Pen(OutlineColor, 1)

        Dim g As Graphics = e.Graphics
        g.SmoothingMode = SmoothingMode.HighQuality

        Dim Btn As ToolStripButton = CType(e.Item, ToolStripButton)
        Dim Rounding As Integer = TabRounding
        Dim B As New Rectangle(Point.Empty, e.Item.Size)
        Dim SizeOfTS As New Rectangle(Point.Empty, e.ToolStrip.Size)
        Dim bg1 As Drawing.Color
        Dim bg2 As Drawing.Color
        Dim TopHighlightColor As Drawing.Color
        Dim ButtonType As Integer
        ' Tag decides the shape: 1 or 2 is a tab, and any other value, including a missing or
        ' non-numeric Tag, becomes -1 and takes the button shape.
        If Microsoft.VisualBasic.IsNumeric(Btn.Tag) Then
            ButtonType = Btn.Tag
        Else
            ButtonType = -1
        End If
        If ButtonType = 1 OrElse ButtonType = 2 Then
            ' Recording the checked tab here lets RedrawTabOutline leave a gap in the bottom rule
            ' under it.
            If Btn.Checked Then
                ActiveTab = Btn
                ActiveTabBoundsLeft = e.Item.Bounds.Left
                ActiveTabBoundsRight = e.Item.Bounds.Right
            End If
            ' Type 1 tabs also set their fore colour by state; type 2 tabs keep theirs. A hovered
            ' tab uses its hover back colour as the highlight colour, so no separate band shows,
            ' while a pressed or checked tab takes the theme highlight from My.Settings.
            If ButtonType = 1 Then
                If Btn.Pressed OrElse Btn.Checked Then
                    ' ComepletelyCompletedCheckedTab
                    bg1 = TabCheckedBackColor
                    bg2 = TabCheckedBackColor
                    TopHighlightColor = My.Settings.ThemeSelHighlightColor
                    Btn.ForeColor = TabCheckedForeColor
                ElseIf Btn.Selected Then
                    ' Hovering tab
                    bg1 = TabSelBackColor
                    bg2 = TabSelBackColor
                    TopHighlightColor = TabSelBackColor
                    Btn.ForeColor = TabSelForeColor
                Else
                    'Normal UnSelected tab
                    If FullyTabbed Then
                        Btn.ForeColor = TabTransForeColor
                    Else
                        Btn.ForeColor = TabTransForeColor
                    End If
                End If
            ElseIf ButtonType = 2 Then
                If Btn.Pressed OrElse Btn.Checked Then
                    ' ComepletelyCompletedCheckedTab
                    bg1 = TabCheckedBackColor
                    bg2 = TabCheckedBackColor
                    TopHighlightColor = My.Settings.ThemeSelHighlightColor
                ElseIf Btn.Selected Then
                    ' Hovering tab
                    bg1 = TabSelBackColor
                    bg2 = TabSelBackColor
                    TopHighlightColor = TabSelBackColor
                End If
            End If
            ' Open-bottomed tab shape: with B at 60x24 and Rounding 3 the points are
            ' (0,24),(0,3),(3,0),(56,0),(59,3),(59,24). The outline runs up, across the top with
            ' cut corners and back down, never along the bottom.
            Dim Pts3(5) As Point
            Pts3(0) = New Point(B.X, B.Height) '1
            Pts3(1) = New Point(B.X, B.Y + Rounding) '2
            Pts3(2) = New Point(B.X + Rounding, B.Y) '3
            Pts3(3) = New Point(B.Width - Rounding - 1, B.Y) '4
            Pts3(4) = New Point(B.Width - 1, B.Y + Rounding) '5
            Pts3(5) = New Point(B.Width - 1, B.Height) '6
            Using myBrush = New LinearGradientBrush(B, bg1, bg2, LinearGradientMode.Vertical)
                g.FillPolygon(myBrush, Pts3)
            End Using

            ' Same top edge, but the sides stop at HighLightThickness, giving a band across the
            ' tab top; with Rounding 0 and thickness 3 it covers rows 0 to 3 across the full
            ' width.
            Pts3 = New Point(5) {}
            Pts3(0) = New Point(B.X, HighLightThickness) '1
            Pts3(1) = New Point(B.X, B.Y + Rounding) '2
            Pts3(2) = New Point(B.X + Rounding, B.Y) '3
            Pts3(3) = New Point(B.Width - Rounding - 1, B.Y) '4
            Pts3(4) = New Point(B.Width - 1, B.Y + Rounding) '5
            Pts3(5) = New Point(B.Width - 1, HighLightThickness) '6
            Using myBrush = New LinearGradientBrush(B, TopHighlightColor, TopHighlightColor, LinearGradientMode.Vertical)
                g.FillPolygon(myBrush, Pts3)
            End Using

            Pts3 = New Point(5) {}
            Pts3(0) = New Point(B.X, B.Height) '1
            Pts3(1) = New Point(B.X, B.Y + Rounding) '2
            Pts3(2) = New Point(B.X + Rounding, B.Y) '3
            Pts3(3) = New Point(B.Width - Rounding - 1, B.Y) '4
            Pts3(4) = New Point(B.Width - 1, B.Y + Rounding) '5
            Pts3(5) = New Point(B.Width - 1, B.Height) '6
            ' Plain type 1 tabs get no outline, while type 2 tabs are outlined in every state.
            If Btn.Pressed OrElse Btn.Checked OrElse Btn.Selected OrElse ButtonType = 2 Then
                g.DrawLines(TabOutlinePen, Pts3)
            End If

            ' Shapes here use item-relative coordinates (B starts at 0,0), so the strip-wide
            ' bottom rule is redrawn on a Graphics made from the ToolStrip itself, using the tab
            ' bounds just recorded.
            Using tsg As Graphics = e.ToolStrip.CreateGraphics
                Me.RedrawTabOutline(e.ToolStrip, tsg)
            End Using
        Else
            ' Closed button shape inset one pixel on the left, with all four corners cut by
            ' Rounding; Pts(8) repeats Pts(0) so DrawLines closes the loop. For a 40x22 item and
            ' Rounding 2 the points are (1,19),(1,2),(3,0),(37,0),(39,2),(39,19),(37,21),(3,21).
            Dim Pts(8) As Point
            Pts(0) = New Point(B.X + 1, B.Height - Rounding - 1) '1
            Pts(1) = New Point(B.X + 1, B.Y + Rounding) '2
            Pts(2) = New Point(B.X + Rounding + 1, B.Y) '3
            Pts(3) = New Point(B.Width - Rounding - 1, B.Y) '4
            Pts(4) = New Point(B.Width - 1, B.Y + Rounding) '5
            Pts(5) = New Point(B.Width - 1, B.Height - Rounding - 1) ' 6
            Pts(6) = New Point(B.Width - Rounding - 1, B.Height - 1) '7
            Pts(7) = New Point(B.X + Rounding + 1, B.Height - 1) '8
            Pts(8) = Pts(0)

            ' Hovered buttons take the checked colour if checked and the hover colour otherwise;
            ' unhovered ones are filled only when pressed or checked, else transparent. Every
            ' branch sets the same fore colour.
            If Btn.Selected AndAlso Btn.Checked Then
                bg1 = BtnCheckedBackColor
                bg2 = BtnCheckedBackColor
                Btn.ForeColor = TabTransForeColor
            ElseIf Btn.Selected AndAlso Not Btn.Checked Then
                bg1 = BtnSelBackColor
                bg2 = BtnSelBackColor
                Btn.ForeColor = TabTransForeColor
            Else
                If Btn.Pressed OrElse Btn.Checked Then
                    bg1 = BtnCheckedBackColor
                    bg2 = BtnCheckedBackColor
                    Btn.ForeColor = TabTransForeColor
                Else
                    bg1 = Drawing.Color.Transparent
                    bg2 = Drawing.Color.Transparent
                    Btn.ForeColor = TabTransForeColor
                End If
            End If
            Using myBrush = New LinearGradientBrush(B, bg1, bg2, LinearGradientMode.Vertical)
                g.FillPolygon(myBrush, Pts)
            End Using
            ' Outline only in an active state, so idle buttons show just the strip background.
            If Btn.Pressed OrElse Btn.Checked OrElse Btn.Selected Then g.DrawLines(TabOutlinePen, Pts)
        End If

    End Sub
    Protected Overrides Sub OnRenderDropDownButtonBackground(ByVal e As ToolStripItemRenderEventArgs)

        If TabOutlinePen IsNot Nothing Then TabOutlinePen.Dispose()
        TabOutlinePen = New Pen(OutlineColor, 1)

        Dim g As Graphics = e.Graphics
        Dim Btn As ToolStripDropDownButton = CType(e.Item, ToolStripDropDownButton)
        Dim Rounding As Integer = TabRounding
        Dim B As New Rectangle(Point.Empty, e.Item.Size)
        Dim bg1 As Drawing.Color
        Dim bg2 As Drawing.Color
        Dim ButtonType As Integer
        If Microsoft.VisualBasic.IsNumeric(Btn.Tag) Then
            ButtonType = Btn.Tag
        Else
            ButtonType = -1
        End If
        ' Drop-downs tagged 1 take the open-bottomed tab shape and are outlined in every state;
        ' other drop-downs use the closed button shape, outlined only when pressed or hovered. No
        ' checked state is read here.
        If ButtonType = 1 Then
            Dim Pts3(5) As Point
            Pts3(0) = New Point(B.X, B.Height) '1
            Pts3(1) = New Point(B.X, B.Y + Rounding) '2
            Pts3(2) = New Point(B.X + Rounding, B.Y) '3
            Pts3(3) = New Point(B.Width - Rounding - 1, B.Y) '4
            Pts3(4) = New Point(B.Width - 1, B.Y + Rounding) '5
            Pts3(5) = New Point(B.Width - 1, B.Height) '6

            If Btn.Pressed Then
                bg1 = BtnCheckedBackColor
                bg2 = BtnCheckedBackColor
                Btn.ForeColor = BtnTransForeColor
            ElseIf Btn.Selected Then
                bg1 = BtnSelBackColor
                bg2 = BtnSelBackColor
                Btn.ForeColor = BtnTransForeColor
            Else
                bg1 = Drawing.Color.Transparent
                bg2 = Drawing.Color.Transparent
                Btn.ForeColor = BtnTransForeColor
            End If
            Using myBrush = New LinearGradientBrush(B, bg1, bg2, LinearGradientMode.Vertical)
                g.FillPolygon(myBrush, Pts3)
            End Using
            g.DrawLines(TabOutlinePen, Pts3)
        Else
            Dim Pts(8) As Point
            Pts(0) = New Point(B.X + 1, B.Height - Rounding - 1) '1
            Pts(1) = New Point(B.X + 1, B.Y + Rounding) '2
            Pts(2) = New Point(B.X + Rounding + 1, B.Y) '3
            Pts(3) = New Point(B.Width - Rounding - 1, B.Y) '4
            Pts(4) = New Point(B.Width - 1, B.Y + Rounding) '5
            Pts(5) = New Point(B.Width - 1, B.Height - Rounding - 1) ' 6
            Pts(6) = New Point(B.Width - Rounding - 1, B.Height - 1) '7
            Pts(7) = New Point(B.X + Rounding + 1, B.Height - 1) '8
            Pts(8) = Pts(0)

            If Btn.Pressed Then
                bg1 = BtnCheckedBackColor
                bg2 = BtnCheckedBackColor
                Btn.ForeColor = BtnTransForeColor
            ElseIf Btn.Selected Then
                bg1 = BtnSelBackColor
                bg2 = BtnSelBackColor
                Btn.ForeColor = BtnTransForeColor
            Else
                bg1 = Drawing.Color.Transparent
                bg2 = Drawing.Color.Transparent
                Btn.ForeColor = BtnTransForeColor
            End If
            Using myBrush = New LinearGradientBrush(B, bg1, bg2, LinearGradientMode.Vertical)
                g.FillPolygon(myBrush, Pts)
            End Using
            If Btn.Pressed OrElse Btn.Selected Then g.DrawLines(TabOutlinePen, Pts)
        End If
    End Sub
    ''' <summary>
    ''' Menu items use the closed shape, also inset one pixel from the top, with y starting at 1
    ''' instead of 0, and are filled by pressed, hovered or idle state.
    ''' </summary>
    Protected Overrides Sub OnRenderMenuItemBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)

        If TabOutlinePen IsNot Nothing Then TabOutlinePen.Dispose()
        TabOutlinePen = New Pen(OutlineColor, 1)

        Dim g As Graphics = e.Graphics
        Dim DropDownItem As ToolStripMenuItem = CType(e.Item, ToolStripMenuItem)
        Dim Rounding As Integer = TabRounding
        Dim B As New Rectangle(Point.Empty, e.Item.Size)
        Dim Pts(8) As Point
        Pts(0) = New Point(B.X + 1, B.Height - Rounding - 1) '1
        Pts(1) = New Point(B.X + 1, B.Y + Rounding + 1) '2
        Pts(2) = New Point(B.X + Rounding + 1, B.Y + 1) '3
        Pts(3) = New Point(B.Width - Rounding - 1, B.Y + 1) '4
        Pts(4) = New Point(B.Width - 1, B.Y + Rounding + 1) '5
        Pts(5) = New Point(B.Width - 1, B.Height - Rounding - 1) ' 6
        Pts(6) = New Point(B.Width - Rounding - 1, B.Height - 1) '7
        Pts(7) = New Point(B.X + Rounding + 1, B.Height - 1) '8
        Pts(8) = Pts(0)

        Dim bg1 As Drawing.Color
        Dim bg2 As Drawing.Color
        If DropDownItem.Pressed Then
            bg1 = BtnCheckedBackColor
            bg2 = BtnCheckedBackColor
            DropDownItem.ForeColor = BtnTransForeColor
        ElseIf DropDownItem.Selected Then
            bg1 = BtnSelBackColor
            bg2 = BtnSelBackColor
            DropDownItem.ForeColor = BtnTransForeColor
        Else
            bg1 = Drawing.Color.Transparent
            bg2 = Drawing.Color.Transparent
            DropDownItem.ForeColor = BtnTransForeColor
        End If
        Using myBrush = New LinearGradientBrush(B, bg1, bg2, LinearGradientMode.Vertical)
            g.FillPolygon(myBrush, Pts)
        End Using
        If DropDownItem.Pressed OrElse DropDownItem.Selected Then g.DrawLines(TabOutlinePen, Pts)

    End Sub
    ''' <summary>
    ''' Draws a square box at the item's left whose side is the item height minus 6, then the check
    ''' image over it at (2,3). For a 22-pixel-high item and Rounding 0 the box runs from (3,3) to
    ''' (19,19); the x positions use B.Height, so the box does not depend on the item's width.
    ''' </summary>
    Protected Overrides Sub OnRenderItemCheck(ByVal e As ToolStripItemImageRenderEventArgs)
        Dim CheckPen As New Pen(Color.NavajoWhite)
        Dim g As Graphics = e.Graphics
        Dim Rounding As Integer = TabRounding
        Dim B As New Rectangle(Point.Empty, e.Item.Size)
        Dim Pts4(8) As Point
        Pts4(0) = New Point(B.X + 3, B.Height - Rounding - 3) '1
        Pts4(1) = New Point(B.X + 3, B.Y + Rounding + 3) '2
        Pts4(2) = New Point(B.X + Rounding + 3, B.Y + 3) '3
        Pts4(3) = New Point(B.X + B.Height - Rounding - 3, B.Y + 3) '4
        Pts4(4) = New Point(B.X + B.Height - 3, B.Y + Rounding + 3) '5
        Pts4(5) = New Point(B.X + B.Height - 3, B.Height - Rounding - 3) '6
        Pts4(6) = New Point(B.X + B.Height - Rounding - 3, B.Height - 3) '7
        Pts4(7) = New Point(B.X + Rounding + 3, B.Height - 3) '8
        Pts4(8) = Pts4(0)
        Using myBrush = New LinearGradientBrush(B, Color.PapayaWhip, Color.PapayaWhip, LinearGradientMode.Vertical)
            g.FillPolygon(myBrush, Pts4)
        End Using
        g.DrawLines(CheckPen, Pts4)
        CheckPen.Dispose()

        g.DrawImage(e.Image, New Point(2, 3))

    End Sub
    ''' <summary>
    ''' Fills the strip with BackColor over the affected area's size starting at the origin, then
    ''' draws the bottom rule on top so the fill does not hide it.
    ''' </summary>
    Protected Overrides Sub OnRenderToolStripBackground(ByVal e As ToolStripRenderEventArgs)
        Dim g As Graphics = e.Graphics
        Dim BSolidBrush As New SolidBrush(BackColor)
        Dim B As New Rectangle(0, 0, e.AffectedBounds.Width, e.AffectedBounds.Height)
        Using BSolidBrush
            g.FillRectangle(BSolidBrush, B)
        End Using
        Me.RedrawTabOutline(e.ToolStrip, e.Graphics)
    End Sub
    ''' <summary>
    ''' The border hook only redraws the tab rule; no base border is drawn.
    ''' </summary>
    Protected Overrides Sub OnRenderToolStripBorder(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
        RedrawTabOutline(e.ToolStrip, e.Graphics)
    End Sub
    ''' <summary>
    ''' Draws the strip's bottom rule on its last pixel row, Height - 1.
    ''' </summary>
    Private Sub RedrawTabOutline(ByVal ts As ToolStrip, ByVal g As Graphics)

        If TabOutlinePen IsNot Nothing Then TabOutlinePen.Dispose()
        TabOutlinePen = New Pen(OutlineColor, 1)

        Dim SizeOfTS As New Rectangle(Point.Empty, ts.Size)
        ' With no active tab, the row is wiped with the eraser pen and a full-width rule is
        ' redrawn, clearing any gap left by a tab that was checked earlier.
        If ActiveTab Is Nothing OrElse Not ActiveTab.Visible OrElse Not ActiveTab.Checked Then
            ActiveTabBoundsLeft = 0
            ActiveTabBoundsRight = 0
            Dim Pts5(1) As Point
            Pts5(0) = New Point(0, SizeOfTS.Height - 1)
            Pts5(1) = New Point(SizeOfTS.Width, SizeOfTS.Height - 1)
            g.DrawLines(TabOutlineEraserPen, Pts5)
            g.DrawLines(TabOutlinePen, Pts5)
        Else
            ' When the active tab is MainWindow.tsbtnFile nothing is drawn here. For other tabs,
            ' with left 50, right 110 and a 30-pixel strip, the rule runs from (0,29) to (50,29)
            ' and up to (50,28), is erased from x 51 to 109, then rises at x 109 and runs on to
            ' the strip's right edge, joining the tab's sides to the rule.
            If ActiveTab IsNot MainWindow.tsbtnFile Then
                Dim Pts5(2) As Point
                Pts5(0) = New Point(0, SizeOfTS.Height - 1)
                Pts5(1) = New Point(ActiveTabBoundsLeft, SizeOfTS.Height - 1)
                Pts5(2) = New Point(ActiveTabBoundsLeft, SizeOfTS.Height - 1 - 1)
                g.DrawLines(TabOutlinePen, Pts5)

                Pts5 = New Point(1) {}
                Pts5(0) = New Point(ActiveTabBoundsLeft + 1, SizeOfTS.Height - 1)
                Pts5(1) = New Point(ActiveTabBoundsRight - 1, SizeOfTS.Height - 1)
                g.DrawLines(TabOutlineEraserPen, Pts5)

                Pts5 = New Point(2) {}
                Pts5(0) = New Point(ActiveTabBoundsRight - 1, SizeOfTS.Height - 1 - 1)
                Pts5(1) = New Point(ActiveTabBoundsRight - 1, SizeOfTS.Height - 1)
                Pts5(2) = New Point(SizeOfTS.Width, SizeOfTS.Height - 1)
                g.DrawLines(TabOutlinePen, Pts5)
            End If

        End If
    End Sub

End Class
