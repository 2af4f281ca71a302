' Paints the backgrounds of a tool strip's buttons, drop-down buttons, menu items and check marks
' as flat chamfered shapes. Their colours come from public colour fields set by the caller and
' from application settings. A button whose numeric Tag is 1 or 2 is drawn as a tab open at the
' bottom, with a coloured strip along its bottom edge when active; other items become a closed
' eight-sided shape. While painting a checked tab, the renderer records it in ActiveTab along with
' its left and right edges, which RedrawTabOutline uses to leave a gap in the strip's bottom line
' under that tab. Each render method also sets the item's ForeColor from its pressed, checked or
' selected state.
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.ToolStrip
Imports System.Windows.Forms.ToolStripItem
Imports System.Windows.Forms


Public Class DetailsMenuStripRenderer
    Inherits ToolStripProfessionalRenderer

    ' 1 = MainTab; 2 = ContextTab
    Public TabRounding As Integer = 0
    ''' <summary>
    ''' Height in pixels of the coloured strip along the bottom of a tab; with 3 and a 24-pixel-high
    ''' tab the strip covers rows 21 to 24.
    ''' </summary>
    Public HighLightThickness As Integer = 3
    ''' <summary>
    ''' Read only in the MainTab branch, when the tab is neither pressed, checked nor selected.
    ''' </summary>
    Public FullyTabbed As Boolean = False

    ''' <summary>
    ''' The owner assigns these colours after construction; until then they are Color.Empty, which
    ''' has zero alpha, so fills that use them paint nothing.
    ''' </summary>
    Public TabTransForeColor As Color
    Public TabSelBackColor As Color
    Public TabCheckedForeColor As Color
    Public TabSelForeColor As Color
    Public BtnCheckedBackColor As Color
    Public BtnSelBackColor As Color
    Public BtnTransForeColor As Color

    ''' <summary>
    ''' Built once in the constructor from ThemeOutlineColor, so a later change to that setting only
    ''' shows in a new renderer.
    ''' </summary>
    Private TabOutlinePen As Pen
    ''' <summary>
    ''' White and two pixels wide, so drawing it over the bottom line covers the one-pixel outline
    ''' beneath.
    ''' </summary>
    Private TabOutlineEraserPen As New Pen(Color.White, 2)

    ''' <summary>
    ''' Set during painting to the most recently painted checked tab-type button.
    ''' </summary>
    Public ActiveTab As ToolStripButton
    ''' <summary>
    ''' Left and right x positions of ActiveTab within the strip, taken from Item.Bounds at the
    ''' moment ActiveTab is set.
    ''' </summary>
    Private ActiveTabBoundsLeft As Integer
    Private ActiveTabBoundsRight As Integer

    Public Sub New()
        TabOutlinePen = New Pen(My.Settings.ThemeOutlineColor, 1)
        ' Turns off the rounded corners that the professional renderer would otherwise give the
        ' strip.
        RoundedEdges = False
    End Sub

    ''' <summary>
    ''' Tab-type buttons get an open tab shape plus a bottom strip, and all other buttons get a
    ''' closed chamfered shape. DirectCast requires the item to be a ToolStripButton and throws
    ''' InvalidCastException for any other type.
    ''' </summary>
    Protected Overrides Sub OnRenderButtonBackground(ByVal e As ToolStripItemRenderEventArgs)
        Dim g As Graphics = e.Graphics
        g.SmoothingMode = SmoothingMode.HighQuality

        Dim Btn As ToolStripButton = DirectCast(e.Item, ToolStripButton)
        Dim ButtonRect As New Rectangle(Point.Empty, e.Item.Size)
        Dim tsbounds As New Rectangle(Point.Empty, e.ToolStrip.Size)
        Dim GradStartColor As Color, GradEndColor As Color, OutlineColor As Color

        Dim MyTabType As Integer

        ' A numeric Tag is converted to Integer; any non-numeric Tag becomes -1 and falls through
        ' to the plain button branch.
        If IsNumeric(Btn.Tag) Then
            MyTabType = Btn.Tag
        Else
            MyTabType = -1
        End If

        If MyTabType = 1 OrElse MyTabType = 2 Then
            ' Capturing the bounds while the checked tab is being painted is what gives
            ' RedrawTabOutline the edges for its gap.
            If Btn.Checked = True Then
                ActiveTab = Btn
                ActiveTabBoundsLeft = e.Item.Bounds.Left
                ActiveTabBoundsRight = e.Item.Bounds.Right
            End If

            If MyTabType = 1 Then
                ' The MainTab body never gets a visible fill, because its gradient colours are
                ' either left as Color.Empty or set to Transparent. Only OutlineColor, used for
                ' the bottom strip, marks the pressed, checked or hovered state; when idle it
                ' stays Empty, so no strip shows.
                If Btn.Pressed = True OrElse Btn.Checked = True Then
                    OutlineColor = My.Settings.ThemeSelHighlightColor
                    Btn.ForeColor = TabTransForeColor
                ElseIf Btn.Selected = True Then
                    OutlineColor = TabSelBackColor
                    Btn.ForeColor = TabTransForeColor
                ElseIf FullyTabbed = True Then
                    GradStartColor = Color.Transparent
                    GradEndColor = Color.Transparent
                    Btn.ForeColor = TabTransForeColor
                Else
                    GradStartColor = Color.Transparent
                    GradEndColor = Color.Transparent
                    Btn.ForeColor = TabTransForeColor
                End If

            ElseIf MyTabType = 2 Then
                ' A checked or pressed ContextTab is filled with its own BackColor and gets a red
                ' bottom strip. A hovered one fades from BackColor at the top to light pink at the
                ' bottom, and an idle one fades to white; in these last two cases OutlineColor
                ' stays Empty.
                If Btn.Pressed = True OrElse Btn.Checked = True Then
                    GradStartColor = Btn.BackColor
                    GradEndColor = Btn.BackColor
                    OutlineColor = Color.Red
                    Btn.ForeColor = TabCheckedForeColor
                ElseIf Btn.Selected = True Then
                    GradStartColor = Btn.BackColor
                    GradEndColor = Color.LightPink
                    Btn.ForeColor = TabSelForeColor
                Else
                    GradStartColor = Btn.BackColor
                    GradEndColor = Color.White
                    Btn.ForeColor = TabTransForeColor
                End If

            End If

            ' MainTab Button
            Dim points1(5) As Point
            ' Open tab shape running from bottom-left, up and across the top, and down to
            ' bottom-right; FillPolygon closes it along the bottom. With width 60, height 24 and
            ' TabRounding 3, the points are (0,24), (0,3), (3,0), (56,0), (59,3), (59,24).
            points1(0) = New Point(ButtonRect.X, ButtonRect.Height)
            points1(1) = New Point(ButtonRect.X, ButtonRect.Y + TabRounding)
            points1(2) = New Point(ButtonRect.X + TabRounding, ButtonRect.Y)
            points1(3) = New Point(ButtonRect.Width - TabRounding - 1, ButtonRect.Y)
            points1(4) = New Point(ButtonRect.Width - 1, ButtonRect.Y + TabRounding)
            points1(5) = New Point(ButtonRect.Width - 1, ButtonRect.Height)

            ' The brush rectangle is the item size, so an item with zero width or height makes the
            ' LinearGradientBrush constructor throw.
            Using GradBrush As New LinearGradientBrush(ButtonRect, GradStartColor, GradEndColor, LinearGradientMode.Vertical)
                g.FillPolygon(GradBrush, points1)
            End Using

            ' Selected Tab Highlight
            Dim points2(4) As Point
            ' Bottom strip of HighLightThickness rows across the full width, filled with
            ' OutlineColor as a single-colour gradient.
            points2(0) = New Point(ButtonRect.X, ButtonRect.Height)
            points2(1) = New Point(ButtonRect.X, ButtonRect.Height - HighLightThickness)
            points2(2) = New Point(ButtonRect.Width - 1, ButtonRect.Height - HighLightThickness)
            points2(3) = New Point(ButtonRect.Width - 1, ButtonRect.Height)
            points2(4) = points2(0)

            Using GradBrush As New LinearGradientBrush(ButtonRect, OutlineColor, OutlineColor, LinearGradientMode.Vertical)
                g.FillPolygon(GradBrush, points2)
            End Using

            ' Outline
            Dim points3(5) As Point
            points3(0) = New Point(ButtonRect.X, ButtonRect.Height)
            points3(1) = New Point(ButtonRect.X, ButtonRect.Y + TabRounding)
            points3(2) = New Point(ButtonRect.X + TabRounding, ButtonRect.Y)
            points3(3) = New Point(ButtonRect.Width - TabRounding - 1, ButtonRect.Y)
            points3(4) = New Point(ButtonRect.Width - 1, ButtonRect.Y + TabRounding)
            points3(5) = New Point(ButtonRect.Width - 1, ButtonRect.Height)

            If Btn.Pressed = False AndAlso Btn.Checked = False AndAlso Btn.Selected = False Then ' to avoid strange highlighting
                Exit Sub
            End If

        Else

            ' Button
            Dim points(8) As Point
            ' Closed eight-point shape with chamfered corners, starting one pixel in from the
            ' left. points(8) repeats points(0) so that DrawLines closes the outline. With
            ' TabRounding 0 it is the rectangle from (1,0) to (width-1,height-1).
            points(0) = New Point(ButtonRect.X + 1, ButtonRect.Height - TabRounding - 1)
            points(1) = New Point(ButtonRect.X + 1, ButtonRect.Y + TabRounding)
            points(2) = New Point(ButtonRect.X + TabRounding + 1, ButtonRect.Y)
            points(3) = New Point(ButtonRect.Width - TabRounding - 1, ButtonRect.Y)
            points(4) = New Point(ButtonRect.Width - 1, ButtonRect.Y + TabRounding)
            points(5) = New Point(ButtonRect.Width - 1, ButtonRect.Height - TabRounding - 1)
            points(6) = New Point(ButtonRect.Width - TabRounding - 1, ButtonRect.Height - 1)
            points(7) = New Point(ButtonRect.X + TabRounding + 1, ButtonRect.Height - 1)
            points(8) = points(0)

            ' The order of these tests matters. A hovered checked button keeps the checked colour,
            ' a hovered unchecked button uses the selection colour, and a pressed or checked
            ' button that is not hovered uses the checked colour; an idle button is transparent.
            If Btn.Selected = True AndAlso Btn.Checked = True Then
                GradStartColor = BtnCheckedBackColor
                GradEndColor = BtnCheckedBackColor
                Btn.ForeColor = TabTransForeColor
            ElseIf Btn.Selected = True AndAlso Btn.Checked = False Then
                GradStartColor = BtnSelBackColor
                GradEndColor = BtnSelBackColor
                Btn.ForeColor = TabTransForeColor
            ElseIf Btn.Pressed = True OrElse Btn.Checked = True Then
                GradStartColor = BtnCheckedBackColor
                GradEndColor = BtnCheckedBackColor
                Btn.ForeColor = TabTransForeColor
            Else
                GradStartColor = Color.Transparent
                GradEndColor = Color.Transparent
                Btn.ForeColor = TabTransForeColor
            End If

            Using GradBrush As New LinearGradientBrush(ButtonRect, GradStartColor, GradEndColor, LinearGradientMode.Vertical)
                g.FillPolygon(GradBrush, points)
            End Using

            ' Draw Outline
            If Btn.Pressed OrElse Btn.Checked OrElse Btn.Selected Then
                ' Idle buttons get no outline, so only the strip background shows behind them.
                g.DrawLines(TabOutlinePen, points)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Drop-down buttons use the same Tag convention, but only Tag 1 gets the open tab shape; Tag 2
    ''' and non-numeric Tags get the closed shape. Only the pressed and hovered states are
    ''' considered, and fills and text use the Btn* colour fields.
    ''' </summary>
    Protected Overrides Sub OnRenderDropDownButtonBackground(ByVal e As ToolStripItemRenderEventArgs)
        Dim g As Graphics = e.Graphics
        Dim Btn As ToolStripDropDownButton = DirectCast(e.Item, ToolStripDropDownButton)
        Dim ButtonRect As New Rectangle(Point.Empty, e.Item.Size)
        Dim GradStartColor As Color, GradEndColor As Color

        Dim MyTabType As Integer

        If IsNumeric(Btn.Tag) Then
            MyTabType = Btn.Tag
        Else
            MyTabType = -1
        End If

        If MyTabType = 1 Then
            ' MainTab Button
            Dim points(5) As Point
            points(0) = New Point(ButtonRect.X, ButtonRect.Height)
            points(1) = New Point(ButtonRect.X, ButtonRect.Y + TabRounding)
            points(2) = New Point(ButtonRect.X + TabRounding, ButtonRect.Y)
            points(3) = New Point(ButtonRect.Width - TabRounding - 1, ButtonRect.Y)
            points(4) = New Point(ButtonRect.Width - 1, ButtonRect.Y + TabRounding)
            points(5) = New Point(ButtonRect.Width - 1, ButtonRect.Height)

            If Btn.Pressed = True Then
                GradStartColor = BtnCheckedBackColor
                GradEndColor = BtnCheckedBackColor
                Btn.ForeColor = BtnTransForeColor
            ElseIf Btn.Selected = True Then
                GradStartColor = BtnSelBackColor
                GradEndColor = BtnSelBackColor
                Btn.ForeColor = BtnTransForeColor
            Else
                GradStartColor = Color.Transparent
                GradEndColor = Color.Transparent
                Btn.ForeColor = BtnTransForeColor
            End If

            ' Unlike the closed shape below, the MainTab drop-down outline is drawn in every
            ' state, tracing the sides and top but not the bottom edge.
            Using GradBrush As New LinearGradientBrush(ButtonRect, GradStartColor, GradEndColor, LinearGradientMode.Vertical)
                g.FillPolygon(GradBrush, points)
            End Using

            ' Draw Outline
            g.DrawLines(TabOutlinePen, points)
        Else

            Dim points(8) As Point
            points(0) = New Point(ButtonRect.X + 1, ButtonRect.Height - TabRounding - 1)
            points(1) = New Point(ButtonRect.X + 1, ButtonRect.Y + TabRounding)
            points(2) = New Point(ButtonRect.X + TabRounding + 1, ButtonRect.Y)
            points(3) = New Point(ButtonRect.Width - TabRounding - 1, ButtonRect.Y)
            points(4) = New Point(ButtonRect.Width - 1, ButtonRect.Y + TabRounding)
            points(5) = New Point(ButtonRect.Width - 1, ButtonRect.Height - TabRounding - 1)
            points(6) = New Point(ButtonRect.Width - TabRounding - 1, ButtonRect.Height - 1)
            points(7) = New Point(ButtonRect.X + TabRounding + 1, ButtonRect.Height - 1)
            points(8) = points(0)

            If Btn.Pressed = True Then
                GradStartColor = BtnCheckedBackColor
                GradEndColor = BtnCheckedBackColor
                Btn.ForeColor = BtnTransForeColor
            ElseIf Btn.Selected = True Then
                GradStartColor = BtnSelBackColor
                GradEndColor = BtnSelBackColor
                Btn.ForeColor = BtnTransForeColor
            Else
                GradStartColor = Color.Transparent
                GradEndColor = Color.Transparent
                Btn.ForeColor = BtnTransForeColor
            End If

            Using GradBrush As New LinearGradientBrush(ButtonRect, GradStartColor, GradEndColor, LinearGradientMode.Vertical)
                g.FillPolygon(GradBrush, points)
            End Using

            If Btn.Pressed OrElse Btn.Selected Then
                g.DrawLines(TabOutlinePen, points)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Menu items use a closed chamfered shape inset one pixel on every side, including the top,
    ''' whereas buttons start at row 0. Pressed uses the checked colour and hover uses the selection
    ''' colour.
    ''' </summary>
    Protected Overrides Sub OnRenderMenuItemBackground(ByVal e As ToolStripItemRenderEventArgs)
        Dim g As Graphics = e.Graphics

        Dim mnu As ToolStripMenuItem = DirectCast(e.Item, ToolStripMenuItem)

        Dim rect As New Rectangle(Point.Empty, e.Item.Size)
        Dim points(8) As Point
        points(0) = New Point(rect.X + 1, rect.Height - TabRounding - 1)
        points(1) = New Point(rect.X + 1, rect.Y + TabRounding + 1)
        points(2) = New Point(rect.X + TabRounding + 1, rect.Y + 1)
        points(3) = New Point(rect.Width - TabRounding - 1, rect.Y + 1)
        points(4) = New Point(rect.Width - 1, rect.Y + TabRounding + 1)
        points(5) = New Point(rect.Width - 1, rect.Height - TabRounding - 1)
        points(6) = New Point(rect.Width - TabRounding - 1, rect.Height - 1)
        points(7) = New Point(rect.X + TabRounding + 1, rect.Height - 1)
        points(8) = points(0)

        Dim GradStartColor As Color, GradEndColor As Color

        If mnu.Pressed Then
            GradStartColor = BtnCheckedBackColor
            GradEndColor = BtnCheckedBackColor
            mnu.ForeColor = BtnTransForeColor
        ElseIf mnu.Selected Then
            GradStartColor = BtnSelBackColor
            GradEndColor = BtnSelBackColor
            mnu.ForeColor = BtnTransForeColor
        Else
            GradStartColor = Color.Transparent
            GradEndColor = Color.Transparent
            mnu.ForeColor = BtnTransForeColor
        End If

        Using gb As New LinearGradientBrush(rect, GradStartColor, GradEndColor, LinearGradientMode.Vertical)
            g.FillPolygon(gb, points)
        End Using

        If mnu.Pressed OrElse mnu.Selected Then
            g.DrawLines(TabOutlinePen, points)
        End If

    End Sub

    ''' <summary>
    ''' Draws a square check box at the left of the item whose side is the item height less six
    ''' pixels; for a 22-pixel-high item with TabRounding 0 it spans (3,3) to (19,19). The check
    ''' image is then drawn at (2,3) over the filled and outlined box.
    ''' </summary>
    Protected Overrides Sub OnRenderItemCheck(ByVal e As ToolStripItemImageRenderEventArgs)
        Using ChkPen As New Pen(Color.NavajoWhite, 1)
        Dim g As Graphics = e.Graphics
        Dim Rect As New Rectangle(Point.Empty, e.Item.Size)

        Dim Points(8) As Point
        Points(0) = New Point(Rect.X + 3, Rect.Height - TabRounding - 3)
        Points(1) = New Point(Rect.X + 3, Rect.Y + TabRounding + 3)
        Points(2) = New Point(Rect.X + TabRounding + 3, Rect.Y + 3)
        Points(3) = New Point(Rect.X + Rect.Height - TabRounding - 3, Rect.Y + 3)
        Points(4) = New Point(Rect.X + Rect.Height - 3, Rect.Y + TabRounding + 3)
        Points(5) = New Point(Rect.X + Rect.Height - 3, Rect.Height - TabRounding - 3)
        Points(6) = New Point(Rect.X + Rect.Height - TabRounding - 3, Rect.Height - 3)
        Points(7) = New Point(Rect.X + TabRounding + 3, Rect.Height - 3)
        Points(8) = Points(0)

        Using GradBrush As New LinearGradientBrush(Rect, Color.PapayaWhip, Color.PapayaWhip, LinearGradientMode.Vertical)
            g.FillPolygon(GradBrush, Points)
        End Using

        g.DrawLines(ChkPen, Points)

        g.DrawImage(e.Image, New Point(2, 3))
        End Using

    End Sub

    ''' <summary>
    ''' Fills with Gainsboro from the origin, using only the size of AffectedBounds; the Finally
    ''' block releases the brush even if the fill throws.
    ''' </summary>
    Protected Overrides Sub OnRenderToolStripBackground(ByVal e As ToolStripRenderEventArgs)
        Dim myGraphics As Graphics = e.Graphics
        Dim GradBrush As New System.Drawing.SolidBrush(Color.Gainsboro)
        Dim myBounds As Rectangle = New Rectangle(0, 0, e.AffectedBounds.Width, e.AffectedBounds.Height)

        Try
            myGraphics.FillRectangle(GradBrush, myBounds)
        Finally
            GradBrush.Dispose()
        End Try
    End Sub

    Protected Overrides Sub OnRenderToolStripBorder(ByVal e As ToolStripRenderEventArgs)
        ' prevent default render
    End Sub

    ''' <summary>
    ''' Draws the strip's bottom border so that the checked tab looks joined to the area below it.
    ''' It relies on the bounds recorded in OnRenderButtonBackground, so the checked tab must have
    ''' been painted first.
    ''' </summary>
    Private Sub RedrawTabOutline(ByVal ts As ToolStrip, ByVal g As Graphics)
        Dim Rect As New Rectangle(Point.Empty, ts.Size)

        ' With no visible checked tab, the bounds are zeroed and a full-width line is drawn: first
        ' with the white eraser to cover what was there, then with the outline pen.
        If ActiveTab Is Nothing OrElse ActiveTab.Visible = False OrElse ActiveTab.Checked = False Then
            ActiveTabBoundsLeft = 0
            ActiveTabBoundsRight = 0
            Dim pts(1) As Point
            pts(0) = New Point(0, Rect.Height - 1)
            pts(1) = New Point(Rect.Width, Rect.Height - 1)
            g.DrawLines(TabOutlineEraserPen, pts)
            g.DrawLines(TabOutlinePen, pts)
        Else
            ' The line runs to the tab's left edge with a one-pixel tick upward, the white pen
            ' clears the part under the tab, and the line resumes from the tab's right edge. For a
            ' tab from x 40 to 100 on a 25-pixel strip, the cleared gap runs from x 41 to 99 on
            ' row 24. Nothing is drawn when the active tab is MainWindow.tsbtnFile.
            If ActiveTab IsNot MainWindow.tsbtnFile Then
                Dim pts As Point() = {New Point(0, Rect.Height - 1), _
                New Point(ActiveTabBoundsLeft, Rect.Height - 1), _
                New Point(ActiveTabBoundsLeft, (Rect.Height - 1 - 1))}
                g.DrawLines(TabOutlinePen, pts)

                pts = {New Point((ActiveTabBoundsLeft + 1), Rect.Height - 1), _
                New Point((ActiveTabBoundsRight - 1), (Rect.Height - 1))}
                g.DrawLines(TabOutlineEraserPen, pts)

                pts = {New Point((ActiveTabBoundsRight - 1), (Rect.Height - 1 - 1)), _
                       New Point((ActiveTabBoundsRight - 1), Rect.Height - 1), _
                       New Point(Rect.Width, Rect.Height - 1)}
                g.DrawLines(TabOutlinePen, pts)
            End If
        End If
    End Sub

End Class
