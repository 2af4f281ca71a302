' Turns a ToolStrip into a tab bar in which each ToolStripButton whose Tag is numeric 1 or 2 acts
' as a tab. OnCreateControl installs a TabStripRenderer, records each item's width and sums tab
' and non-tab widths into the thresholds that UpdateTabLayout compares with the strip width on
' each resize and tab click. Depending on that width, tabs keep their natural size, are shrunk in
' proportion to their recorded widths, or are cut to a minimum width with the rest moved to the
' overflow menu. Clicking a tab checks and bolds it and unchecks the others, and with scaling off,
' OnLayoutCompleted hides inactive tabs until the checked one is placed.
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Button
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Tab

Public Class TabStrip
    Inherits ToolStrip

    ''' <summary>
    ''' When False, UpdateTabLayout skips the three width modes and only makes every tab available
    ''' again, leaving OnLayoutCompleted to hide tabs that don't fit.
    ''' </summary>
    Public Property UseScaledTabs As Boolean = True
    ''' <summary>
    ''' Read only in the widest mode: with True the renderer draws tabs fully tabbed even when every
    ''' tab fits at its natural size.
    ''' </summary>
    Public Property AlwaysFullyTabbed As Boolean = False
    ''' <summary>
    ''' Decides whether CanOverflow is switched on in the narrowest mode; with False, tabs that
    ''' don't fit at the minimum width get no overflow menu.
    ''' </summary>
    Public Property UseOverflowMenu As Boolean = True
    Public Property ActiveTabTextInBold As Boolean = True
    Public Property TabsLocatedAtBottom As Boolean = False
    Public Property UseHighlight As Boolean = False

    ''' <summary>
    ''' Used for every tab while tabs keep their natural width, and for the clicked tab and items
    ''' placed in the overflow menu.
    ''' </summary>
    Public ActiveTabTextAllignment As ContentAlignment = ContentAlignment.MiddleCenter
    ''' <summary>
    ''' Used for tabs whose width has been forced below their natural size.
    ''' </summary>
    Public ShrunkTabTextAllignment As ContentAlignment = ContentAlignment.MiddleLeft

    ''' <summary>
    ''' Width in pixels a tab is cut to in the narrowest mode, and the per-tab reserve in
    ''' thresholdMinWidth.
    ''' </summary>
    Private Const btnMinWidth As Integer = 24

    ''' <summary>
    ''' Fixed width given to items once they sit in the overflow menu.
    ''' </summary>
    Private Const btnOverflowWidth As Integer = 200

    ''' <summary>
    ''' Strip width at which all tabs fit at their natural size; above it no shrinking happens.
    ''' </summary>
    Private thresholdWidth As Integer
    ''' <summary>
    ''' Strip width below which tabs cannot all be shrunk and the overflow mode is used.
    ''' </summary>
    Private thresholdMinWidth As Integer
    ''' <summary>
    ''' Sum of the tab widths measured at creation; the denominator for proportional shrinking.
    ''' </summary>
    Private TabsCumWidth As Integer
    ''' <summary>
    ''' Everything that isn't tab body: tab margins, other items with margins, strip padding and
    ''' room for the overflow button.
    ''' </summary>
    Private NonTabsCumWidth As Integer
    ''' <summary>
    ''' Stays 0 until OnCreateControl, so UpdateTabLayout returns early before MyRenderer exists.
    ''' </summary>
    Private TabsCount As Integer

    ''' <summary>
    ''' Width of the clicked tab right after it was autosized and bolded.
    ''' </summary>
    Private ActiveTabWidth As Integer
    Private DefInactiveTabsCumWidth As Integer
    Private CurrentInactiveTabsWidth As Integer
    Private DefTabWidths() As Integer
    ''' <summary>
    ''' Keyed by item so that the scaled width still finds the right default after items are
    ''' reordered; items added after creation fall back to their preferred size.
    ''' </summary>
    Private DefTabWidthsByItem As New System.Collections.Generic.Dictionary(Of ToolStripItem, Integer)

    Public MyRenderer As TabStripRenderer


    Private b_ActiveTab As ToolStripButton = Nothing
    Private b_BackColorTop As Color = Color.Gainsboro
    Private b_BackColorBottom As Color = Color.GhostWhite

    ''' <summary>
    ''' The grip is hidden and overflow is off until UpdateTabLayout turns it on in the narrowest
    ''' mode.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.GripStyle = ToolStripGripStyle.Hidden
        Me.CanOverflow = False
    End Sub

    '''' <summary>
    '''' Returns the Tabbar`s active Tab.
    '''' </summary>
    Public Property ActiveTab As ToolStripButton
        Get
            Return b_ActiveTab
        End Get
        Set(value As ToolStripButton)
            b_ActiveTab = value
            If Me.Created Then
            End If
        End Set
    End Property

    ''' <summary>
    ''' Changes after the control is created are passed on through UpdateRendererParams; before that
    ''' the value is only stored.
    ''' </summary>
    Public Property BackColorTop As Color
        Get
            Return b_BackColorTop
        End Get
        Set(value As Color)
            b_BackColorTop = value
            If Me.Created Then
                UpdateRendererParams()
            End If
        End Set
    End Property

    Public Property BackColorBottom As Color
        Get
            Return b_BackColorBottom
        End Get
        Set(value As Color)
            b_BackColorBottom = value
            If Me.Created Then
                UpdateRendererParams()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The renderer must be assigned before UpdateTabLayout runs, because each layout mode writes
    ''' MyRenderer.FullyTabbed.
    ''' </summary>
    Protected Overrides Sub OnCreateControl()

        MyRenderer = New TabStripRenderer(Me)

        Me.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.Renderer = MyRenderer
        Me.thresholdWidth = 0
        Me.TabsCumWidth = 0
        Me.NonTabsCumWidth = 0
        Me.TabsCount = 0
        Dim ItemsCount As Integer = Me.Items.Count

        ' DefTabWidths is indexed by each item's position in Items when the control is created,
        ' and the scaled layout reads the same widths per item from DefTabWidthsByItem. With no
        ' items it is an empty array.
        ReDim DefTabWidths(ItemsCount - 1)
        DefTabWidthsByItem.Clear()

        For i As Integer = 0 To ItemsCount - 1
            Dim MyItem As ToolStripItem = Me.Items(i)
            DefTabWidths(i) = MyItem.Width
            DefTabWidthsByItem(MyItem) = MyItem.Width
            If MyItem.Visible Then
                ' A tab is a visible ToolStripButton with numeric Tag 1 or 2; hidden items at
                ' creation count toward no width at all.
                If TypeOf MyItem Is ToolStripButton AndAlso IsNumeric(MyItem.Tag) Then
                    If CInt(MyItem.Tag) = 1 OrElse CInt(MyItem.Tag) = 2 Then
                        Dim MyButton As ToolStripButton = DirectCast(MyItem, ToolStripButton)
                        MyButton.CheckOnClick = False
                        MyButton.AutoSize = True
                        ' Top and bottom margins are zeroed so tabs take the full strip height.
                        MyButton.Margin = New Padding(MyButton.Margin.Left, 0, MyButton.Margin.Right, 0)
                        MyButton.Overflow = ToolStripItemOverflow.AsNeeded
                        Me.TabsCumWidth += MyButton.Width
                        Me.NonTabsCumWidth += (MyButton.Margin.Left + MyButton.Margin.Right)
                        Me.TabsCount += 1
                        ' Skips the non-tab branch so a tab's width is not counted again in
                        ' NonTabsCumWidth.
                        Continue For
                    End If
                End If
                ' Non-tab items never overflow, so only tabs can move into the overflow menu.
                MyItem.Overflow = ToolStripItemOverflow.Never
                Me.NonTabsCumWidth += (MyItem.Margin.Left + MyItem.Margin.Right + MyItem.Width)
            End If
        Next

        Me.NonTabsCumWidth += (Me.Padding.Left + Me.Padding.Right + 26) ' last is the width of the overflow button
        ' Example: three 80-pixel tabs with zero side margins, no other items and padding 2 on
        ' each side give TabsCumWidth 240, NonTabsCumWidth 0+4+26 = 30 and thresholdWidth 244.
        Me.thresholdWidth = Me.TabsCumWidth + Me.NonTabsCumWidth - 26 ' last is the width of the overflow button 
        UpdateTabLayout()

        MyBase.OnCreateControl()
    End Sub

    Public Sub UpdateRendererParams()

    End Sub

    Protected Overrides Sub OnItemClicked(e As System.Windows.Forms.ToolStripItemClickedEventArgs)
        ' Runs before the base raises ItemClicked, so handlers already see the new checked tab and
        ' layout.
        HighlightNaviMenuItem(e.ClickedItem)
        MyBase.OnItemClicked(e)
    End Sub

    Private Sub HighlightNaviMenuItem(ByVal ActiveItem As ToolStripItem)

        ' Stays Nothing unless the clicked item is a tab, in which case nothing below runs.
        Dim ToolStripItem As ToolStripButton = Nothing
        If TypeOf ActiveItem Is ToolStripButton AndAlso
            IsNumeric(ActiveItem.Tag) Then
            If CInt(ActiveItem.Tag) = 1 OrElse CInt(ActiveItem.Tag) = 2 Then
                ToolStripItem = DirectCast(ActiveItem, ToolStripButton)

                'Zurücksetzen aller Items
                For Each Active As ToolStripItem In Me.Items
                    If Active Is ActiveItem Then Continue For
                    If Not TypeOf Active Is ToolStripButton Then Continue For
                    If Not IsNumeric(Active.Tag) Then Continue For
                    Dim ToolStripItem1 As ToolStripButton = DirectCast(Active, ToolStripButton)
                    If CInt(ToolStripItem1.Tag) = 1 OrElse CInt(ToolStripItem1.Tag) = 2 Then
                        ToolStripItem1.Checked = False
                        ToolStripItem1.Font = New Font(ToolStripItem1.Font, FontStyle.Regular)
                        ' Inactive tabs may overflow again, while the clicked tab is set to Never
                        ' below so it stays on the strip.
                        ToolStripItem1.Overflow = ToolStripItemOverflow.AsNeeded
                    End If
                Next
                'Setzen des ausgesuchten Items
                With ToolStripItem
                    .Checked = True
                    If ActiveTabTextInBold Then
                        .Font = New Font(.Font, FontStyle.Bold)
                    End If
                    .AutoSize = True
                    .Overflow = ToolStripItemOverflow.Never
                    .TextAlign = ActiveTabTextAllignment
                    ' Read after AutoSize and the bold font are applied, so it holds the width
                    ' with bold text.
                    ActiveTabWidth = .Width
                End With
                ActiveTab = ToolStripItem

                ' Relayout follows the font change because a bold tab can be wider and shift the
                ' strip across a threshold.
                UpdateTabLayout()
                Me.Refresh()
            End If
        End If
    End Sub

    Protected Overrides Sub OnSizeChanged(ByVal e As System.EventArgs)
        UpdateTabLayout()
        MyBase.OnSizeChanged(e)
    End Sub

    Private Sub UpdateTabLayout()
        If Me.TabsCount >= 2 Then 'ab zwei Tabs(Buttons) ist das Umschlaten sinnvoll. gibt's auch nur einen gibt's ja auch nichts zum umschalten
            ' With the example above, thresholdMinWidth = 30 + 3*24 = 102, so widths 103 to 244
            ' use proportional shrinking and widths up to 102 use the overflow mode.
            Me.thresholdMinWidth = Me.NonTabsCumWidth + (Me.TabsCount * btnMinWidth)
            If UseScaledTabs Then
                If Me.Width > thresholdWidth Then
                    'Nicht geTabt, solange möglich
                    If AlwaysFullyTabbed = True Then
                        MyRenderer.FullyTabbed = True
                    Else
                        MyRenderer.FullyTabbed = False
                    End If

                    Me.CanOverflow = False
                    For Each Tab As ToolStripItem In Me.Items
                        If TypeOf Tab Is ToolStripButton AndAlso
                            IsNumeric(Tab.Tag) Then
                            Dim Tab1 As ToolStripButton = DirectCast(Tab, ToolStripButton)
                            If CInt(Tab1.Tag) = 1 OrElse CInt(Tab1.Tag) = 2 Then
                                Tab1.AutoSize = True
                                Tab1.TextAlign = Me.ActiveTabTextAllignment
                            End If
                        End If
                    Next
                    ToggleSeparators(False)
                ElseIf Me.Width > thresholdMinWidth Then
                    'TabbingModus wird verwendet solange es möglich ist
                    DefInactiveTabsCumWidth = TabsCumWidth
                    ' The 24 added back offsets part of the overflow-button reserve in
                    ' NonTabsCumWidth; for a width of 200 in the example this gives 200 - 30 + 24
                    ' = 194.
                    CurrentInactiveTabsWidth = Me.Width - NonTabsCumWidth + btnMinWidth
                    MyRenderer.FullyTabbed = True
                    Me.CanOverflow = False
                    For Each Tab As ToolStripItem In Me.Items
                        If TypeOf Tab Is ToolStripButton AndAlso
                           IsNumeric(Tab.Tag) Then
                            Dim Tab1 As ToolStripButton = DirectCast(Tab, ToolStripButton)
                            If CInt(Tab1.Tag) = 1 OrElse CInt(Tab1.Tag) = 2 Then
                                Tab1.AutoSize = False
                                Dim DefWidth As Integer
                                If Not DefTabWidthsByItem.TryGetValue(Tab1, DefWidth) Then DefWidth = Tab1.GetPreferredSize(Size.Empty).Width
                                ' Each tab gets its share of the available width in proportion to
                                ' its default width; 194 / 240 * 80 = 64.67, which is rounded to
                                ' 65 on assignment to the Integer Width.
                                Tab1.Width = CurrentInactiveTabsWidth / DefInactiveTabsCumWidth * DefWidth
                                Tab1.TextAlign = Me.ShrunkTabTextAllignment
                            End If
                        End If
                    Next
                    ToggleSeparators(True)
                Else
                    'Überlaufmenu wird verwendet
                    MyRenderer.FullyTabbed = True
                    If UseOverflowMenu Then
                        Me.CanOverflow = True
                    Else
                        Me.CanOverflow = False
                    End If
                    For Each Tab As ToolStripItem In Me.Items
                        ' Tabs still on the strip shrink to btnMinWidth; items already in the
                        ' overflow menu are widened instead so their text is readable there.
                        If Tab.Placement = ToolStripItemPlacement.Main Then
                            If TypeOf Tab Is ToolStripButton AndAlso
                                IsNumeric(Tab.Tag) Then
                                Dim Tab1 As ToolStripButton = DirectCast(Tab, ToolStripButton)
                                If CInt(Tab1.Tag) = 1 OrElse CInt(Tab1.Tag) = 2 Then
                                    Tab1.AutoSize = False
                                    Tab1.Width = btnMinWidth
                                    Tab1.TextAlign = Me.ShrunkTabTextAllignment
                                End If
                            End If
                        ElseIf Tab.Placement = ToolStripItemPlacement.Overflow Then
                            Tab.AutoSize = False
                            Tab.Width = btnOverflowWidth
                            Tab.TextAlign = Me.ActiveTabTextAllignment
                        End If
                    Next
                    ToggleSeparators(True)
                End If
            Else
                ' All tabs are made available again so that OnLayoutCompleted can decide afresh
                ' which inactive tabs to hide at the current width.
                For Each Tab As ToolStripItem In Me.Items
                    If TypeOf Tab Is ToolStripButton AndAlso
                           IsNumeric(Tab.Tag) Then
                        Dim Tab1 As ToolStripButton = DirectCast(Tab, ToolStripButton)
                        If CInt(Tab1.Tag) = 1 OrElse CInt(Tab1.Tag) = 2 Then
                            Tab1.Available = True
                        End If
                    End If
                Next
            End If
            Me.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Separators show only in the shrunk and overflow modes and are hidden when tabs keep their
    ''' natural width.
    ''' </summary>
    Private Sub ToggleSeparators(ByVal OnOff As Boolean)
        For Each Tab As ToolStripItem In Me.Items
            If TypeOf Tab Is ToolStripSeparator Then
                Tab.Visible = OnOff
            End If
        Next
    End Sub
    Protected Overrides Sub OnLayoutCompleted(e As EventArgs)
        If UseScaledTabs = False Then
            ' Placement None means the checked tab found no room on the strip in the layout just
            ' completed.
            If ActiveTabButton() IsNot Nothing AndAlso ActiveTabButton.Placement = ToolStripItemPlacement.None Then 'To be fair, we can`t be sure that ActiveTabButton is always of type ToolStripButton since their might be views with no active window open?
                For Each Tab As ToolStripItem In Me.Items
                    If TypeOf Tab Is ToolStripButton Then
                        Dim Tab1 As ToolStripButton = DirectCast(Tab, ToolStripButton)
                        If IsNumeric(Tab.Tag) Then
                            If CInt(Tab.Tag) = 1 OrElse CInt(Tab.Tag) = 2 Then
                                If Tab1.Checked = False AndAlso Tab1.Available = True AndAlso Tab1.Placement = ToolStripItemPlacement.Main Then
                                    ' Only the first unchecked tab on the strip is hidden per
                                    ' pass; changing Available triggers another layout, so passes
                                    ' repeat until the checked tab gets a place or no unchecked
                                    ' tab is left on the strip.
                                    Tab1.Available = False
                                    Exit For
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        End If
        MyBase.OnLayoutCompleted(e)
    End Sub

    ''' <summary>
    ''' Returns the first checked tab in item order, or Nothing when no tab is checked.
    ''' </summary>
    Private Function ActiveTabButton() As ToolStripButton
        For Each Tab As ToolStripItem In Me.Items
            If TypeOf Tab Is ToolStripButton AndAlso IsNumeric(Tab.Tag) Then
                Dim TabButton As ToolStripButton = DirectCast(Tab, ToolStripButton)
                If CInt(TabButton.Tag) = 1 OrElse CInt(TabButton.Tag) = 2 Then
                    If TabButton.Checked Then
                        Return TabButton
                    End If
                End If
            End If
        Next
        Return Nothing
    End Function

    Protected Overrides Sub OnMouseUp(ByVal mea As System.Windows.Forms.MouseEventArgs)

        MyBase.OnMouseUp(mea)
        ' Right-clicking a button selects it like a left click, and right-clicking empty strip
        ' area closes any open context menu.
        If mea.Button = System.Windows.Forms.MouseButtons.Right Then
            Dim userLocation As Point = mea.Location
            Dim itemUnderMouse As ToolStripItem = Me.GetItemAt(userLocation)
            If itemUnderMouse Is Nothing Then
                If Not Me.ContextMenuStrip Is Nothing Then
                    Me.ContextMenuStrip.Close()
                End If
            Else
                If TypeOf itemUnderMouse Is ToolStripButton Then
                    CommonFunctionsHelper.PerformItemClick(itemUnderMouse)
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Any checked ToolStripButton being removed clears ActiveTab, whatever its Tag, so the
    ''' property never points at an item no longer in the strip.
    ''' </summary>
    Private Sub TabStrip_ItemRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemEventArgs) Handles Me.ItemRemoved
        Dim Tab As ToolStripButton = TryCast(e.Item, ToolStripButton)
        If Tab IsNot Nothing Then
            If Tab.Checked Then
                Me.ActiveTab = Nothing
            End If
        End If
    End Sub

End Class
