''' <summary>
''' Provides rendering for <see cref="TabStrip" /> and its constituent items.
''' </summary>
Public Class TabStripRenderer
    Inherits ToolStripProfessionalRenderer
    ''' <summary>
    ''' Size in pixels of the diagonal corner cut in every tab, button, menu-item and check-box
    ''' polygon below; 0 gives square corners, and larger values move each corner point inward and
    ''' downward by the same amount.
    ''' </summary>
    Public TabRounding As Integer = 0
    ''' <summary>
    ''' Height of the highlight band's slanted ends: the band's side points sit HighLightThickness +
    ''' 1 pixels above the tab's bottom edge.
    ''' </summary>
    Public HighLightThickness As Integer = 3

    ''' <summary>
    ''' Owning strip, read during painting for UseHighlight, TabsLocatedAtBottom, AlwaysFullyTabbed
    ''' and BackColor, so it must be set before the first paint.
    ''' </summary>
    Public MyOwner As TabStrip
    ''' <summary>
    ''' These colors are assigned from outside; until then they hold Color.Empty, whose alpha is
    ''' zero, so fills drawn with them come out transparent.
    ''' </summary>
    Public TabTransForeColor, TabSelBackColor, TabCheckedForeColor, TabCheckedBackColor As Color
    ''' <summary>
    ''' Read from the settings once, when the renderer is created; a later settings change does not
    ''' reach this field unless it is reassigned.
    ''' </summary>
    Public TabCheckedHighlightColor As Color = My.Settings.ThemeSelHighlightColor
    Public TabSelForeColor As Color
    Public BtnCheckedBackColor, BtnSelBackColor, BtnTransForeColor As Color

    ''' <summary>
    ''' Color of TabOutlinePen, which draws every outline and the strip's baseline.
    ''' </summary>
    Public Property OutlineColor As Color
        Get
            Return b_OutlineColor
        End Get
        Set(p_value As Color)
            ' Recreating the pen only when the color actually changes avoids allocating a new pen
            ' on repeated assignments of the same value.
            If Not b_OutlineColor = p_value Then
                b_OutlineColor = p_value
                ' The old pen is disposed before being replaced because this class is its only
                ' holder, and dropping it would leave its GDI+ resource to the finalizer.
                TabOutlinePen.Dispose()
                TabOutlinePen = New System.Drawing.Pen(p_value, 1.0F)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Declared before TabOutlinePen so that its initializer has already run when the pen is built
    ''' from it; fields initialize in declaration order.
    ''' </summary>
    Private b_OutlineColor As Color = Color.White

    Private TabOutlinePen As New Pen(b_OutlineColor, 1.0F)
    ''' <summary>
    ''' Drawn 2 pixels wide in fixed white, independent of OutlineColor, to paint over the baseline
    ''' segment beneath the active tab.
    ''' </summary>
    Private TabOutlineEraserPen As New Pen(Color.White, 2.0F)

    ''' <summary>
    ''' Horizontal extent of the most recently rendered checked tab, recorded in
    ''' OnRenderButtonBackground and read by the baseline drawing; both stay 0 until a checked tab
    ''' has been rendered.
    ''' </summary>
    Private ActiveTabBoundsLeft As Integer
    Private ActiveTabBoundsRight As Integer

    Public Sub New(ByVal myowner As TabStrip)
        Me.MyOwner = myowner
        ' Turns off the professional renderer's rounded strip corners.
        Me.RoundedEdges = False
    End Sub

    ''' <summary>
    ''' Only tested in the RoundedTab branch, where it selects the same transparent colors as the
    ''' default case.
    ''' </summary>
    Public FullyTabbed As Boolean = False


    ''' <summary>
    ''' Paints each button according to the numeric tag: tags 1 and 2 give tab shapes with an
    ''' optional highlight band and an open outline, and any other tag, or a non-numeric one, gives
    ''' a closed legacy button shape. Each call also sets the button's ForeColor, so that value is
    ''' overwritten on every repaint.
    ''' </summary>
    Protected Overrides Sub OnRenderButtonBackground(ByVal e As ToolStripItemRenderEventArgs)
        Dim g As Graphics = e.Graphics
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality

        Dim b As ToolStripButton = e.Item

        ' Item render graphics are offset to the item's origin, so every polygon is built in
        ' item-local coordinates starting at (0,0).
        Dim fullRect As Rectangle = New Rectangle(Point.Empty, e.Item.Size)
        Dim toolstripRect As Rectangle = New Rectangle(Point.Empty, e.ToolStrip.Size)

        Dim topColor As Color, bottomColor As Color, highlightColor As Color

        Dim polyPoint() As Point
        Dim tabtype As Integer
        ' A tag that is not numeric becomes -1, which matches neither tab type and falls through
        ' to the legacy shape.
        If IsNumeric(b.Tag) Then
            tabtype = CType(b.Tag, Integer)
        Else
            tabtype = -1
        End If

        If tabtype = 1 OrElse tabtype = 2 Then
            If b.Checked Then
                ' These bounds are in strip coordinates, unlike fullRect, because the background
                ' pass draws the baseline across the whole strip.
                ActiveTabBoundsLeft = e.Item.Bounds.Left
                ActiveTabBoundsRight = e.Item.Bounds.Right
            End If

            If tabtype = 1 Then     'RoundedTab
                ' Pressed or checked wins over hover; a hovered RoundedTab only changes
                ' highlightColor and ForeColor, not the fill colors.
                If b.Pressed OrElse b.Checked Then
                    topColor = TabCheckedBackColor
                    bottomColor = TabCheckedBackColor
                    highlightColor = TabCheckedHighlightColor
                    b.ForeColor = TabCheckedForeColor
                ElseIf b.Selected Then
                    highlightColor = OutlineColor
                    b.ForeColor = TabTransForeColor
                ElseIf FullyTabbed Then
                    topColor = Color.Transparent
                    bottomColor = Color.Transparent
                    b.ForeColor = TabTransForeColor
                Else
                    topColor = Color.Transparent
                    bottomColor = Color.Transparent
                    b.ForeColor = TabTransForeColor
                End If
            ElseIf tabtype = 2 Then    'PowerPointTab
                ' PowerPointTab keeps the button's own BackColor at the top and grades vertically
                ' to a state color at the bottom.
                If b.Pressed OrElse b.Checked Then       'highlighted
                    topColor = b.BackColor
                    bottomColor = b.BackColor
                    highlightColor = Color.Red
                    b.ForeColor = TabCheckedForeColor
                ElseIf b.Selected Then          'hot
                    topColor = b.BackColor
                    bottomColor = Color.LightPink
                    b.ForeColor = TabSelForeColor
                Else
                    topColor = b.BackColor
                    bottomColor = Color.White
                    b.ForeColor = TabTransForeColor
                End If
            End If

            ' Open tab shape whose two vertical sides reach the bottom edge. With width 80, height
            ' 24 and TabRounding 3 it gives (0,24), (0,3), (3,0), (76,0), (79,3), (79,24).
            polyPoint = New Point(5) {}
            polyPoint(0) = New Point(fullRect.X, fullRect.Height)
            polyPoint(1) = New Point(fullRect.X, fullRect.Y + TabRounding)
            polyPoint(2) = New Point(fullRect.X + TabRounding, fullRect.Y)
            polyPoint(3) = New Point(fullRect.Width - TabRounding - 1, fullRect.Y)
            polyPoint(4) = New Point(fullRect.Width - 1, fullRect.Y + TabRounding)
            polyPoint(5) = New Point(fullRect.Width - 1, fullRect.Height)

            Using brush As New Drawing2D.LinearGradientBrush(fullRect, topColor, bottomColor, Drawing2D.LinearGradientMode.Vertical)
                g.FillPolygon(brush, polyPoint)
            End Using

            ' The highlight band is a trapezoid along the bottom edge; with width 80, height 24,
            ' TabRounding 3 and HighLightThickness 3 its corners are (0,20), (3,23), (76,23),
            ' (79,20).
            If MyOwner.UseHighlight Then
                polyPoint = New Point(4) {}
                polyPoint(0) = New Point(fullRect.X, fullRect.Height - HighLightThickness - 1)
                polyPoint(1) = New Point(fullRect.X + TabRounding, fullRect.Height - 1)
                polyPoint(2) = New Point(fullRect.Width - 1 - TabRounding, fullRect.Height - 1)
                polyPoint(3) = New Point(fullRect.Width - 1, fullRect.Height - HighLightThickness - 1)
                ' Repeating the first point closes the polygon, which matters wherever the same
                ' array is passed to DrawLines, because DrawLines does not close a figure.
                polyPoint(4) = polyPoint(0)
            
                Using brush As New Drawing2D.LinearGradientBrush(fullRect, highlightColor, highlightColor, Drawing2D.LinearGradientMode.Vertical)
                    g.FillPolygon(brush, polyPoint)
                End Using
            End If

            polyPoint = New Point(5) {}

            ' For tabs at the bottom the outline is mirrored so its open side faces the top (y =
            ' 0), where the tab meets the content; the fill above keeps the top-edge shape in both
            ' cases.
            If MyOwner.TabsLocatedAtBottom Then
                polyPoint(0) = New Point(fullRect.X, 0)
                polyPoint(1) = New Point(fullRect.X, fullRect.Height - TabRounding - 1)
                polyPoint(2) = New Point(fullRect.X + TabRounding, fullRect.Height - 1)
                polyPoint(3) = New Point(fullRect.Width - TabRounding - 1, fullRect.Height - 1)
                polyPoint(4) = New Point(fullRect.Width - 1, fullRect.Height - TabRounding - 1)
                polyPoint(5) = New Point(fullRect.Width - 1, 0)
            Else

                polyPoint(0) = New Point(fullRect.X, fullRect.Height)
                polyPoint(1) = New Point(fullRect.X, fullRect.Y + TabRounding)
                polyPoint(2) = New Point(fullRect.X + TabRounding, fullRect.Y)
                polyPoint(3) = New Point(fullRect.Width - TabRounding - 1, fullRect.Y)
                polyPoint(4) = New Point(fullRect.Width - 1, fullRect.Y + TabRounding)
                polyPoint(5) = New Point(fullRect.Width - 1, fullRect.Height)
            End If
            ' Idle tabs get no outline unless the owner asks for every tab to look fully tabbed.
            If b.Pressed OrElse b.Checked OrElse b.Selected OrElse MyOwner.AlwaysFullyTabbed Then
                g.DrawLines(TabOutlinePen, polyPoint)
            End If
            ' Leaving here keeps tab-type buttons out of the legacy drawing below.
            Exit Sub
        End If

        'all others treated like 'LegacyTab'
        polyPoint = New Point(8) {}
        ' Closed button shape inset 1 pixel on the left, with all four corners cut. With width 60,
        ' height 22 and TabRounding 2 it runs (1,19), (1,2), (3,0), (57,0), (59,2), (59,19),
        ' (57,21), (3,21) and back to (1,19).
        polyPoint(0) = New Point(fullRect.X + 1, fullRect.Height - TabRounding - 1)
        polyPoint(1) = New Point(fullRect.X + 1, fullRect.Y + TabRounding)
        polyPoint(2) = New Point(fullRect.X + TabRounding + 1, fullRect.Y)
        polyPoint(3) = New Point(fullRect.Width - TabRounding - 1, fullRect.Y)
        polyPoint(4) = New Point(fullRect.Width - 1, fullRect.Y + TabRounding)
        polyPoint(5) = New Point(fullRect.Width - 1, fullRect.Height - TabRounding - 1)
        polyPoint(6) = New Point(fullRect.Width - TabRounding - 1, fullRect.Height - 1)
        polyPoint(7) = New Point(fullRect.X + TabRounding + 1, fullRect.Height - 1)
        polyPoint(8) = polyPoint(0)

        ' Hover is tested before the pressed/checked case, so a hovered, checked button takes the
        ' checked color in the first branch and a hovered, unchecked one takes the hover color.
        If b.Selected AndAlso b.Checked Then
            topColor = BtnCheckedBackColor
            bottomColor = BtnCheckedBackColor
            b.ForeColor = TabTransForeColor
        ElseIf b.Selected AndAlso Not b.Checked Then
            topColor = BtnSelBackColor
            bottomColor = BtnSelBackColor
            b.ForeColor = TabTransForeColor
        ElseIf b.Pressed OrElse b.Checked Then
            topColor = BtnCheckedBackColor
            bottomColor = BtnCheckedBackColor
            b.ForeColor = TabTransForeColor
        Else
            topColor = Color.Transparent
            bottomColor = Color.Transparent
            b.ForeColor = TabTransForeColor
        End If
        Using brush As New Drawing2D.LinearGradientBrush(fullRect, topColor, bottomColor, Drawing2D.LinearGradientMode.Vertical)
            g.FillPolygon(brush, polyPoint)
        End Using

        ' The outline follows the closed shape only while the button is active; idle buttons are
        ' fill only, which is transparent.
        If b.Pressed OrElse b.Checked OrElse b.Selected Then
            g.DrawLines(TabOutlinePen, polyPoint)
        End If
    End Sub

    ''' <summary>
    ''' Drop-down buttons use the same numeric-tag scheme, but only tag 1 gets a tab shape; tag 2
    ''' and everything else use the legacy shape, and both branches set ForeColor to
    ''' BtnTransForeColor.
    ''' </summary>
    Protected Overrides Sub OnRenderDropDownButtonBackground(ByVal e As ToolStripItemRenderEventArgs)
        Dim g As Graphics = e.Graphics
        Dim b As ToolStripDropDownButton = e.Item
        Dim fullRect As Rectangle = New Rectangle(Point.Empty, e.Item.Size)
        Dim topColor As Color, bottomColor As Color
        Dim tabtype As Integer
        Dim polyPoint() As Point

        If IsNumeric(b.Tag) Then
            tabtype = CType(b.Tag, Integer)
        Else
            tabtype = -1
        End If
        ' Here pressed beats hover, and the check state is not consulted.
        If tabtype = 1 Then     'RoundedTab
            polyPoint = New Point(5) {}
            polyPoint(0) = New Point(fullRect.X, fullRect.Height)
            polyPoint(1) = New Point(fullRect.X, fullRect.Y + TabRounding)
            polyPoint(2) = New Point(fullRect.X + TabRounding, fullRect.Y)
            polyPoint(3) = New Point(fullRect.Width - TabRounding - 1, fullRect.Y)
            polyPoint(4) = New Point(fullRect.Width - 1, fullRect.Y + TabRounding)
            polyPoint(5) = New Point(fullRect.Width - 1, fullRect.Height)

            If b.Pressed Then
                topColor = BtnCheckedBackColor
                bottomColor = BtnCheckedBackColor
                b.ForeColor = BtnTransForeColor
            ElseIf b.Selected Then
                topColor = BtnSelBackColor
                bottomColor = BtnSelBackColor
                b.ForeColor = BtnTransForeColor
            Else
                topColor = Color.Transparent
                bottomColor = Color.Transparent
                b.ForeColor = BtnTransForeColor
            End If
            Using brush As New Drawing2D.LinearGradientBrush(fullRect, topColor, bottomColor, Drawing2D.LinearGradientMode.Vertical)
                g.FillPolygon(brush, polyPoint)
            End Using
            ' Unlike tab buttons, a RoundedTab drop-down is outlined in every state.
            g.DrawLines(TabOutlinePen, polyPoint)
            Exit Sub
        End If

        'all others treated like 'LegacyTab'
        polyPoint = New Point(8) {}
        polyPoint(0) = New Point(fullRect.X + 1, fullRect.Height - TabRounding - 1)
        polyPoint(1) = New Point(fullRect.X + 1, fullRect.Y + TabRounding)
        polyPoint(2) = New Point(fullRect.X + TabRounding + 1, fullRect.Y)
        polyPoint(3) = New Point(fullRect.Width - TabRounding - 1, fullRect.Y)
        polyPoint(4) = New Point(fullRect.Width - 1, fullRect.Y + TabRounding)
        polyPoint(5) = New Point(fullRect.Width - 1, fullRect.Height - TabRounding - 1)
        polyPoint(6) = New Point(fullRect.Width - TabRounding - 1, fullRect.Height - 1)
        polyPoint(7) = New Point(fullRect.X + TabRounding + 1, fullRect.Height - 1)
        polyPoint(8) = polyPoint(0)

        ' Same color choice as the RoundedTab branch above, drawn on the closed legacy shape.
        If b.Pressed Then
            topColor = BtnCheckedBackColor
            bottomColor = BtnCheckedBackColor
            b.ForeColor = BtnTransForeColor
        ElseIf b.Selected Then
            topColor = BtnSelBackColor
            bottomColor = BtnSelBackColor
            b.ForeColor = BtnTransForeColor
        Else
            topColor = Color.Transparent
            bottomColor = Color.Transparent
            b.ForeColor = BtnTransForeColor
        End If
        Using brush As New Drawing2D.LinearGradientBrush(fullRect, topColor, bottomColor, Drawing2D.LinearGradientMode.Vertical)
            g.FillPolygon(brush, polyPoint)
        End Using

        If b.Pressed OrElse b.Selected Then
            g.DrawLines(TabOutlinePen, polyPoint)
        End If
    End Sub

    ''' <summary>
    ''' Menu items always get the closed legacy shape, with no tag check and no check-state
    ''' handling; they are outlined only while pressed or hovered.
    ''' </summary>
    Protected Overrides Sub OnRenderMenuItemBackground(ByVal e As ToolStripItemRenderEventArgs)
        Dim g As Graphics = e.Graphics
        Dim b As ToolStripMenuItem = e.Item
        Dim fullRect As Rectangle = New Rectangle(Point.Empty, e.Item.Size)

        Dim polyPoint() As Point = New Point(8) {}
        polyPoint(0) = New Point(fullRect.X + 1, fullRect.Height - TabRounding - 1)
        ' The top edge and the top corner points sit 1 pixel lower than in the button shapes, so
        ' the top outline falls inside the item.
        polyPoint(1) = New Point(fullRect.X + 1, fullRect.Y + TabRounding + 1)
        polyPoint(2) = New Point(fullRect.X + TabRounding + 1, fullRect.Y + 1)
        polyPoint(3) = New Point(fullRect.Width - TabRounding - 1, fullRect.Y + 1)
        polyPoint(4) = New Point(fullRect.Width - 1, fullRect.Y + TabRounding + 1)
        polyPoint(5) = New Point(fullRect.Width - 1, fullRect.Height - TabRounding - 1)
        polyPoint(6) = New Point(fullRect.Width - TabRounding - 1, fullRect.Height - 1)
        polyPoint(7) = New Point(fullRect.X + TabRounding + 1, fullRect.Height - 1)
        polyPoint(8) = polyPoint(0)

        Dim topColor As Color, bottomColor As Color
        If b.Pressed Then
            topColor = BtnCheckedBackColor
            bottomColor = BtnCheckedBackColor
            b.ForeColor = BtnTransForeColor
        ElseIf b.Selected Then
            topColor = BtnSelBackColor
            bottomColor = BtnSelBackColor
            b.ForeColor = BtnTransForeColor
        Else
            topColor = Color.Transparent
            bottomColor = Color.Transparent
            b.ForeColor = BtnTransForeColor
        End If
        Using brush As New Drawing2D.LinearGradientBrush(fullRect, topColor, bottomColor, Drawing2D.LinearGradientMode.Vertical)
            g.FillPolygon(brush, polyPoint)
        End Using

        If b.Pressed OrElse b.Selected Then
            g.DrawLines(TabOutlinePen, polyPoint)
        End If
    End Sub

    ''' <summary>
    ''' Draws a filled, outlined square behind a menu item's check image, at the item's left end
    ''' with its side equal to the item's height.
    ''' </summary>
    Protected Overrides Sub OnRenderItemCheck(e As ToolStripItemImageRenderEventArgs)
        Dim CheckPen As New Pen(Color.NavajoWhite, 1.0F)
        Dim g As Graphics = e.Graphics
        Dim fullRect As Rectangle = New Rectangle(Point.Empty, e.Item.Size)

        Dim polyPoint() As Point = New Point(8) {}
        polyPoint(0) = New Point(fullRect.X + 3, fullRect.Height - TabRounding - 3)
        polyPoint(1) = New Point(fullRect.X + 3, fullRect.Y + TabRounding + 3)
        polyPoint(2) = New Point(fullRect.X + TabRounding + 3, fullRect.Y + 3)
        ' The square's right side is measured from the item's height, not its width. With height
        ' 22 and TabRounding 0 the box spans x and y from 3 to 19.
        polyPoint(3) = New Point(fullRect.X + fullRect.Height - TabRounding - 3, fullRect.Y + 3)
        polyPoint(4) = New Point(fullRect.X + fullRect.Height - 3, fullRect.Y + TabRounding + 3)
        polyPoint(5) = New Point(fullRect.X + fullRect.Height - 3, fullRect.Height - TabRounding - 3)
        polyPoint(6) = New Point(fullRect.X + fullRect.Height - TabRounding - 3, fullRect.Height - 3)
        polyPoint(7) = New Point(fullRect.X + TabRounding + 3, fullRect.Height - 3)
        polyPoint(8) = polyPoint(0)

        Using brush As New Drawing2D.LinearGradientBrush(fullRect, Color.PapayaWhip, Color.PapayaWhip, Drawing2D.LinearGradientMode.Vertical)
            g.FillPolygon(brush, polyPoint)
        End Using

        g.DrawLines(CheckPen, polyPoint)
        CheckPen.Dispose()
        ' The check image is drawn at a fixed offset (2,3) whatever the box's size.
        g.DrawImage(e.Image, New Point(2, 3))
    End Sub


    ''' <summary>
    ''' Fills the strip with the owner's BackColor, then draws the baseline where tabs meet the
    ''' content: outline up to the active tab, a white gap under it, and outline again after it.
    ''' </summary>
    Protected Overrides Sub OnRenderToolStripBackground(ByVal e As ToolStripRenderEventArgs)
        Dim g As Graphics = e.Graphics
        Dim brush As SolidBrush = New SolidBrush(MyOwner.BackColor)
        ' Drawn from the origin using only the size of AffectedBounds.
        Dim fullRect As Rectangle = New Rectangle(0, 0, e.AffectedBounds.Width, e.AffectedBounds.Height)
        Try
            g.FillRectangle(brush, fullRect)
        Finally
            brush.Dispose()
        End Try

        Dim toolstripRect As Rectangle = New Rectangle(Point.Empty, e.ToolStrip.Size)
        Dim polyPoint() As Point
        polyPoint = New Point(2) {}
        ' With tabs on top, a 25-pixel-high strip and an active tab spanning 40 to 120, this draws
        ' (0,24) to (40,24) and up to (40,23); the eraser covers (41,24) to (119,24); then
        ' (119,23) to (119,24) and on to the strip's width.
        If MyOwner.TabsLocatedAtBottom Then
            polyPoint(0) = New Point(0, 0)
            polyPoint(1) = New Point(ActiveTabBoundsLeft, 0)
        Else
            polyPoint(0) = New Point(0, toolstripRect.Height - 1)
            polyPoint(1) = New Point(ActiveTabBoundsLeft, toolstripRect.Height - 1)
            polyPoint(2) = New Point(ActiveTabBoundsLeft, toolstripRect.Height - 1 - 1)
        End If

        g.DrawLines(TabOutlinePen, polyPoint)
        polyPoint = New Point(1) {}
        If MyOwner.TabsLocatedAtBottom Then
            polyPoint(0) = New Point(ActiveTabBoundsLeft + 1, 1)
            polyPoint(1) = New Point(ActiveTabBoundsRight - 1, 1)
        Else
            polyPoint(0) = New Point(ActiveTabBoundsLeft + 1, toolstripRect.Height - 1)
            polyPoint(1) = New Point(ActiveTabBoundsRight - 1, toolstripRect.Height - 1)
        End If
        ' Drawing white over this segment leaves the active tab visually joined to the area below
        ' it.
        g.DrawLines(TabOutlineEraserPen, polyPoint)

        polyPoint = New Point(2) {}
        If MyOwner.TabsLocatedAtBottom Then
            ' Mirror of the segment before the active tab: a short tick at the tab's right edge,
            ' then the rest of the baseline to the strip's right end.
            polyPoint(0) = New Point(ActiveTabBoundsRight - 1, 1)
            polyPoint(1) = New Point(ActiveTabBoundsRight - 1, 0)
            polyPoint(2) = New Point(toolstripRect.Width, 0)
        Else
            polyPoint(0) = New Point(ActiveTabBoundsRight - 1, toolstripRect.Height - 1 - 1)
            polyPoint(1) = New Point(ActiveTabBoundsRight - 1, toolstripRect.Height - 1)
            polyPoint(2) = New Point(toolstripRect.Width, toolstripRect.Height - 1)
        End If
        g.DrawLines(TabOutlinePen, polyPoint)
    End Sub

    ''' <summary>
    ''' Left empty so the professional renderer's own strip border is not drawn; the baseline above
    ''' takes its place.
    ''' </summary>
    Protected Overrides Sub OnRenderToolStripBorder(ByVal e As ToolStripRenderEventArgs)
        '//do nothing
    End Sub

    ''' <summary>
    ''' Redraws the baseline for a single item, the same way the background pass does: a checked
    ''' button gets the outline with a gap under the active tab, and for any other item the whole
    ''' baseline is painted over in white.
    ''' </summary>
    Private Sub RedrawTabStripOutline(ByVal e As ToolStripItemRenderEventArgs)
        Dim g As Graphics = e.Graphics
        Dim toolstripRect As Rectangle = New Rectangle(Point.Empty, e.ToolStrip.Size)

        Dim polyPoint() As Point
        Dim button As ToolStripButton = TryCast(e.Item, ToolStripButton)

        ' TryCast yields Nothing for items that are not ToolStripButton, so those take the erase
        ' path together with unchecked buttons.
        If button Is Nothing OrElse Not button.Checked Then
            'erase old line
            polyPoint = New Point(1) {}
            If MyOwner.TabsLocatedAtBottom Then
                polyPoint(0) = New Point(0, 0)
                polyPoint(1) = New Point(toolstripRect.Width, 0)
            Else
                polyPoint(0) = New Point(0, toolstripRect.Height - 1)
                polyPoint(1) = New Point(toolstripRect.Width, toolstripRect.Height - 1)
            End If
            g.DrawLines(TabOutlineEraserPen, polyPoint)
            Exit Sub
        End If

        ' For a checked button, ActiveTabBoundsLeft and ActiveTabBoundsRight are the bounds
        ' recorded the last time a checked tab was rendered.
        polyPoint = New Point(2) {}
        If MyOwner.TabsLocatedAtBottom Then
            polyPoint(0) = New Point(0, 0)
            polyPoint(1) = New Point(ActiveTabBoundsLeft, 0)
        Else
            polyPoint(0) = New Point(0, toolstripRect.Height - 1)
            polyPoint(1) = New Point(ActiveTabBoundsLeft, toolstripRect.Height - 1)
            polyPoint(2) = New Point(ActiveTabBoundsLeft, toolstripRect.Height - 1 - 1)
        End If

        g.DrawLines(TabOutlinePen, polyPoint)
        polyPoint = New Point(1) {}
        If MyOwner.TabsLocatedAtBottom Then
            polyPoint(0) = New Point(ActiveTabBoundsLeft + 1, 0)
            polyPoint(1) = New Point(ActiveTabBoundsRight - 1, 0)
        Else
            polyPoint(0) = New Point(ActiveTabBoundsLeft + 1, toolstripRect.Height - 1)
            polyPoint(1) = New Point(ActiveTabBoundsRight - 1, toolstripRect.Height - 1)
        End If
        g.DrawLines(TabOutlineEraserPen, polyPoint)

        polyPoint = New Point(2) {}
        If MyOwner.TabsLocatedAtBottom Then
            polyPoint(0) = New Point(ActiveTabBoundsRight - 1, 1)
            polyPoint(1) = New Point(ActiveTabBoundsRight - 1, 0)
            polyPoint(2) = New Point(toolstripRect.Width, 0)
        Else
            polyPoint(0) = New Point(ActiveTabBoundsRight - 1, toolstripRect.Height - 1 - 1)
            polyPoint(1) = New Point(ActiveTabBoundsRight - 1, toolstripRect.Height - 1)
            polyPoint(2) = New Point(toolstripRect.Width, toolstripRect.Height - 1)
        End If
        g.DrawLines(TabOutlinePen, polyPoint)
    End Sub


End Class
