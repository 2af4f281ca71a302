''' <summary>
''' A ToolStrip that lays out tab buttons like a ribbon header, treating any ToolStripButton whose
''' Tag is the number 1 or 2 as a tab. OnCreateControl measures each item's width once, sums tab and
''' non-tab widths, and derives the thresholds that UpdateTabLayout compares against the strip
''' width. That layout runs on creation, on every resize and after each tab click. Tabs then appear
''' full size, shrunk in proportion, or shrunk to a minimum with an optional overflow menu. Clicking
''' a tab checks and pins it and unchecks the rest, and the renderer's FullyTabbed flag follows the
''' chosen mode.
''' </summary>
Public Class RibbonMenuStrip
    Inherits System.Windows.Forms.ToolStrip

    ''' <summary>
    ''' Width of each tab in minimum mode; it is also added back in the scaled-mode width
    ''' calculation.
    ''' </summary>
    Const btnMinWidth As Int32 = 24
    ''' <summary>
    ''' Width given to any item the ToolStrip has moved into the overflow menu in minimum mode.
    ''' </summary>
    Const btnOverflowWidth As Int32 = 200

    'Properties
    Public Property UseScaledTabs As Boolean = True
    ''' <summary>
    ''' Read only in full-size mode; the scaled and minimum modes always set FullyTabbed to True.
    ''' </summary>
    Property AlwaysFullyTabbed As Boolean = False
    ''' <summary>
    ''' Consulted only in minimum mode, where it decides whether CanOverflow is turned on.
    ''' </summary>
    Property UseOverflowMenu As Boolean = True

    Property ActiveTabTextInBold As Boolean = True
    ''' <summary>
    ''' Applied to the clicked tab, to every tab in full-size mode and to items shown in the
    ''' overflow menu.
    ''' </summary>
    Public ActiveTabTextAllignment As ContentAlignment = ContentAlignment.MiddleCenter
    Public ShrunkTabTextAllignment As ContentAlignment = ContentAlignment.MiddleLeft

    'Layout state
    Dim thresholdWidth As Int32
    ''' <summary>
    ''' NonTabsCumWidth plus btnMinWidth per tab; below or at this width the minimum mode is used.
    ''' </summary>
    Dim thresholdMinWidth As Int32
    ''' <summary>
    ''' Sum of the visible tabs' widths measured at creation; it is the denominator of the scaling
    ''' ratio.
    ''' </summary>
    Dim TabsCumWidth As Int32
    ''' <summary>
    ''' Everything that does not shrink: non-tab item widths, all margins, strip padding and 26
    ''' extra pixels.
    ''' </summary>
    Dim NonTabsCumWidth As Int32
    Dim TabsCount As Int32

    Dim ActiveTabWidth As Int32
    ''' <summary>
    ''' Copy of TabsCumWidth used as the base of the scaling ratio.
    ''' </summary>
    Dim DefInactiveTabsCumWidth As Int32
    ''' <summary>
    ''' Width available to tabs in scaled mode, the numerator of the scaling ratio.
    ''' </summary>
    Dim CurrentInactiveTabsWidth As Int32

    ''' <summary>
    ''' Width of every item, tab or not, indexed by its position in Items, so IndexOf can look up a
    ''' tab's original width.
    ''' </summary>
    Dim DefTabWidths() As Int32

    'Handles
    Public MyRenderer As RibbonMenuStripRenderer

    'Renderer params
    Dim b_BackColorTop As Color = Color.Gainsboro
    Public Property BackColorTop() As Color
        Get
            Return Me.b_BackColorTop
        End Get
        Set(ByVal value As Color)
            Me.b_BackColorTop = value

            ' Before creation the value is only stored, because the renderer is built in
            ' OnCreateControl.
            If Me.Created Then
                Me.UpdateRendererParams()
            End If
        End Set
    End Property

    Dim b_BackColorBottom As Color = Color.GhostWhite
    Public Property BackColorBottom() As Color
        Get
            Return Me.b_BackColorBottom
        End Get
        Set(ByVal value As Color)
            Me.b_BackColorBottom = value

            If Me.Created Then
                Me.UpdateRendererParams()
            End If
        End Set
    End Property

    'Public methods
    Public Sub New()
        MyBase.New()
        ' The grip is hidden and overflow starts off; UpdateTabLayout switches CanOverflow on only
        ' in minimum mode.
        MyBase.GripStyle = ToolStripGripStyle.Hidden
        MyBase.CanOverflow = False
    End Sub

    Protected Overrides Sub OnCreateControl()
        MyRenderer = New RibbonMenuStripRenderer
        MyBase.RenderMode = ToolStripRenderMode.ManagerRenderMode
        MyBase.Renderer = MyRenderer

        thresholdWidth = 0
        TabsCumWidth = 0
        NonTabsCumWidth = 0
        TabsCount = 0

        Dim LoopTo As Int32 = Items.Count()
        ' One slot per item, including invisible and non-tab items; with no items this gives an
        ' empty array.
        ReDim DefTabWidths(LoopTo - 1)

        For i As Int32 = 0 To LoopTo - 1
            Dim ActItem As ToolStripItem = Me.Items.Item(i)
            DefTabWidths(i) = ActItem.Width

            ' Invisible items still get a width slot but add nothing to the sums.
            If ActItem.Visible Then
                If TypeOf ActItem Is ToolStripButton AndAlso IsNumeric(ActItem.Tag) Then
                    If CInt(ActItem.Tag) = 1 OrElse CInt(ActItem.Tag) = 2 Then
                        Dim tmpBtn As ToolStripButton = CType(ActItem, ToolStripButton)
                        ' Checking is handled by HighlightNaviMenuItem, so clicking the active tab
                        ' again cannot uncheck it.
                        tmpBtn.CheckOnClick = False
                        tmpBtn.AutoSize = True
                        ' Vertical margins are zeroed, while horizontal margins are kept and
                        ' counted as fixed width below.
                        tmpBtn.Margin = New Padding(tmpBtn.Margin.Left, 0, tmpBtn.Margin.Right, 0)
                        tmpBtn.Overflow = ToolStripItemOverflow.AsNeeded

                        TabsCumWidth += tmpBtn.Width
                        ' Tab margins count as fixed width, so the scaling ratio only stretches
                        ' the tab bodies.
                        NonTabsCumWidth += tmpBtn.Margin.Left + tmpBtn.Margin.Right
                        TabsCount += 1

                    Else
                        ' Non-tab items are never pushed into the overflow menu.
                        ActItem.Overflow = ToolStripItemOverflow.Never
                        NonTabsCumWidth += ActItem.Margin.Left + ActItem.Margin.Right + ActItem.Width
                    End If

                Else
                    ActItem.Overflow = ToolStripItemOverflow.Never
                    NonTabsCumWidth += ActItem.Margin.Left + ActItem.Margin.Right + ActItem.Width
                End If

            End If
        Next

        ' Example: tabs summing 300 and other items plus padding of 80 give NonTabsCumWidth 106
        ' and thresholdWidth 380, so full-size mode needs strictly more than the natural width,
        ' without the 26-pixel allowance.
        NonTabsCumWidth += Me.Padding.Left + Me.Padding.Right + 26
        thresholdWidth = TabsCumWidth + NonTabsCumWidth - 26

        ' Layout is applied before the base call, so tabs are sized before the control finishes
        ' creation.
        Me.UpdateTabLayout()
        MyBase.OnCreateControl()
    End Sub

    Sub UpdateRendererParams()

    End Sub

    Protected Overrides Sub OnItemClicked(ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)
        ' Highlighting runs before the base method raises ItemClicked, so handlers already see the
        ' new checked tab.
        HighlightNaviMenuItem(e.ClickedItem)
        MyBase.OnItemClicked(e)
    End Sub

    Private Sub HighlightNaviMenuItem(ByVal ActiveItem As ToolStripItem)
        Dim ActiveTabToBeChanged As ToolStripButton = Nothing

        If TypeOf ActiveItem Is ToolStripButton AndAlso IsNumeric(ActiveItem.Tag) Then
            If CInt(ActiveItem.Tag) = 1 OrElse CInt(ActiveItem.Tag) = 2 Then
                ActiveTabToBeChanged = ActiveItem

                Dim tmpTab As ToolStripItem
                Dim tmpButton As ToolStripButton

                'Loop through all tab buttons
                For Each tmpTab In Items
                    ' The other tabs go back to AsNeeded, so they can move to the overflow menu
                    ' while the active one is pinned.
                    If tmpTab IsNot ActiveItem AndAlso TypeOf tmpTab Is ToolStripButton AndAlso IsNumeric(tmpTab.Tag) Then
                        tmpButton = CType(tmpTab, ToolStripButton)

                        If CInt(tmpButton.Tag) = 1 OrElse CInt(tmpButton.Tag) = 2 Then
                            tmpButton.Checked = False
                            ' A new Font is made only when the style differs, so repeated clicks
                            ' do not keep allocating fonts.
                            If tmpButton.Font.Style <> FontStyle.Regular Then
                                tmpButton.Font = New Font(tmpButton.Font, FontStyle.Regular)
                            End If
                            tmpButton.Overflow = ToolStripItemOverflow.AsNeeded
                        End If
                    End If
                Next

                'Make the active button to be checked (highlighted)
                With ActiveTabToBeChanged
                    .Checked = True

                    If ActiveTabTextInBold = True AndAlso .Font.Style <> FontStyle.Bold Then
                        .Font = New Font(.Font, FontStyle.Bold)
                    End If
                    'Unhide it and give it max width
                    .AutoSize = True
                    ' Never keeps the active tab on the strip, even when other tabs go into the
                    ' overflow menu.
                    .Overflow = ToolStripItemOverflow.Never
                    .TextAlign = ActiveTabTextAllignment

                    ActiveTabWidth = .Width
                End With

                ' The layout is redone because the active tab's bold text and AutoSize may have
                ' changed its width.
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
        ' With fewer than two tabs nothing is resized or refreshed.
        If TabsCount >= 2 Then
            ' Example: NonTabsCumWidth 106 and 4 tabs give 106 + 4*24 = 202.
            thresholdMinWidth = NonTabsCumWidth + (TabsCount * btnMinWidth)

            If UseScaledTabs = True Then

                ' Strictly wider than the natural width: tabs take their auto size and separators
                ' are hidden.
                If Me.Width > thresholdWidth Then 'Full size tabs
                    If AlwaysFullyTabbed = True Then
                        MyRenderer.FullyTabbed = True
                    Else
                        MyRenderer.FullyTabbed = False
                    End If
                    MyBase.CanOverflow = False

                    Dim tmpItem As ToolStripItem
                    For Each tmpItem In Items
                        If TypeOf tmpItem Is ToolStripButton AndAlso IsNumeric(tmpItem.Tag) Then
                            Dim tmpButton As ToolStripButton = CType(tmpItem, ToolStripButton)

                            If CInt(tmpButton.Tag) = 1 OrElse CInt(tmpButton.Tag) = 2 Then
                                tmpButton.AutoSize = True
                                tmpButton.TextAlign = ActiveTabTextAllignment
                            End If
                        End If
                    Next
                    ToggleSeparators(False)

                ElseIf Me.Width > thresholdMinWidth Then 'Scaled tabs
                    DefInactiveTabsCumWidth = TabsCumWidth
                    ' Example: width 300 and NonTabsCumWidth 106 give 300 - 106 + 24 = 218 for the
                    ' tabs.
                    CurrentInactiveTabsWidth = Me.Width - NonTabsCumWidth + btnMinWidth

                    MyRenderer.FullyTabbed = True
                    MyBase.CanOverflow = False

                    Dim tmpItem As ToolStripItem
                    For Each tmpItem In Items
                        If TypeOf tmpItem Is ToolStripButton AndAlso IsNumeric(tmpItem.Tag) Then
                            Dim tmpButton As ToolStripButton = CType(tmpItem, ToolStripButton)
                            If CInt(tmpButton.Tag) = 1 OrElse CInt(tmpButton.Tag) = 2 Then
                                tmpButton.AutoSize = False
                                ' Continuing the example with TabsCumWidth 300, a tab first
                                ' measured at 100 gets 218/300*100 = 72.67, stored as 73 once the
                                ' Double becomes an Integer.
                                tmpButton.Width = (CurrentInactiveTabsWidth / DefInactiveTabsCumWidth) * DefTabWidths(Items.IndexOf(tmpButton))
                                tmpButton.TextAlign = ShrunkTabTextAllignment
                            End If
                        End If
                    Next
                    ToggleSeparators(True)

                Else 'Minimum sho all tabs scaled to minumim width
                    MyRenderer.FullyTabbed = True
                    If UseOverflowMenu = True Then
                        MyBase.CanOverflow = True
                    Else
                        MyBase.CanOverflow = False
                    End If

                    Dim tmpItem As ToolStripItem
                    For Each tmpItem In Items
                        ' Placement comes from the previous layout pass, so overflow items are
                        ' restyled from where the ToolStrip last put them.
                        If tmpItem.Placement = ToolStripItemPlacement.Main Then
                            If TypeOf tmpItem Is ToolStripButton AndAlso IsNumeric(tmpItem.Tag) Then
                                Dim tmpButton As ToolStripButton = CType(tmpItem, ToolStripButton)
                                If CInt(tmpButton.Tag) = 1 OrElse CInt(tmpButton.Tag) = 2 Then
                                    tmpButton.AutoSize = False
                                    tmpButton.Width = btnMinWidth
                                    tmpButton.TextAlign = ShrunkTabTextAllignment
                                End If
                            End If

                        ElseIf tmpItem.Placement = ToolStripItemPlacement.Overflow Then
                            ' This applies to every overflowed item, not only tabs.
                            tmpItem.AutoSize = False
                            tmpItem.Width = btnOverflowWidth
                            tmpItem.TextAlign = ActiveTabTextAllignment
                        End If
                    Next
                    ToggleSeparators(True)
                End If

            Else  'Tabs are not scaled
                ' Without scaling, all tabs are made available again; OnLayoutCompleted then hides
                ' some until the active tab fits.
                Dim tmpItem As ToolStripItem
                For Each tmpItem In Items
                    If TypeOf (tmpItem) Is ToolStripButton AndAlso IsNumeric(tmpItem.Tag) Then
                        Dim tmpButton As ToolStripButton = CType(tmpItem, ToolStripButton)
                        If CInt(tmpButton.Tag) = 1 OrElse CInt(tmpButton.Tag) = 2 Then
                            tmpButton.Available = True
                        End If
                    End If
                Next

            End If

            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Separators show in scaled and minimum modes and hide in full-size mode.
    ''' </summary>
    Private Sub ToggleSeparators(ByVal OnOff As Boolean)
        Dim tmpItem As ToolStripItem
        For Each tmpItem In Items
            If TypeOf (tmpItem) Is ToolStripSeparator Then
                tmpItem.Visible = OnOff
            End If
        Next
    End Sub

    Protected Overrides Sub OnLayoutCompleted(ByVal e As System.EventArgs)

        ' Placement None means the active tab found no room on the strip after the last layout.
        If Not UseScaledTabs AndAlso ActiveTabButton IsNot Nothing AndAlso ActiveTabButton.Placement = ToolStripItemPlacement.None Then
            Dim tmpItem As ToolStripItem
            For Each tmpItem In Items
                If TypeOf tmpItem Is ToolStripButton Then
                    Dim tmpButton As ToolStripButton = CType(tmpItem, ToolStripButton)

                    If IsNumeric(tmpItem.Tag) Then
                        If CInt(tmpItem.Tag) = 1 OrElse CInt(tmpItem.Tag) = 2 Then
                            'Hide only the first unchecked available button in Main with ID of 1 or 2
                            If Not tmpButton.Checked AndAlso tmpButton.Available AndAlso tmpButton.Placement = ToolStripItemPlacement.Main Then
                                tmpButton.Available = False
                                ' At most one tab is hidden per layout pass; hiding it changes the
                                ' layout, so later passes can hide more until the active tab is
                                ' placed.
                                Exit For
                            End If
                        End If
                    End If
                End If
            Next
        End If

        MyBase.OnLayoutCompleted(e)
    End Sub

    ''' <summary>
    ''' Returns the first checked tab in Items order, or Nothing when no tab is checked.
    ''' </summary>
    Private Function ActiveTabButton() As ToolStripButton
        Dim tmpItem As ToolStripItem

        For Each tmpItem In Items
            If TypeOf tmpItem Is ToolStripButton AndAlso IsNumeric(tmpItem.Tag) Then
                Dim tmpButton As ToolStripButton = CType(tmpItem, ToolStripButton)
                If CInt(tmpButton.Tag) = 1 OrElse CInt(tmpButton.Tag) = 2 Then
                    If tmpButton.Checked Then
                        Return tmpButton
                    End If
                End If
            End If
        Next

        Return Nothing
    End Function

    Private Sub RibbonMenuStrip_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.FontChanged
        For Each btnTemp As ToolStripItem In Items
            ' Each item keeps its own font family but takes the strip's size; this constructor
            ' gives regular style, so the active tab loses its bold until it is clicked again.
            btnTemp.Font = New Font(btnTemp.Font.FontFamily, Font.Size)
        Next
    End Sub

End Class
