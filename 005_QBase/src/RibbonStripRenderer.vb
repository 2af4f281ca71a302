' Paints ToolStrip items in a flat ribbon look: each background is a polygon filled with a
' vertical LinearGradientBrush and, depending on state, outlined with a pen. The item's Tag string
' picks the shape and palette. OnRenderButtonBackground sends plain buttons to a transparent
' painter, an underline-bar painter, or the compound path. Split buttons and compound buttons run
' PrepareOutlineDefinition, which builds the point arrays, and then PaintItem, which fills and
' outlines them. These helpers share private fields (g, tsi, btn, ddbtn, splitbtn, bounds, points,
' p1, p2, Style, colours) rather than passing parameters, so the preparation must run first and
' every paint overwrites the previous item's state.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Drawing.Drawing2D

''' <summary>
''' Overrides only the background, check, strip-background and border hooks; text, images,
''' separators and other parts still come from ToolStripProfessionalRenderer.
''' </summary>
Public Class RibbonStripRenderer
    Inherits System.Windows.Forms.ToolStripProfessionalRenderer

    Public SpecRounding As Integer = 2
    ''' <summary>
    ''' Number of pixels cut from each corner of the outlines; with 0 the shapes become rectangles.
    ''' Example: a 40x20 item with BtnRounding 2 gives points(2) = (3,0) and points(3) = (37,0), so
    ''' the top edge is shortened by the corner cuts.
    ''' </summary>
    Public BtnRounding As Integer = 0
    ''' <summary>
    ''' Height in pixels of the bottom bar drawn by PaintSimpleMenuButton; with item height 24 and
    ''' thickness 3 the bar spans y 21 to 24.
    ''' </summary>
    Public HighLightThickness As Integer = 3

    Public TabTransForeColor As Color
    Public TabSelBackColor As Color
    Public TabCheckedForeColor As Color
    Public TabSelForeColor As Color

    ''' <summary>
    ''' Fill used by PaintTransButton for a checked button that is neither hovered nor pressed.
    ''' </summary>
    Public BtnCheckedBackColor As Color
    ''' <summary>
    ''' Fill used by PaintTransButton and PaintDDButton while the item is hovered or pressed.
    ''' </summary>
    Public BtnSelBackColor As Color
    Public BtnTransForeColor As Color

    ''' <summary>
    ''' Solid fill for the whole strip in OnRenderToolStripBackground.
    ''' </summary>
    Public BackColor As Color = color.LightGray
    Public BackColorTop As Color = color.LightGray
    Public BackColorBottom As Color = color.LightGray
    ''' <summary>
    ''' Scratch gradient endpoints overwritten on each paint; PaintItem pairs TopColor0 with
    ''' BottomColor1, while the direct button painters pair TopColor0 with BottomColor0.
    ''' </summary>
    Private TopColor0 As Color
    Private TopColor1 As Color
    Private BottomColor0 As Color
    Private BottomColor1 As Color

    Private TabOutlineEraserPen As New Pen(Color.White, 1)
    ''' <summary>
    ''' Pens take the theme outline colour from My.Settings once, when the renderer is constructed.
    ''' This one outlines ddTabStyle items and hovered or pressed menu items.
    ''' </summary>
    Public TabOutlinePen As New Pen(My.Settings.ThemeOutlineColor, 1)
    ''' <summary>
    ''' Outline drawn only while an item is hovered, pressed or checked.
    ''' </summary>
    Public SelOutlinePen As New Pen(My.Settings.ThemeOutlineColor, 1)
    ''' <summary>
    ''' Outline drawn in every state around buttons tagged L, M, R, T or B.
    ''' </summary>
    Public BtnPanelOutlinePen As New Pen(My.Settings.ThemeOutlineColor, 1)
    ''' <summary>
    ''' Current item's Tag as a string; an untagged item becomes an empty string. Written by
    ''' OnRenderButtonBackground or PrepareOutlineDefinition and read by PaintItem.
    ''' </summary>
    Private Style As String
    Private highlightColor As Color

    ''' <summary>
    ''' Per-paint working state: these refer to the item currently being rendered and are meaningful
    ''' only within one render call chain.
    ''' </summary>
    Private g As Graphics
    Private ts As ToolStrip
    Private tsi As ToolStripItem
    Private btn As ToolStripButton
    Private ddbtn As ToolStripDropDownButton
    Private splitbtn As ToolStripSplitButton

    ''' <summary>
    ''' Outline vertices in item-local coordinates; closed shapes repeat the first point at the end
    ''' so DrawLines draws the last edge too.
    ''' </summary>
    Private points As Point()
    ''' <summary>
    ''' p1 and p2 are filled only for the splitStandard style, so they hold stale data for any other
    ''' style.
    ''' </summary>
    Private p1 As Point() 'used for split button left part
    Private p2 As Point() 'used for split button right part
    Private bounds As Rectangle

    Sub New()
        ' Turns off the professional renderer's rounded strip corners.
        Me.RoundedEdges = False
    End Sub

    ''' <summary>
    ''' Tags other than empty, "M" and "U" fall through the Select with nothing painted, leaving the
    ''' strip background visible behind the button.
    ''' </summary>
    Protected Overrides Sub OnRenderButtonBackground(ByVal e As ToolStripItemRenderEventArgs)
        'container backcolor is specified by te setcolor part
        If e.Item.Tag Is Nothing Then Style = ""
        If e.Item.Tag IsNot Nothing Then Style = CStr(e.Item.Tag)

        Select Case Style
            Case String.Empty 'Tabpages, Panel button
                PaintTransButton(e)
            Case "M" 'Buttons in a Panel header
                PaintCompoundButton(e)
            Case "U" 'ButtonmenuExtend Style
                PaintSimpleMenuButton(e) 'just and extend of an unprocessed button style
        End Select

    End Sub

    ''' <summary>
    ''' The Tag is not consulted here; every drop-down button gets the same flat shape.
    ''' </summary>
    Protected Overrides Sub OnRenderDropDownButtonBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
        PaintDDButton(e)
    End Sub

    ''' <summary>
    ''' PaintItem reads the points, p1/p2 and casts set by PrepareOutlineDefinition, so the two
    ''' calls must stay in this order.
    ''' </summary>
    Protected Overrides Sub OnRenderSplitButtonBackground(ByVal e As ToolStripItemRenderEventArgs)
        'first call outline path definition, which is input for the gradient coloring
        PrepareOutlineDefinition(e)
        PaintItem(e)

        ' The arrow is painted only while hovered or pressed, so an idle split button shows no
        ' arrow from this renderer.
        If e.Item.Selected OrElse e.Item.Pressed Then
            PaintSplitArrow(e)
        End If
        'do not paint an outline border for SplitStandard items
    End Sub

#Region "ButtonPainting"

    ''' <summary>
    ''' Ignores anything that is not a ToolStripButton. Both gradient ends get the same colour, so
    ''' the fill is effectively solid.
    ''' </summary>
    Private Sub PaintTransButton(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
        If TypeOf e.Item Is ToolStripButton Then
            g = e.Graphics
            g.SmoothingMode = SmoothingMode.HighQuality
            tsi = e.Item
            btn = TryCast(tsi, ToolStripButton)
            bounds = New Rectangle(Point.Empty, tsi.Size)
            ' New Point(8) gives nine elements, indices 0 to 8.
            points = New Point(8) {}

            With bounds
                ' The path goes clockwise from the lower left: up the left side (inset one pixel),
                ' across the top, down the right side and back along the bottom. Right and bottom
                ' sit at Width-1 and Height-1 so the one-pixel pen stays inside the item.
                points(0) = New Point(.X + 1, .Height - BtnRounding - 1)
                points(1) = New Point(.X + 1, .Y + BtnRounding)
                points(2) = New Point(.X + BtnRounding + 1, .Y)
                points(3) = New Point(.Width - BtnRounding - 1, .Y)
                points(4) = New Point(.Width - 1, .Y + BtnRounding)
                points(5) = New Point(.Width - 1, .Height - BtnRounding - 1)
                points(6) = New Point(.Width - BtnRounding - 1, .Height - 1)
                points(7) = New Point(.X + BtnRounding + 1, .Height - 1)
                points(8) = points(0)
            End With

            'coloring first
            If btn.Pressed OrElse (btn.Selected AndAlso btn.Checked) Then
                ' Pressed, hovered-and-checked and plain hover all share the selection colour;
                ' only a checked button without hover gets BtnCheckedBackColor.
                TopColor0 = BtnSelBackColor
                BottomColor0 = BtnSelBackColor
            ElseIf btn.Selected AndAlso Not (btn.Checked) Then
                TopColor0 = BtnSelBackColor
                BottomColor0 = BtnSelBackColor
            ElseIf btn.Checked Then
                TopColor0 = BtnCheckedBackColor
                BottomColor0 = BtnCheckedBackColor
            Else
                ' A transparent fill leaves the strip background showing, so an idle button looks
                ' flat.
                TopColor0 = Color.Transparent
                BottomColor0 = Color.Transparent
            End If

            'coloring preparation /
            Dim g0 As New Drawing2D.LinearGradientBrush(bounds, TopColor0, BottomColor0, LinearGradientMode.Vertical)
            'do the coloring
            Try
                ' FillPolygon closes the shape implicitly; the repeated last point matters only
                ' for the outline drawn below.
                Me.g.FillPolygon(g0, points)
            Finally
                'destruction
                g0.Dispose()
            End Try

            'the outline if mouse is on image
            If btn.Pressed OrElse btn.Checked OrElse btn.Selected Then
                'only draw borders when not splitbtn.
                g.DrawLines(SelOutlinePen, points)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reached only for Tag "M". PrepareOutlineDefinition builds a square rectangle, then PaintItem
    ''' fills it pink when pressed, checked or hovered (otherwise btn.BackColor) and always outlines
    ''' it with BtnPanelOutlinePen.
    ''' </summary>
    Private Sub PaintCompoundButton(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
        If TypeOf e.Item Is ToolStripButton Then
            PrepareOutlineDefinition(e)
            PaintItem(e)
        End If
    End Sub

    ''' <summary>
    ''' Handles Tag "U". The background stays transparent in every state, and feedback comes only
    ''' from a solid bar along the bottom edge.
    ''' </summary>
    Private Sub PaintSimpleMenuButton(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
        If TypeOf e.Item Is ToolStripButton Then
            g = e.Graphics
            g.SmoothingMode = SmoothingMode.HighQuality
            tsi = e.Item
            btn = TryCast(tsi, ToolStripButton)
            bounds = New Rectangle(Point.Empty, tsi.Size)
            points = New Point(8) {}

            With bounds
                points(0) = New Point(.X + 1, .Height - BtnRounding - 1)
                points(1) = New Point(.X + 1, .Y + BtnRounding)
                points(2) = New Point(.X + BtnRounding + 1, .Y)
                points(3) = New Point(.Width - BtnRounding - 1, .Y)
                points(4) = New Point(.Width - 1, .Y + BtnRounding)
                points(5) = New Point(.Width - 1, .Height - BtnRounding - 1)
                points(6) = New Point(.Width - BtnRounding - 1, .Height - 1)
                points(7) = New Point(.X + BtnRounding + 1, .Height - 1)
                points(8) = points(0)
            End With

            'coloring first
            If btn.Pressed OrElse (btn.Selected AndAlso btn.Checked) Then
                TopColor0 = Color.Transparent 'sets the background
                BottomColor0 = Color.Transparent
                ' Pressed or hovered-and-checked items, like merely checked ones, use the theme
                ' highlight setting; plain hover uses LightSteelBlue.
                highlightColor = My.Settings.ThemeSelHighlightColor 'highlight selected (mouse hover)
            ElseIf btn.Selected AndAlso Not (btn.Checked) Then
                TopColor0 = Color.Transparent
                BottomColor0 = Color.Transparent
                highlightColor = Color.LightSteelBlue
            ElseIf btn.Checked Then
                TopColor0 = Color.Transparent
                BottomColor0 = Color.Transparent
                highlightColor = My.Settings.ThemeSelHighlightColor
            Else
                ' highlightColor is left unchanged here, but the bar below is drawn only in the
                ' active states, so the stale value is never painted.
                TopColor0 = Color.Transparent
                BottomColor0 = Color.Transparent
            End If

            'coloring preparation /
            Dim g0 As New Drawing2D.LinearGradientBrush(bounds, TopColor0, BottomColor0, LinearGradientMode.Vertical)
            'do the coloring
            Try
                Me.g.FillPolygon(g0, points)
            Finally
                'destruction
                g0.Dispose()
            End Try

            'the outline if mouse is on image
            If btn.Pressed OrElse btn.Checked OrElse btn.Selected Then
                'color the fake 'highlight'
                'define the bottomline and top line of parallellogram
                points = New Point(4) {}
                ' The bar runs from Height-HighLightThickness down to Height and spans the full
                ' width, reusing the shared points field.
                With bounds
                    points(0) = New Point(.X, .Height)
                    points(1) = New Point(.X, .Height - HighLightThickness)
                    points(2) = New Point(.Width - 1, .Height - HighLightThickness)
                    points(3) = New Point(.Width - 1, .Height)
                    points(4) = points(0)
                End With

                ' Same start and end colour, so the bar is solid.
                Dim g1 As New Drawing2D.LinearGradientBrush(bounds, highlightColor, highlightColor, LinearGradientMode.Vertical)
                Try
                    Me.g.FillPolygon(g1, points)
                Finally
                    g1.Dispose()
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same outline as PaintTransButton. Drop-down buttons have no checked state here:
    ''' pressed and hover share BtnSelBackColor, and the outline appears only in those two states.
    ''' </summary>
    Private Sub PaintDDButton(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
        If TypeOf e.Item Is ToolStripDropDownButton Then
            g = e.Graphics
            g.SmoothingMode = SmoothingMode.HighQuality
            tsi = e.Item
            ddbtn = TryCast(tsi, ToolStripDropDownButton)
            bounds = New Rectangle(Point.Empty, tsi.Size) 'e.item.bounds defines the painted square, not the buttonbounds
            points = New Point(8) {}

            With bounds
                points(0) = New Point(.X + 1, .Height - BtnRounding - 1)
                points(1) = New Point(.X + 1, .Y + BtnRounding)
                points(2) = New Point(.X + BtnRounding + 1, .Y)
                points(3) = New Point(.Width - BtnRounding - 1, .Y)
                points(4) = New Point(.Width - 1, .Y + BtnRounding)
                points(5) = New Point(.Width - 1, .Height - BtnRounding - 1)
                points(6) = New Point(.Width - BtnRounding - 1, .Height - 1)
                points(7) = New Point(.X + BtnRounding + 1, .Height - 1)
                points(8) = points(0)
            End With

            'coloring first
            If ddbtn.Pressed Then
                TopColor0 = BtnSelBackColor
                BottomColor0 = BtnSelBackColor
            ElseIf ddbtn.Selected Then
                TopColor0 = BtnSelBackColor
                BottomColor0 = BtnSelBackColor
            Else
                TopColor0 = Color.Transparent
                BottomColor0 = Color.Transparent
            End If

            'coloring preparation /
            Dim g0 As New Drawing2D.LinearGradientBrush(bounds, TopColor0, BottomColor0, LinearGradientMode.Vertical)
            'do the coloring
            Try
                Me.g.FillPolygon(g0, points)
            Finally
                'destruction
                g0.Dispose()
            End Try

            'the outline if mouse is on image
            If ddbtn.Pressed OrElse ddbtn.Selected Then
                g.DrawLines(SelOutlinePen, points)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets the shared fields that PaintItem and PaintSplitArrow rely on. Only the cast that
    ''' matches the item's type is non-Nothing, and PaintItem checks the one relevant to each style.
    ''' </summary>
    Private Sub PrepareOutlineDefinition(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
        g = e.Graphics
        g.SmoothingMode = SmoothingMode.HighQuality
        ts = e.ToolStrip
        tsi = e.Item
        btn = TryCast(tsi, ToolStripButton)
        ddbtn = TryCast(tsi, ToolStripDropDownButton)
        splitbtn = TryCast(tsi, ToolStripSplitButton)
        bounds = New Rectangle(Point.Empty, tsi.Size) 'e.item.bounds defines the painted square, not the buttonbounds
        If e.Item.Tag Is Nothing Then Style = ""
        If e.Item.Tag IsNot Nothing Then Style = CStr(e.Item.Tag)

        ' Each tag selects an outline. L, R, T and B cut corners only on the left, right, top or
        ' bottom, and M is a plain rectangle, so adjacent tagged buttons can form one joined
        ' group.
        Select Case Style
            Case String.Empty 'Tabpages, Panel button
                'function to calculate the outline points
                points = New Point(8) {}

                With bounds
                    points(0) = New Point(.X + 1, .Height - BtnRounding - 1)
                    points(1) = New Point(.X + 1, .Y + BtnRounding)
                    points(2) = New Point(.X + BtnRounding + 1, .Y)
                    points(3) = New Point(.Width - BtnRounding - 1, .Y)
                    points(4) = New Point(.Width - 1, .Y + BtnRounding)
                    points(5) = New Point(.Width - 1, .Height - BtnRounding - 1)
                    points(6) = New Point(.Width - BtnRounding - 1, .Height - 1)
                    points(7) = New Point(.X + BtnRounding + 1, .Height - 1)
                    points(8) = points(0)
                End With

            ' An open path: it starts and ends at y = Height, so the outline has no bottom edge
            ' and the tab meets the content below; FillPolygon still closes it for the fill.
            Case "ddTabStyle"
                'give Left-bottom point, Bottom-left point, Top-left point,  Top-right point, Bottom-right, left-bottom point
                points = New Point(5) {}

                With bounds
                    points(0) = New Point(.X, .Height)
                    points(1) = New Point(.X, .Y + BtnRounding)
                    points(2) = New Point(.X + BtnRounding, .Y)
                    points(3) = New Point(.Width - BtnRounding - 1, .Y)
                    points(4) = New Point(.Width - 1, .Y + BtnRounding)
                    points(5) = New Point(.Width - 1, .Height)
                End With

            Case "ddStandard"
                points = New Point(8) {}

                With bounds
                    points(0) = New Point(.X + 1, .Height - BtnRounding - 1)
                    points(1) = New Point(.X + 1, .Y + BtnRounding)
                    points(2) = New Point(.X + BtnRounding + 1, .Y)
                    points(3) = New Point(.Width - BtnRounding - 1, .Y)
                    points(4) = New Point(.Width - 1, .Y + BtnRounding)
                    points(5) = New Point(.Width - 1, .Height - BtnRounding - 1)
                    points(6) = New Point(.Width - BtnRounding - 1, .Height - 1)
                    points(7) = New Point(.X + BtnRounding + 1, .Height - 1)
                    points(8) = points(0)
                End With

            ' Two closed shapes. p1 covers the button part up to ButtonBounds.Right with only its
            ' left corners cut, and p2 covers the drop-down part from DropDownButtonBounds.Left-1
            ' with only its right corners cut. splitbtn is dereferenced, so this tag must be on a
            ' ToolStripSplitButton.
            Case "splitStandard"
                'part determined by points
                p1 = New Point(6) {}
                p2 = New Point(6) {}

                With bounds
                    p1(0) = New Point(.X + 1, .Height - BtnRounding - 1)
                    p1(1) = New Point(.X + 1, .Y + BtnRounding)
                    p1(2) = New Point(.X + BtnRounding + 1, .Y)
                    p1(3) = New Point(splitbtn.ButtonBounds.Right, .Y)
                    p1(4) = New Point(splitbtn.ButtonBounds.Right, .Height - 1)
                    p1(5) = New Point(.X + BtnRounding + 1, .Height - 1)
                    p1(6) = p1(0)
                    p2(0) = New Point(splitbtn.DropDownButtonBounds.Left - 1, .Y)
                    p2(1) = New Point(splitbtn.DropDownButtonBounds.Right - BtnRounding - 1, .Y)
                    p2(2) = New Point(splitbtn.DropDownButtonBounds.Right - 1, .Y + BtnRounding)
                    p2(3) = New Point(splitbtn.DropDownButtonBounds.Right - 1, .Height - BtnRounding - 1)
                    p2(4) = New Point(splitbtn.DropDownButtonBounds.Right - BtnRounding - 1, .Height - 1)
                    p2(5) = New Point(splitbtn.DropDownButtonBounds.Left - 1, .Height - 1)
                    p2(6) = p2(0)
                End With

            ' Left-end shape: left corners cut, right corners square, starting at .X rather than
            ' .X+1.
            Case "L"
                points = New Point(6) {}

                With bounds
                    points(0) = New Point(.X, .Height - BtnRounding - 1)
                    points(1) = New Point(.X, .Y + BtnRounding)
                    points(2) = New Point(.X + BtnRounding, .Y)
                    points(3) = New Point(.Width - 1, .Y)
                    points(4) = New Point(.Width - 1, .Height - 1)
                    points(5) = New Point(.X + BtnRounding, .Height - 1)
                    points(6) = points(0)
                End With

            ' Middle shape: a plain rectangle with no rounding.
            Case "M"
                points = New Point(4) {}

                With bounds
                    points(0) = New Point(.X, .Height - 1)
                    points(1) = New Point(.X, .Y)
                    points(2) = New Point(.Width - 1, .Y)
                    points(3) = New Point(.Width - 1, .Height - 1)
                    points(4) = points(0)
                End With

            ' Right-end shape: right corners cut, left corners square.
            Case "R"
                points = New Point(6) {}

                With bounds
                    points(0) = New Point(.X, .Height - 1)
                    points(1) = New Point(.X, .Y)
                    points(2) = New Point(.Width - BtnRounding - 1, .Y)
                    points(3) = New Point(.Width - 1, .Y + BtnRounding)
                    points(4) = New Point(.Width - 1, .Height - BtnRounding - 1)
                    points(5) = New Point(.Width - BtnRounding - 1, .Height - 1)
                    points(6) = points(0)
                End With

            ' Top shape: top corners cut, bottom square.
            Case "T"
                points = New Point(6) {}

                With bounds
                    points(0) = New Point(.X, .Height - 1)
                    points(1) = New Point(.X, .Y + BtnRounding)
                    points(2) = New Point(.X + BtnRounding, .Y)
                    points(3) = New Point(.Width - BtnRounding - 1, .Y)
                    points(4) = New Point(.Width - 1, .Y + BtnRounding)
                    points(5) = New Point(.Width - 1, .Height - 1)
                    points(6) = points(0)
                End With

            ' Bottom shape: bottom corners cut, top square.
            Case "B"
                points = New Point(6) {}

                With bounds
                    points(0) = New Point(.X, .Height - BtnRounding - 1)
                    points(1) = New Point(.X, .Y)
                    points(2) = New Point(.Width - 1, .Y)
                    points(3) = New Point(.Width - 1, .Height - BtnRounding - 1)
                    points(4) = New Point(.Width - BtnRounding - 1, .Height - 1)
                    points(5) = New Point(.X + BtnRounding + 1, .Height - 1)
                    points(6) = points(0)
                End With

            ' Any other tag gets the default octagon, but PaintItem has no matching branch, so
            ' such items end up neither filled nor outlined.
            Case Else
                points = New Point(8) {}

                With bounds
                    points(0) = New Point(.X + 1, .Height - BtnRounding - 1)
                    points(1) = New Point(.X + 1, .Y + BtnRounding)
                    points(2) = New Point(.X + BtnRounding + 1, .Y)
                    points(3) = New Point(.Width - BtnRounding - 1, .Y)
                    points(4) = New Point(.Width - 1, .Y + BtnRounding)
                    points(5) = New Point(.Width - 1, .Height - BtnRounding - 1)
                    points(6) = New Point(.Width - BtnRounding - 1, .Height - 1)
                    points(7) = New Point(.X + BtnRounding + 1, .Height - 1)
                    points(8) = points(0)
                End With
        End Select
    End Sub

    ''' <summary>
    ''' Makes three passes over Style: pick colours, fill, then outline. Where the expected cast is
    ''' Nothing, the colour pass skips and TopColor0/BottomColor1 keep whatever the previous paint
    ''' left.
    ''' </summary>
    Private Sub PaintItem(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
        'setting the coloration factors
        Select Case Style
            Case String.Empty 'default button style
                If btn IsNot Nothing Then
                    ' In the default style, every active state (pressed, hovered or checked) gives
                    ' the same LightPink fill.
                    If btn.Pressed OrElse (btn.Selected AndAlso btn.Checked) Then
                        TopColor0 = Color.LightPink
                        BottomColor1 = Color.LightPink
                    ElseIf btn.Selected AndAlso Not (btn.Checked) Then
                        TopColor0 = Color.LightPink
                        BottomColor1 = Color.LightPink
                    ElseIf btn.Checked Then
                        TopColor0 = Color.LightPink
                        BottomColor1 = Color.LightPink
                    Else
                        TopColor0 = Color.Transparent
                        BottomColor1 = Color.Transparent
                    End If
                Else
                    TopColor0 = Color.Transparent
                    BottomColor1 = Color.Transparent
                End If

            ' The tab gradient runs from the button's BackColor at the top to Gainsboro when
            ' pressed or White when hovered. When idle it reverses, going from GhostWhite at the
            ' top to BackColor at the bottom.
            Case "ddTabStyle" 'this is the header
                If ddbtn IsNot Nothing Then
                    If ddbtn.Pressed Then
                        TopColor0 = ddbtn.BackColor
                        BottomColor1 = Color.Gainsboro   'only determines here start gradient
                    ElseIf ddbtn.Selected Then
                        TopColor0 = ddbtn.BackColor
                        BottomColor1 = Color.White 'only determines here start gradient
                    Else
                        TopColor0 = Color.GhostWhite
                        BottomColor1 = ddbtn.BackColor 'only determines here start gradient'set in module
                    End If
                End If

            ' Pressed or hovered gives LightPink on both halves, otherwise transparent.
            Case "splitStandard" 'this is the item where you opt an item of the dd menu
                If splitbtn IsNot Nothing Then
                    If splitbtn.Pressed Then
                        TopColor0 = Color.LightPink
                        BottomColor1 = Color.LightPink
                    ElseIf splitbtn.Selected Then
                        TopColor0 = Color.LightPink
                        BottomColor1 = Color.LightPink
                    Else
                        TopColor0 = Color.Transparent
                        BottomColor1 = Color.Transparent
                    End If
                End If

            Case "ddStandard"
                If ddbtn IsNot Nothing Then
                    If ddbtn.Pressed Then
                        TopColor0 = Color.LightPink
                        BottomColor1 = Color.LightPink
                    ElseIf ddbtn.Selected Then
                        TopColor0 = Color.LightPink
                        BottomColor1 = Color.LightPink
                    Else
                        TopColor0 = Color.Transparent
                        BottomColor1 = Color.Transparent
                    End If
                End If

            ' A checked panel button stays pink even without hover; idle ones take their own
            ' BackColor, so each can carry a distinct resting colour.
            Case "L", "M", "R", "T", "B"
                If btn IsNot Nothing Then
                    If btn.Pressed OrElse btn.Checked Then
                        TopColor0 = Color.LightPink
                        BottomColor1 = Color.LightPink
                    ElseIf btn.Selected AndAlso Not btn.Checked Then
                        TopColor0 = Color.LightPink
                        BottomColor1 = Color.LightPink
                    Else
                        TopColor0 = btn.BackColor
                        BottomColor1 = btn.BackColor
                    End If
                End If
        End Select

        'the actual coloring
        Select Case Style
            ' The brush spans the full item bounds, so the gradient is laid out across the whole
            ' item height.
            Case String.Empty, "ddStandard", "ddTabStyle", "L", "M", "R", "T", "B"
                Dim g0 As New Drawing2D.LinearGradientBrush(bounds, TopColor0, BottomColor1, LinearGradientMode.Vertical)
                'do the coloring
                Try
                    Me.g.FillPolygon(g0, points)
                Finally
                    'destruction
                    g0.Dispose()
                End Try

            ' One brush fills both halves, so their gradients line up as if they were one shape.
            Case "splitStandard"
                Dim g0 As New Drawing2D.LinearGradientBrush(bounds, TopColor0, BottomColor1, LinearGradientMode.Vertical)
                'do the coloring
                Try
                    Me.g.FillPolygon(g0, p1)
                    Me.g.FillPolygon(g0, p2)
                Finally
                    'destruction
                    g0.Dispose()
                End Try
        End Select

        'the outline
        Select Case Style
            Case String.Empty
                If btn IsNot Nothing AndAlso (btn.Pressed OrElse btn.Checked OrElse btn.Selected) Then
                    'only draw borders when not splitbtn.
                    g.DrawLines(SelOutlinePen, points)
                End If

            ' Select Case runs only the first matching branch, so ddTabStyle items get this
            ' unconditional outline and never the state check below.
            Case "ddTabStyle"
                'should always draw an outline
                g.DrawLines(TabOutlinePen, points)

            Case "ddStandard", "ddTabStyle"
                If ddbtn IsNot Nothing Then
                    If ddbtn.Pressed OrElse ddbtn.Selected Then
                        'only draw borders when not splitbtn.
                        g.DrawLines(SelOutlinePen, points)
                    End If
                End If

            ' The outline is drawn on both halves in the same states that get the pink fill.
            Case "splitStandard"
                If splitbtn IsNot Nothing Then
                    If splitbtn.Pressed OrElse splitbtn.Selected Then
                        'only draw borders when not splitbtn.
                        g.DrawLines(SelOutlinePen, p1)
                        g.DrawLines(SelOutlinePen, p2)
                    End If
                End If

            ' The panel outline is drawn in every state, which keeps grouped buttons visibly
            ' joined.
            Case "L", "M", "R", "T", "B"
                If btn IsNot Nothing Then
                    g.DrawLines(BtnPanelOutlinePen, points)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Fills a small dark triangle inside the drop-down part. It reads tsi, which
    ''' PrepareOutlineDefinition set earlier in the same split-button paint.
    ''' </summary>
    Private Sub PaintSplitArrow(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
        Dim splitpen As New Pen(Color.Orange, 1)
        g = e.Graphics
        g.SmoothingMode = SmoothingMode.HighQuality
        bounds = New Rectangle(Point.Empty, tsi.Size)

        splitbtn = TryCast(e.Item, ToolStripSplitButton)
        If splitbtn IsNot Nothing Then
            ' DropDownButtonWidth is forced to 16 on every paint before DropDownButtonBounds is
            ' read for the arrow position.
            splitbtn.DropDownButtonWidth = 16 'This is the standard width if it is not set properly before
            Dim padding As Integer = 4
            'define 3 points for drawing lines
            points = New Point(3) {}
            ' The triangle sits at fixed rows 7 to 12 whatever the item height. Example: with
            ' DropDownButtonBounds.Left = 44 the vertices are (48,7), (54,7) and (51,12).
            points(0) = New Point(splitbtn.DropDownButtonBounds.Left + padding, 7)
            points(1) = New Point(CInt(splitbtn.DropDownButtonBounds.Left + padding + 6), 7)
            points(2) = New Point(CInt(splitbtn.DropDownButtonBounds.Left + padding + 3), 12)
            points(3) = New Point(splitbtn.DropDownButtonBounds.Left + padding, 7)

            Dim c As Color = Color.FromArgb(64, 64, 64)
            Dim b As New SolidBrush(c)

            Try
                Me.g.FillPolygon(b, points)
            Finally
                b.Dispose()
            End Try
        End If
        splitpen.Dispose()
    End Sub

    ''' <summary>
    ''' Uses locals that shadow the shared fields, so menu painting leaves the button painters'
    ''' state untouched. DirectCast means the item must be a ToolStripMenuItem. ForeColor is set to
    ''' DarkSlateGray in every state.
    ''' </summary>
    Protected Overrides Sub OnRenderMenuItemBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
        Dim g As Graphics = e.Graphics
        Dim mi As ToolStripMenuItem = DirectCast(e.Item, ToolStripMenuItem)
        Dim bounds As Rectangle = New Rectangle(Point.Empty, e.Item.Size)
        Dim points As Point() = New Point(8) {}

        With bounds
            points(0) = New Point(.X + 1, .Height - BtnRounding - 1)
            ' Unlike the button outlines, the top edge is inset one pixel (Y+1).
            points(1) = New Point(.X + 1, .Y + BtnRounding + 1)
            points(2) = New Point(.X + BtnRounding + 1, .Y + 1)
            points(3) = New Point(.Width - BtnRounding - 1, .Y + 1)
            points(4) = New Point(.Width - 1, .Y + BtnRounding + 1)
            points(5) = New Point(.Width - 1, .Height - BtnRounding - 1)
            points(6) = New Point(.Width - BtnRounding - 1, .Height - 1)
            points(7) = New Point(.X + BtnRounding + 1, .Height - 1)
            points(8) = points(0)
        End With

        Dim LightColor, DarkColor As Color

        If mi.Pressed Then
            LightColor = Color.LightPink
            DarkColor = Color.LightPink
            mi.ForeColor = Color.DarkSlateGray
        ElseIf mi.Selected Then
            ' Hover fades from LightPink at the top to GhostWhite at the bottom; pressed is solid
            ' LightPink.
            LightColor = Color.LightPink
            DarkColor = Color.GhostWhite
            mi.ForeColor = Color.DarkSlateGray
        Else
            LightColor = Color.Transparent
            DarkColor = Color.Transparent
            mi.ForeColor = Color.DarkSlateGray
        End If

        Dim gradientBrush As LinearGradientBrush = New LinearGradientBrush(bounds, LightColor, DarkColor, LinearGradientMode.Vertical)
        Try
            g.FillPolygon(gradientBrush, points)
        Finally
            gradientBrush.Dispose()
        End Try

        ' The outline appears only while the item is pressed or hovered.
        If mi.Pressed OrElse mi.Selected Then g.DrawLines(TabOutlinePen, points)
    End Sub

    ''' <summary>
    ''' Paints a pink square behind the check image at the item's left edge, then draws e.Image at
    ''' (2,3).
    ''' </summary>
    Protected Overrides Sub OnRenderItemCheck(ByVal e As ToolStripItemImageRenderEventArgs)
        Dim checkPen As Pen = New Pen(Color.LightPink, 1)
        Dim g1 As Graphics = e.Graphics
        Dim bounds As Rectangle = New Rectangle(Point.Empty, e.Item.Size)
        Dim points As Point() = New Point(8) {}
        ' Horizontal extents come from bounds.Height, which makes the box square. Example: height
        ' 22 with BtnRounding 0 spans x 3 to 19 and y 3 to 19.
        points(0) = New Point(bounds.X + 3, bounds.Height - BtnRounding - 3)
        points(1) = New Point(bounds.X + 3, bounds.Y + BtnRounding + 3)
        points(2) = New Point(bounds.X + BtnRounding + 3, bounds.Y + 3)
        points(3) = New Point(bounds.X + bounds.Height - BtnRounding - 3, bounds.Y + 3)
        points(4) = New Point(bounds.X + bounds.Height - 3, bounds.Y + BtnRounding + 3)
        points(5) = New Point(bounds.X + bounds.Height - 3, bounds.Height - BtnRounding - 3)
        points(6) = New Point(bounds.X + bounds.Height - BtnRounding - 3, bounds.Height - 3)
        points(7) = New Point(bounds.X + BtnRounding + 3, bounds.Height - 3)
        points(8) = points(0)

        Dim b0 As LinearGradientBrush = New LinearGradientBrush(bounds, Color.LightPink, Color.LightPink, LinearGradientMode.Vertical)
        Try
            g1.FillPolygon(b0, points)
        Finally
            b0.Dispose()
        End Try

        ' The pen is created on each call, so it is disposed here once drawing is done.
        Try
            g1.DrawLines(checkPen, points)
        Finally
            checkPen.Dispose()
        End Try

        'Draw the checkmark onto the checked item

        g1.DrawImage(e.Image, New Point(2, 3))

    End Sub

    ''' <summary>
    ''' Fills the strip from the origin with the size of AffectedBounds, using the renderer's
    ''' BackColor.
    ''' </summary>
    Protected Overrides Sub OnRenderToolStripBackground(ByVal e As ToolStripRenderEventArgs)
        Dim g As Graphics = e.Graphics
        Dim b As SolidBrush = New SolidBrush(Me.BackColor)
        Dim bounds As Rectangle = New Rectangle(0, 0, e.AffectedBounds.Width, e.AffectedBounds.Height)

        Try
            g.FillRectangle(b, bounds)
        Finally
            b.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Left empty so no strip border is drawn.
    ''' </summary>
    Protected Overrides Sub OnRenderToolStripBorder(ByVal e As ToolStripRenderEventArgs)
    End Sub

    ''' <summary>
    ''' The overflow button keeps the base renderer's look.
    ''' </summary>
    Protected Overrides Sub OnRenderOverflowButtonBackground(ByVal e As ToolStripItemRenderEventArgs)
        MyBase.OnRenderOverflowButtonBackground(e)
    End Sub

#End Region

End Class
