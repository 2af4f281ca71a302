' Acts as the application's main window. It themes the borderless chrome and builds the ribbon,
' the open and create screens and the content controls on load, then loads a database at startup.
' The content area is swapped between the folder, list, preview and category views whenever a tab
' or tree node is picked. Each SwitchMainPanel overload sets CurNodeGuid, CurObjectGuid and
' CurMenuTab, chooses the visible tabs, rebuilds the list and previewer, and restores the details
' pane from the matching view-info row; DoLayout then resizes the layout rows. Global hot keys
' append a captured selection or screenshot as a new row to a configured list.
Imports qbInteraction
Imports System.IO

Public Class MainWindow
    ''' <summary>
    ''' Created in MainWindow_Load rather than the constructor, so anything running before Load sees
    ''' Nothing; DoLayout checks for that.
    ''' </summary>
    Public Ribbons As RibbonsControl
    Friend CreateDbScr As CreateDbScreen
    Public OpenDbScr As OpenDbScreen
    ''' <summary>
    ''' Replaced by CreateAndInitializeListViewCtrl on every list switch; because it is WithEvents,
    ''' assigning a new instance rewires the LoadingStarted, LoadingCompleted and
    ''' SelectedEntryChanged handlers to it.
    ''' </summary>
    Public WithEvents MyListViewCtrl As ListViewControl
    ''' <summary>
    ''' Hosted as a non-top-level form inside SplitContainerRight.Panel2 and recreated with each
    ''' list control.
    ''' </summary>
    Public MyPreviewer As ListEntryForm
    Public MyCategoriesCtrl As CategoriesControl
    Public MyFolderCtrl As FolderControl
    ''' <summary>
    ''' Declared WithEvents so that HotKeyPressed reaches hotkeys_HotKeyPressed; FormClosing
    ''' unregisters the keys.
    ''' </summary>
    Friend WithEvents hotkeys As New HotKeysHelper


    ''' <summary>
    ''' Set to True only when FormClosing cancels the close because the list control's background
    ''' worker is busy; nothing in this class clears it.
    ''' </summary>
    Public ReqTermination As Boolean

    ''' <summary>
    ''' Identifies the selected tree node, with Guid.Empty meaning none. Each view-info lookup tries
    ''' this first and falls back to CurObjectGuid.
    ''' </summary>
    Public CurNodeGuid As Guid
    Public CurObjectGuid As Guid
    ''' <summary>
    ''' The tab most recently handled by SwitchMainPanel(ToolStripItem); a repeat of the same tab is
    ''' ignored, and FormClosing checks whether it is the File tab.
    ''' </summary>
    Public CurMenuTab As ToolStripItem
    Private MyRenderer As BorderlessFormHelper
    Private dgvLeftRenderer As DgvRenderer
    Private tsList() As ToolStrip
    ''' <summary>
    ''' Raised only by SplitterMoving (a user drag), so SplitterMoved persists the height for drags
    ''' and not when code assigns SplitterDistance; it is cleared before that assignment so the
    ''' assignment's own SplitterMoved does nothing.
    ''' </summary>
    Private splitterEventLock As Boolean

    Private b_DetailsPanelState As DetailsPanelStateEnum
    ''' <summary>
    ''' Off collapses SplitContainerRight.Panel2. Bottom shows it with horizontal orientation and
    ''' Right shows it with vertical orientation.
    ''' </summary>
    Public Enum DetailsPanelStateEnum
        Off = 0
        Bottom = 1
        Right = 2
    End Enum
    ''' <summary>
    ''' Keeps the pane, the two ribbon toggle buttons and the ViewRightPaneYN/ViewBottomPaneYN flags
    ''' of the current view row in step. Setting the same value again still rewrites them.
    ''' </summary>
    Public Property DetailsPanelState() As DetailsPanelStateEnum
        Get
            Return b_DetailsPanelState
        End Get
        Set(ByVal value As DetailsPanelStateEnum)
            'Save State to TreeData 
            b_DetailsPanelState = value
            ' Same lookup as elsewhere in the class: node GUID first, then object GUID; with
            ' neither set the flags are not stored but the pane still changes.
            Dim CurViewRow As DataRow
            If CurNodeGuid <> Guid.Empty Then
                CurViewRow = TreeData.dtViewInfo.Rows.Find(CurNodeGuid)
            ElseIf CurObjectGuid <> Guid.Empty Then
                CurViewRow = TreeData.dtViewInfo.Rows.Find(CurObjectGuid)
            Else
                CurViewRow = Nothing
            End If
            ' Fixing Panel2 keeps the details pane at its size when the window resizes, so only
            ' the list pane grows or shrinks.
            SplitContainerRight.FixedPanel = FixedPanel.Panel2
            Select Case value
                Case DetailsPanelStateEnum.Off
                    Ribbons.tsbtnPanelBottom.Checked = False
                    Ribbons.tsbtnPanelRight.Checked = False
                    SplitContainerRight.Panel2Collapsed = True
                    If CurViewRow IsNot Nothing Then
                        CurViewRow.Item("ViewRightPaneYN") = False
                        CurViewRow.Item("ViewBottomPaneYN") = False
                    End If
                Case DetailsPanelStateEnum.Bottom
                    Ribbons.tsbtnPanelBottom.Checked = True
                    Ribbons.tsbtnPanelRight.Checked = False
                    SplitContainerRight.Panel2Collapsed = False
                    SplitContainerRight.Orientation = Orientation.Horizontal
                    If CurViewRow IsNot Nothing Then
                        CurViewRow.Item("ViewRightPaneYN") = False
                        CurViewRow.Item("ViewBottomPaneYN") = True
                    End If
                Case DetailsPanelStateEnum.Right
                    Ribbons.tsbtnPanelBottom.Checked = False
                    Ribbons.tsbtnPanelRight.Checked = True
                    SplitContainerRight.Panel2Collapsed = False
                    SplitContainerRight.Orientation = Orientation.Vertical
                    If CurViewRow IsNot Nothing Then
                        CurViewRow.Item("ViewRightPaneYN") = True
                        CurViewRow.Item("ViewBottomPaneYN") = False
                    End If
            End Select
            ' Called on every assignment, including when no view row was found and when
            ' SwitchMainPanel is only restoring a stored state.
            TreeData.UpdateMasterData()
        End Set
    End Property

    ''' <summary>
    ''' Starts True; MainWindow_Load overwrites it from My.Settings.AppLeftPanelOnOff. The setter
    ''' writes the setting, but it reaches disk only when FormClosing calls My.Settings.Save.
    ''' </summary>
    Private b_LeftPanelOnOff As Boolean = True
    Public Property LeftPanelOnOff() As Boolean
        Get
            Return b_LeftPanelOnOff
        End Get
        Set(ByVal value As Boolean)
            b_LeftPanelOnOff = value
            My.Settings.AppLeftPanelOnOff = value
            SplitContainerMain.Panel1Collapsed = Not value
        End Set
    End Property

    ''' <summary>
    ''' The border helper receives the caption label, window buttons and status bar here, before
    ''' Load, because DoLayout sets its TopRectHeight and BottomRectHeight.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        MyRenderer = New BorderlessFormHelper(Me, tslblCaptionText, tsbtnMin, tsbtnMax, tsbtnRes, tsbtnX, StatusBar)

    End Sub

    ''' <summary>
    ''' Order matters: colours first, then the controls created in code, then window state and the
    ''' left-panel setting, and DoLayout last so that Ribbons exists when row 1 is sized.
    ''' </summary>
    Private Sub MainWindow_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = Color.White
        SplitContainerMain.BackColor = Me.BackColor
        SplitContainerMain.Panel1.BackColor = My.Settings.ThemeOutlineColor
        panelTop.BackColor = My.Settings.ThemeWndActiveColor

        Panel1.BackColor = CommonFunctionsHelper.LightenUpColor(Color.WhiteSmoke, 60)
        Panel2.BackColor = Color.WhiteSmoke

        LabelPrompt1.BackColor = Panel1.BackColor
        LabelPrompt2.BackColor = Panel2.BackColor

        SplitContainerLeft.BackColor = Panel1.BackColor
        TreeViewExtObjects.BackColor = Panel2.BackColor
        TreeViewExtMain.BackColor = Panel1.BackColor

        SplitContainerLeft.Panel1.BackColor = Panel1.BackColor
        SplitContainerLeft.Panel2.BackColor = My.Settings.ThemeOutlineColor

        SplitContainerRight.Panel1.BackColor = My.Settings.ThemeOutlineColor
        PanelInfo2.BackColor = My.Settings.ThemeOutlineColor

        tsbtnLocked.Visible = False
        tsbtnUnlocked.Visible = False
        ' Tag keeps the label's design-time text alongside whatever Text later becomes.
        tsslblAggregates.Tag = tsslblAggregates.Text

        tsProgressBar.Visible = False

        tsddbtnAccounts.DropDownDirection = ToolStripDropDownDirection.BelowLeft
        tsddbtnAccounts.ForeColor = Color.White

        ' These tabs stay hidden until a SwitchMainPanel overload shows the ones that fit the
        ' selected node's style.
        tsbtnDesign.Visible = False
        tsbtnTools.Visible = False
        tsbtnHomeFolder.Visible = False
        tsbtnHomeList.Visible = False
        tsbtnHomeView.Visible = False
        tsbtnHomeCats.Visible = False

        ' The prompt labels fill their panels and sit above the trees.
        With LabelPrompt1
            .Dock = DockStyle.Fill
            .BringToFront()
        End With
        With LabelPrompt2
            .Dock = DockStyle.Fill
            .BringToFront()
        End With

        Dim TitleBarRenderer As New RibbonStripRenderer
        With TitleBarRenderer
            .BtnSelBackColor = Color.LightGray
            .BtnCheckedBackColor = Color.LightSteelBlue
        End With
        tsTitleBar.Renderer = TitleBarRenderer

        With ribbonMainMenu.MyRenderer
            .TabSelBackColor = Color.White
            .TabCheckedBackColor = Color.White
            .TabTransForeColor = Color.White
            .BtnSelBackColor = Color.LightGray
            .BtnCheckedBackColor = Color.LightSteelBlue
        End With

        ' Ribbons goes into panelRibbonBed; its height later sets TableLayoutPanel1 row 1 in
        ' DoLayout.
        Ribbons = New RibbonsControl With {.Dock = DockStyle.Top}
        panelRibbonBed.Controls.Add(Ribbons)

        ' Both screens share panelSplitterBed and start at the back; the File tab later brings
        ' OpenDbScr to the front, and the Home tabs bring the split containers forward.
        CreateDbScr = New CreateDbScreen With {.Dock = DockStyle.Fill}
        CreateDbScr.SendToBack()
        panelSplitterBed.Controls.Add(CreateDbScr)

        OpenDbScr = New OpenDbScreen With {.Dock = DockStyle.Fill}
        OpenDbScr.SendToBack()
        panelSplitterBed.Controls.Add(OpenDbScr)

        dgvLeftRenderer = New DgvRenderer(dgvLeft)

        ' The categories and folder controls share SplitContainerMain.Panel2; SwitchMainPanel
        ' picks between them with BringToFront.
        MyCategoriesCtrl = New CategoriesControl With {.Dock = DockStyle.Fill}
        MyCategoriesCtrl.SendToBack()
        SplitContainerMain.Panel2.Controls.Add(MyCategoriesCtrl)

        MyFolderCtrl = New FolderControl With {.Dock = DockStyle.Fill}
        MyFolderCtrl.SendToBack()
        SplitContainerMain.Panel2.Controls.Add(MyFolderCtrl)

        ' AdjustThemeColor later casts this renderer (and the title bar's) to RibbonStripRenderer
        ' to recolour it, so both must stay of that type.
        Dim StatusBarRenderer As New RibbonStripRenderer()
        With StatusBarRenderer
            .BtnSelBackColor = Color.LightGray
        End With
        StatusBar.Renderer = StatusBarRenderer

        ' Assigning LeftPanelOnOff also collapses or shows SplitContainerMain.Panel1 to match the
        ' saved setting.
        Me.WindowState = FormWindowState.Maximized
        LeftPanelOnOff = My.Settings.AppLeftPanelOnOff

        DoLayout()
    End Sub

    ''' <summary>
    ''' Runs once the window is visible. It removes the system border, restores power mode, loads a
    ''' database and selects the starting tab.
    ''' </summary>
    Private Sub MainWindow_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.FormBorderStyle = FormBorderStyle.None

        AppVars.PowerMode = My.Settings.AppPowerMode

        ' r becomes True only when a database was loaded; r2 becomes True only when a template was
        ' imported.
        Dim r As Boolean 'Result
        Dim r2 As Boolean 'Template

        'Check if user opened by double click on a database file
        Dim fi As FileInfo = OpenFromCommandLine.GetAssociatedFilePath(False)

        ' A file passed on the command line wins over auto-loading. .qbd is loaded as a database;
        ' .qbt first loads with an empty path, then imports the template, leaving r False so the
        ' File tab is shown.
        If fi IsNot Nothing Then
            Select Case fi.Extension
                Case ".qbd"
                    r = DbManager.LoadDatabase(fi.FullName)
                Case ".qbt"
                    DbManager.LoadDatabase("")
                    r2 = TempFileManager.ImportTemplate(fi.FullName)
                    r = False
                Case Else
                    r = False
            End Select
        Else
            ' Holding Shift while the window appears skips the last database and loads with an
            ' empty path instead, reporting this in the status bar.
            If My.Settings.AppAutoLoadLastDb Then
                If My.Computer.Keyboard.ShiftKeyDown Then
                    r = DbManager.LoadDatabase("")
                    tsslStatus.Text = "Loading of previously used database has been cancelled."
                Else
                    r = DbManager.LoadDatabase(My.Settings.AppLastDbFullPath)
                End If
            Else
                r = False
            End If
        End If

        ' A loaded database opens on the Home list tab; otherwise the File tab (OpenDbScr) is
        ' shown.
        If r Then
            CommonFunctionsHelper.PerformItemClick(tsbtnHomeList)
        Else
            CommonFunctionsHelper.PerformItemClick(tsbtnFile)
        End If

        ' Runs after the File tab is shown, so an imported template lands on the create step.
        If r2 Then CommonFunctionsHelper.PerformItemClick(Ribbons.tsbtnCreate)

        ' The stored version is updated before the page opens, so the page is shown once per new
        ' version; the setting persists when FormClosing saves.
        If My.Settings.AppVersion <> My.Application.Info.Version.ToString Then
            My.Settings.AppVersion = My.Application.Info.Version.ToString
            CommonFunctionsHelper.OpenWebPageProcess(My.Settings.WwwInstallSuccess)
        End If

    End Sub

    ''' <summary>
    ''' Gives the caption label every pixel the other items, except tsbtnMax and the label itself,
    ''' do not use. Example: bar width 1000, padding 2+2, other items 150 → 1000−4−150−6 = 840.
    ''' </summary>
    Private Sub tsTitleBar_SizeChanged(sender As Object, e As EventArgs) Handles tsTitleBar.SizeChanged
        Dim OtherItemsLength As Integer
        For Each tsi As ToolStripItem In tsTitleBar.Items
            If tsi IsNot tslblCaptionText AndAlso tsi IsNot tsbtnMax Then
                OtherItemsLength += tsi.Margin.Left + tsi.Margin.Right + tsi.Width
            End If
        Next
        tslblCaptionText.Width = tsTitleBar.Width - tsTitleBar.Padding.Left - tsTitleBar.Padding.Right - OtherItemsLength - 6
    End Sub

    ''' <summary>
    ''' Tab clicks swap the ribbon and front panel, then DoLayout refits the rows because the ribbon
    ''' height may have changed.
    ''' </summary>
    Private Sub MainMenu_ItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ribbonMainMenu.ItemClicked
        SwitchMainPanel(e.ClickedItem)
        DoLayout()
    End Sub

    Private Sub MainWindow_Layout(sender As Object, e As LayoutEventArgs) Handles MyBase.Layout

    End Sub

    Private Sub panelTop_Layout(sender As Object, e As LayoutEventArgs) Handles panelTop.Layout

    End Sub
    Private Sub panelRibbonBed_Layout(sender As Object, e As LayoutEventArgs) Handles panelRibbonBed.Layout

    End Sub

    ''' <summary>
    ''' Sizes TableLayoutPanel1 rows 0, 1 and 3 from their contents and leaves row 2 alone. The
    ''' caption height is font size plus 12; a 9 pt font gives 21.
    ''' </summary>
    Public Sub DoLayout()
        tslblCaptionText.Height = CInt(tslblCaptionText.Font.Size) + 12

        '1. Set Row[0] height according to the height of tsTitleBar + ribbonMainMenu
        Dim TitleBarHeight As Integer
        ' Only visible ToolStrips count, so hiding ribbonMainMenu in full screen shrinks row 0.
        ' Example: title bar 30 plus menu 28 gives 58.
        For Each ts As Control In panelTop.Controls
            Dim tsvisible As ToolStrip = TryCast(ts, ToolStrip)
            If tsvisible IsNot Nothing AndAlso tsvisible.Visible Then
                TitleBarHeight += tsvisible.Height
            End If
        Next
        TableLayoutPanel1.RowStyles(0).Height = TitleBarHeight 'vertical caption height

        If Ribbons IsNot Nothing Then
            '2. resize Row 1 according to MainRibbon.Height
            Ribbons.DoLayout()
            TableLayoutPanel1.RowStyles(1).Height = Ribbons.Height 'Height of the ribbon

        End If

        ' Row 3 collapses to 0 when the status bar is hidden, as in full screen.
        If StatusBar.Visible Then
            TableLayoutPanel1.RowStyles(3).Height = StatusBar.Height
        Else
            TableLayoutPanel1.RowStyles(3).Height = 0
        End If

        '3. Resize border rectangles
        MyRenderer.TopRectHeight = TitleBarHeight + Me.Padding.Top

        ' The bottom border area tracks the status-bar row plus form padding, e.g. 22 + 2 = 24.
        MyRenderer.BottomRectHeight = CInt(TableLayoutPanel1.RowStyles(3).Height + Me.Padding.Bottom)

        Me.Refresh()
        ribbonMainMenu.Refresh()
    End Sub

    Private Sub SplitContainerLeft_SplitterMoving(sender As Object, e As SplitterCancelEventArgs) Handles SplitContainerLeft.SplitterMoving
        splitterEventLock = True
    End Sub

    Private Sub SplitContainerLeft_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainerLeft.SplitterMoved
        ' Moves focus off the splitter so it does not keep a focus rectangle.
        SplitContainerLeft.Panel1.Focus()
        If splitterEventLock Then
            splitterEventLock = False
            'user has change the height of ObjectTree, so save the new setting to My.Setting
            If Not My.Settings.ObjectTreeCollapsed Then My.Settings.ObjectTreePanelHeight = SplitContainerLeft.Panel2.Height
            SplitContainerLeft.SplitterDistance = Me.GetOptimalSplitterDistance
        End If
    End Sub

    ''' <summary>
    ''' Sets both minimum sizes as a side effect. Example with ItemHeight 20 and 2 root nodes:
    ''' Panel1MinSize = CInt(22)+6 = 28 and Panel2MinSize = CInt(44)+6 = 50.
    ''' </summary>
    Public Function GetOptimalSplitterDistance() As Integer
        SplitContainerLeft.Panel1MinSize = CInt(TreeViewExtMain.ItemHeight * 1.1) + 6
        SplitContainerLeft.Panel2MinSize = CInt(TreeViewExtObjects.ItemHeight * TreeViewExtObjects.Nodes.Count * 1.1) + 6
        ' Looks up the root nodes keyed "Lists" and "CatLists"; when both are empty the space is
        ' split evenly.
        If TreeViewExtObjects.Nodes.Count >= 2 AndAlso _
                TreeViewExtObjects.Nodes.Item("Lists").Nodes.Count = 0 AndAlso _
                TreeViewExtObjects.Nodes.Item("CatLists").Nodes.Count = 0 Then
            Return CInt(SplitContainerLeft.Height / 2)
        ElseIf My.Settings.ObjectTreeCollapsed Then 'Top Panel takes up the space
            ' The collapsed object tree keeps only its minimum height and the main tree takes the
            ' rest.
            Return SplitContainerLeft.Height - SplitContainerLeft.Panel2MinSize
        Else
            ' Example: height 600, content height 164 → 600−164−6 = 430; saved height 100 raises
            ' it to 500, saved 300 leaves 430. The object panel gets the smaller of its content
            ' height and its saved height.
            Dim ObjectTreeHeight As Integer = GetObjectTreeGenericHeight()
            Dim NewDist As Integer = SplitContainerLeft.Height - ObjectTreeHeight - 6
            If NewDist < SplitContainerLeft.Panel1MinSize Then NewDist = SplitContainerLeft.Panel1MinSize
            ' A saved height of 0 is treated as unset and replaced by everything except the main
            ' tree's minimum.
            If My.Settings.ObjectTreePanelHeight = 0 Then My.Settings.ObjectTreePanelHeight = SplitContainerLeft.Height - SplitContainerLeft.Panel1MinSize
            If NewDist < SplitContainerLeft.Height - My.Settings.ObjectTreePanelHeight Then NewDist = SplitContainerLeft.Height - My.Settings.ObjectTreePanelHeight
            Return NewDist
        End If
    End Function

    ''' <summary>
    ''' Counts the rows shown at up to three levels: each root, the children of expanded roots and
    ''' the grandchildren under expanded children; deeper levels are not counted. Example: 2 roots,
    ''' one expanded with 3 children, one of those expanded with 4 → 9 rows × 20 + 24 = 204.
    ''' </summary>
    Private Function GetObjectTreeGenericHeight() As Integer
        Dim VertNodeCount As Integer
        For Each tnFirstLevel As TreeNode In TreeViewExtObjects.Nodes
            VertNodeCount += 1
            If Not tnFirstLevel.IsExpanded Then Continue For
            For Each tnSecondLevel As TreeNode In tnFirstLevel.Nodes
                VertNodeCount += 1
                If Not tnSecondLevel.IsExpanded Then Continue For
                VertNodeCount += tnSecondLevel.Nodes.Count
            Next
        Next
        Return (VertNodeCount * TreeViewExtObjects.ItemHeight) + 24

    End Function

    ''' <summary>
    ''' The focus check limits saving to user drags. The size is measured from the far edge,
    ''' matching the restore in SwitchMainPanel. Example: width 1200, distance 900 stores 300; in a
    ''' 1400-wide window the restore gives 1100, keeping the pane 300 wide.
    ''' </summary>
    Private Sub SplitContainerRight_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainerRight.SplitterMoved
        If Not SplitContainerRight.Focused Then Exit Sub
        SplitContainerRight.Panel1.Focus()

        Dim CurViewRow As DataRow
        If CurNodeGuid <> Guid.Empty Then
            CurViewRow = TreeData.dtViewInfo.Rows.Find(CurNodeGuid)
        ElseIf CurObjectGuid <> Guid.Empty Then
            CurViewRow = TreeData.dtViewInfo.Rows.Find(CurObjectGuid)
        Else
            CurViewRow = Nothing
        End If
        If CurViewRow Is Nothing Then Exit Sub

        Select Case Me.DetailsPanelState
            Case DetailsPanelStateEnum.Bottom 'horizontal
                CurViewRow.Item("ViewBottomPaneHeight") = SplitContainerRight.Height - SplitContainerRight.SplitterDistance
            Case DetailsPanelStateEnum.Right
                CurViewRow.Item("ViewRightPaneWidth") = SplitContainerRight.Width - SplitContainerRight.SplitterDistance
        End Select
    End Sub

    ''' <summary>
    ''' Only user moves (with the container focused) store the navigation width, as database
    ''' parameter "NaviWidth".
    ''' </summary>
    Private Sub SplitContainerMain_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainerMain.SplitterMoved
        If Not SplitContainerMain.Focused Then Exit Sub
        SplitContainerMain.Panel2.Focus()
        TreeData.SetDbParam("NaviWidth", SplitContainerMain.SplitterDistance.ToString, True)
    End Sub

    ''' <summary>
    ''' Active and inactive theming differ only in the colours passed; both also write ThemeWndColor
    ''' to settings.
    ''' </summary>
    Private Sub MainWindow_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        With My.Settings
            .ThemeWndColor = .ThemeWndActiveColor
            ribbonMainMenu.MyRenderer.OutlineColor = .ThemeOutlineColor
            ribbonMainMenu.Refresh()
            MyRenderer.OutlineColor = .ThemeOutlineColor
            MyRenderer.BarColor = .ThemeWndActiveColor
            AdjustThemeColor(.ThemeWndColor)
        End With
    End Sub

    Private Sub MainWindow_Deactivate(sender As Object, e As EventArgs) Handles MyBase.Deactivate
        With My.Settings
            .ThemeWndColor = .ThemeWndInactiveColor
            ribbonMainMenu.MyRenderer.OutlineColor = .ThemeWndInactiveColor
            ribbonMainMenu.Refresh()
            MyRenderer.OutlineColor = .ThemeWndInactiveColor
            MyRenderer.BarColor = .ThemeWndInactiveColor
            AdjustThemeColor(.ThemeWndColor)
        End With
    End Sub

    ''' <summary>
    ''' The casts rely on the RibbonStripRenderer instances assigned in MainWindow_Load.
    ''' </summary>
    Private Sub AdjustThemeColor(clr As Color)
        CType(tsTitleBar.Renderer, RibbonStripRenderer).BackColor = clr
        ribbonMainMenu.MyRenderer.BackColor = clr
        CType(StatusBar.Renderer, RibbonStripRenderer).BackColor = clr
        panelTop.BackColor = clr
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Switches the form and each main strip or screen between the large and small theme fonts,
    ''' with extra vertical padding on the File tab in touch mode.
    ''' </summary>
    Private Sub tsbtnTouch_CheckedChanged(sender As Object, e As EventArgs) Handles tsbtnTouch.CheckedChanged
        If tsbtnTouch.Checked Then
            Me.Font = My.Settings.ThemeFontLarge
            tsTitleBar.Font = My.Settings.ThemeFontLarge
            ribbonMainMenu.Font = My.Settings.ThemeFontLarge
            tsbtnFile.Padding = New Padding(6, 3, 6, 3)
            Ribbons.Font = My.Settings.ThemeFontLarge
            CreateDbScr.Font = My.Settings.ThemeFontLarge
            OpenDbScr.Font = My.Settings.ThemeFontLarge
            StatusBar.Font = My.Settings.ThemeFontLarge
        Else
            Me.Font = My.Settings.ThemeFontSmall
            tsTitleBar.Font = My.Settings.ThemeFontSmall
            ribbonMainMenu.Font = My.Settings.ThemeFontSmall
            tsbtnFile.Padding = New Padding(6, 0, 6, 0)
            Ribbons.Font = My.Settings.ThemeFontSmall
            CreateDbScr.Font = My.Settings.ThemeFontSmall
            OpenDbScr.Font = My.Settings.ThemeFontSmall
            StatusBar.Font = My.Settings.ThemeFontSmall
        End If
        'Adjust TreeViewExtMain.Font to the larger font
        Dim fntSizeA As Single = Me.Font.Size
        Dim fntSizeB As Single
        Select Case MainTreeEngine.TreeStyle
            Case TreeStyleEnum.Standard
                fntSizeB = My.Settings.ThemeFontSmall.Size
            Case TreeStyleEnum.Enlarged
                fntSizeB = My.Settings.ThemeFontLarge.Size
        End Select
        TreeViewExtMain.Font = New System.Drawing.Font(TreeViewExtMain.Font.FontFamily, Math.Max(fntSizeA, fntSizeB))
        ribbonMainMenu.Refresh()
        ' Font changes alter strip heights, so the layout rows are recomputed.
        DoLayout()
    End Sub

    Private Sub tsbtnLeftPanel_CheckedChanged(sender As Object, e As EventArgs) Handles tsbtnLeftPanel.CheckedChanged
        LeftPanelOnOff = tsbtnLeftPanel.Checked
    End Sub

    ''' <summary>
    ''' Full screen hides the left panel, details pane, menu, ribbon and status bar. Leaving it
    ''' rebuilds the panels from LeftPanelOnOff and DetailsPanelState instead of a remembered
    ''' snapshot.
    ''' </summary>
    Private Sub tsbtnFullScreen_CheckedChanged(sender As Object, e As EventArgs) Handles tsbtnFullScreen.CheckedChanged
        If tsbtnFullScreen.Checked Then
            tsbtnLeftPanel.Visible = False
            SplitContainerMain.Panel1Collapsed = True
            SplitContainerRight.Panel2Collapsed = True
            ribbonMainMenu.Visible = False
            Ribbons.Visible = False
            StatusBar.Visible = False
        Else
            tsbtnLeftPanel.Visible = True
            SplitContainerMain.Panel1Collapsed = Not LeftPanelOnOff
            ToggleDetailsPanel()
            ribbonMainMenu.Visible = True
            Ribbons.Visible = True
            StatusBar.Visible = True
        End If
        DoLayout()
    End Sub

    ''' <summary>
    ''' Only re-applies the collapsed state; unlike the DetailsPanelState setter it changes no
    ''' buttons, orientation or stored flags.
    ''' </summary>
    Private Sub ToggleDetailsPanel()
        If Me.DetailsPanelState = DetailsPanelStateEnum.Off Then
            SplitContainerRight.Panel2Collapsed = True
        Else
            SplitContainerRight.Panel2Collapsed = False
        End If
    End Sub

    Private Sub tsbtnSettings_Click(sender As Object, e As EventArgs) Handles tsbtnSettings.Click
        SettingsForm.ShowDialog(Me)
    End Sub


    ''' <summary>
    ''' Handles nodes of the main tree. The node must exist in dtTreeInfo, and an unchanged or empty
    ''' GUID does nothing. A DBNull NodeObjectGuid leaves CurObjectGuid empty.
    ''' </summary>
    Public Sub SwitchMainPanel(ByVal nodeGuid As Guid)
        If nodeGuid = CurNodeGuid OrElse nodeGuid = Guid.Empty Then Exit Sub
        Dim NodeRow As DataRow = TreeData.dtTreeInfo.Rows.Find(nodeGuid)
        Dim NodeStyle As NodeStyleEnum = NodeRow.Item("NodeStyle")
        Me.CurNodeGuid = nodeGuid
        If IsDBNull(NodeRow.Item("NodeObjectGuid")) Then
            Me.CurObjectGuid = Guid.Empty
        Else
            Me.CurObjectGuid = DirectCast(NodeRow.Item("NodeObjectGuid"), Guid)
        End If
        Dim CurViewRow As DataRow
        If CurNodeGuid <> Guid.Empty Then
            CurViewRow = TreeData.dtViewInfo.Rows.Find(CurNodeGuid)
        ElseIf CurObjectGuid <> Guid.Empty Then
            CurViewRow = TreeData.dtViewInfo.Rows.Find(CurObjectGuid)
        Else
            CurViewRow = Nothing
        End If
        Ribbons.tsbtnColumnsAndFields.Visible = False

        Select Case NodeStyle
            Case NodeStyleEnum.NaviFolder
                tsbtnHomeFolder.Visible = True
                tsbtnHomeList.Visible = False
                tsbtnHomeView.Visible = False
                tsbtnHomeCats.Visible = False
                ' The Design tab is offered only while the design lock is off and either no user
                ' is logged in or the user is an admin; otherwise the Home tab for the node style
                ' is clicked.
                If Not AppVars.DesignLock Then
                    If AppVars.LoggedUserGuid = Guid.Empty OrElse AppVars.LoggedAsAdmin Then
                        tsbtnDesign.Visible = True
                        tsbtnTools.Visible = False
                        CommonFunctionsHelper.PerformItemClick(tsbtnDesign)
                    Else
                        tsbtnDesign.Visible = False
                        tsbtnTools.Visible = False
                        CommonFunctionsHelper.PerformItemClick(tsbtnHomeFolder)
                    End If
                Else
                    tsbtnDesign.Visible = False
                    tsbtnTools.Visible = False
                    CommonFunctionsHelper.PerformItemClick(tsbtnHomeFolder)
                End If
                SplitContainerMain.BringToFront()
                MyFolderCtrl.BringToFront()

            Case NodeStyleEnum.NaviListView
                tsbtnHomeFolder.Visible = False
                tsbtnHomeList.Visible = True
                tsbtnHomeView.Visible = False
                tsbtnHomeCats.Visible = False
                If Not AppVars.DesignLock Then
                    If AppVars.LoggedUserGuid = Guid.Empty OrElse AppVars.LoggedAsAdmin Then
                        tsbtnDesign.Visible = True
                        tsbtnHomeView.Visible = True
                        tsbtnTools.Visible = True
                        ' Admins stay on the Design or View tab if one is already checked; only
                        ' otherwise is the list tab chosen.
                        If Not (tsbtnDesign.Checked OrElse tsbtnHomeView.Checked) Then
                            CommonFunctionsHelper.PerformItemClick(tsbtnHomeList)
                        End If
                    Else
                        tsbtnDesign.Visible = False
                        tsbtnHomeView.Visible = False
                        tsbtnTools.Visible = False
                        ' tsbtnHomeView is hidden just above but may still be checked, and this
                        ' check reads that state.
                        If Not tsbtnHomeView.Checked Then
                            CommonFunctionsHelper.PerformItemClick(tsbtnHomeList)
                        End If
                    End If
                Else
                    tsbtnDesign.Visible = False
                    tsbtnHomeView.Visible = False
                    tsbtnTools.Visible = False
                    If Not tsbtnHomeView.Checked Then
                        CommonFunctionsHelper.PerformItemClick(tsbtnHomeList)
                    End If
                End If
                ' The list control is built before the previewer because the previewer is shown
                ' with the list control as its owner. NodeObjectGuid must not be DBNull here.
                CreateAndInitializeListViewCtrl(DirectCast(NodeRow.Item("NodeObjectGuid"), Guid), DirectCast(NodeRow.Item("NodeGUID"), Guid))
                CreateAndInitializePreview()
                SplitContainerMain.BringToFront()
                SplitContainerRight.BringToFront()
                MyListViewCtrl.RefreshValues()
                'Adjust Right Panel position
                If CurViewRow Is Nothing Then
                    Me.DetailsPanelState = DetailsPanelStateEnum.Off
                ElseIf Not IsDBNull(CurViewRow.Item("ViewRightPaneYN")) AndAlso CBool(CurViewRow.Item("ViewRightPaneYN")) Then
                    Me.DetailsPanelState = DetailsPanelStateEnum.Right
                    If Not IsDBNull(CurViewRow.Item("ViewRightPaneWidth")) Then
                        Try
                            SplitContainerRight.SplitterDistance = SplitContainerRight.Width - CInt(CurViewRow.Item("ViewRightPaneWidth"))
                        Catch ex As Exception
                        End Try
                    End If
                ElseIf Not IsDBNull(CurViewRow.Item("ViewBottomPaneYN")) AndAlso CBool(CurViewRow.Item("ViewBottomPaneYN")) Then
                    Me.DetailsPanelState = DetailsPanelStateEnum.Bottom
                    If Not IsDBNull(CurViewRow.Item("ViewBottomPaneHeight")) Then
                        Try
                            SplitContainerRight.SplitterDistance = SplitContainerRight.Height - CInt(CurViewRow.Item("ViewBottomPaneHeight"))
                        Catch ex As Exception
                        End Try
                    End If
                Else
                    Me.DetailsPanelState = DetailsPanelStateEnum.Off
                End If
            Case NodeStyleEnum.NaviCatList
                tsbtnHomeFolder.Visible = False
                tsbtnHomeList.Visible = False
                tsbtnHomeView.Visible = False
                tsbtnHomeCats.Visible = True
                If Not AppVars.DesignLock Then
                    If AppVars.LoggedUserGuid = Guid.Empty OrElse AppVars.LoggedAsAdmin Then
                        tsbtnDesign.Visible = True
                        tsbtnTools.Visible = True
                        If Not tsbtnDesign.Checked Then
                            CommonFunctionsHelper.PerformItemClick(tsbtnHomeCats)
                        End If
                    Else
                        tsbtnDesign.Visible = False
                        tsbtnTools.Visible = False
                        CommonFunctionsHelper.PerformItemClick(tsbtnHomeCats)
                    End If
                Else
                    tsbtnDesign.Visible = False
                    tsbtnTools.Visible = False
                    CommonFunctionsHelper.PerformItemClick(tsbtnHomeCats)
                End If
                SplitContainerMain.BringToFront()
                MyCategoriesCtrl.BringToFront()
                ' The categories control is fed with the node's object GUID.
                MyCategoriesCtrl.Feed(DirectCast(NodeRow.Item("NodeObjectGuid"), Guid))
        End Select

        ' Ribbon buttons are enabled for the node style before the final relayout.
        Ribbons.EnableButtons(NodeStyle)
        DoLayout()
    End Sub
    ''' <summary>
    ''' Handles nodes of the object tree. The node name must parse as a GUID and its Tag must be an
    ''' ObjectNodeInfo. There is no same-node shortcut, so choosing the current node again rebuilds
    ''' the view.
    ''' </summary>
    Public Sub SwitchMainPanel(ByVal node As TreeNode)
        Dim treeNodeGuid As Guid
        If node Is Nothing OrElse Not Guid.TryParse(node.Name, treeNodeGuid) Then Exit Sub
        Dim ni As ObjectTreeEngine.ObjectNodeInfo = CType(node.Tag, ObjectTreeEngine.ObjectNodeInfo)
        Dim NodeStyle = ni.NodeStyle

        ' Runs before CurObjectGuid changes, so it flushes pending category edits of the category
        ' list being left.
        If CurObjectGuid <> Guid.Empty AndAlso TreeData.dtCatListInfo.Rows.Find(CurObjectGuid) IsNot Nothing AndAlso AppVars.CatsDataChanged Then
            AppVars.CatsDataChanged = False
            CatsData.UpdateAllCategoriesAndChecklists()
        End If

        Me.CurObjectGuid = ni.ObjectGUID
        Me.CurNodeGuid = ni.NodeGUID
        Dim CurViewRow As DataRow
        If CurNodeGuid <> Guid.Empty Then
            CurViewRow = TreeData.dtViewInfo.Rows.Find(CurNodeGuid)
        ElseIf CurObjectGuid <> Guid.Empty Then
            CurViewRow = TreeData.dtViewInfo.Rows.Find(CurObjectGuid)
        Else
            CurViewRow = Nothing
        End If

        ' The list-properties button is hidden here in addition to the columns button.
        Ribbons.tsbtnColumnsAndFields.Visible = False
        Ribbons.tsbtnListProperties.Visible = False

        Select Case NodeStyle
            ' Object-tree lists always show the Design and Tools tabs, without the lock or admin
            ' checks of the main-tree overload.
            Case NodeStyleEnum.ObjList
                tsbtnHomeFolder.Visible = False
                tsbtnHomeList.Visible = True
                tsbtnHomeView.Visible = True
                tsbtnHomeCats.Visible = False
                tsbtnDesign.Visible = True
                tsbtnTools.Visible = True
                If Not tsbtnDesign.Checked AndAlso Not tsbtnHomeView.Checked Then
                    CommonFunctionsHelper.PerformItemClick(tsbtnHomeList)
                End If
                CreateAndInitializeListViewCtrl(CurObjectGuid, CurNodeGuid)
                CreateAndInitializePreview()
                SplitContainerMain.BringToFront()
                SplitContainerRight.BringToFront()
                MyListViewCtrl.RefreshValues()
                'Adjust Right Panel position
                If CurViewRow Is Nothing Then
                    Me.DetailsPanelState = DetailsPanelStateEnum.Off
                ElseIf Not IsDBNull(CurViewRow.Item("ViewRightPaneYN")) AndAlso CBool(CurViewRow.Item("ViewRightPaneYN")) Then
                    Me.DetailsPanelState = DetailsPanelStateEnum.Right
                    If Not IsDBNull(CurViewRow.Item("ViewRightPaneWidth")) Then
                        Try
                            SplitContainerRight.SplitterDistance = SplitContainerRight.Width - CInt(CurViewRow.Item("ViewRightPaneWidth"))
                        Catch ex As Exception
                        End Try
                    End If
                ElseIf Not IsDBNull(CurViewRow.Item("ViewBottomPaneYN")) AndAlso CBool(CurViewRow.Item("ViewBottomPaneYN")) Then
                    Me.DetailsPanelState = DetailsPanelStateEnum.Bottom
                    If Not IsDBNull(CurViewRow.Item("ViewBottomPaneHeight")) Then
                        Try
                            SplitContainerRight.SplitterDistance = SplitContainerRight.Height - CInt(CurViewRow.Item("ViewBottomPaneHeight"))
                        Catch ex As Exception
                        End Try
                    End If
                Else
                    Me.DetailsPanelState = DetailsPanelStateEnum.Off
                End If

            ' tsbtnHomeView ends up visible; the False just above is overwritten.
            Case NodeStyleEnum.ObjListView
                tsbtnHomeFolder.Visible = False
                tsbtnHomeList.Visible = True
                tsbtnHomeView.Visible = False
                tsbtnHomeCats.Visible = False
                tsbtnDesign.Visible = True
                tsbtnHomeView.Visible = True
                tsbtnTools.Visible = True
                If Not tsbtnDesign.Checked AndAlso Not tsbtnHomeView.Checked Then
                    CommonFunctionsHelper.PerformItemClick(tsbtnHomeList)
                End If
                CreateAndInitializeListViewCtrl(CurObjectGuid, CurNodeGuid)
                CreateAndInitializePreview()
                SplitContainerMain.BringToFront()
                SplitContainerRight.BringToFront()
                MyListViewCtrl.RefreshValues()
                'Adjust Right Panel position
                If CurViewRow Is Nothing Then
                    Me.DetailsPanelState = DetailsPanelStateEnum.Off
                ElseIf Not IsDBNull(CurViewRow.Item("ViewRightPaneYN")) AndAlso CBool(CurViewRow.Item("ViewRightPaneYN")) Then
                    Me.DetailsPanelState = DetailsPanelStateEnum.Right
                    If Not IsDBNull(CurViewRow.Item("ViewRightPaneWidth")) Then
                        Try
                            SplitContainerRight.SplitterDistance = SplitContainerRight.Width - CInt(CurViewRow.Item("ViewRightPaneWidth"))
                        Catch ex As Exception
                        End Try
                    End If
                ElseIf Not IsDBNull(CurViewRow.Item("ViewBottomPaneYN")) AndAlso CBool(CurViewRow.Item("ViewBottomPaneYN")) Then
                    Me.DetailsPanelState = DetailsPanelStateEnum.Bottom
                    If Not IsDBNull(CurViewRow.Item("ViewBottomPaneHeight")) Then
                        Try
                            SplitContainerRight.SplitterDistance = SplitContainerRight.Height - CInt(CurViewRow.Item("ViewBottomPaneHeight"))
                        Catch ex As Exception
                        End Try
                    End If
                Else
                    Me.DetailsPanelState = DetailsPanelStateEnum.Off
                End If

            Case NodeStyleEnum.ObjCatList
                tsbtnHomeFolder.Visible = False
                tsbtnHomeList.Visible = False
                tsbtnHomeView.Visible = False
                tsbtnHomeCats.Visible = True
                tsbtnDesign.Visible = True
                tsbtnTools.Visible = True
                If Not tsbtnDesign.Checked Then
                    CommonFunctionsHelper.PerformItemClick(tsbtnHomeCats)
                End If
                SplitContainerMain.BringToFront()
                MyCategoriesCtrl.BringToFront()
                ' Here Feed receives CurNodeGuid.
                MyCategoriesCtrl.Feed(CurNodeGuid)
        End Select

        Ribbons.EnableButtons(NodeStyle)
        DoLayout()

    End Sub

    ''' <summary>
    ''' Create a new listView Control on the SplitContainerRight.Panel1, then initialize it with the specified list and view guids
    ''' </summary> 
    ''' <remarks> The new ListView Control will always be the first in the SplitContainerRight Control </remarks>
    Friend Sub CreateAndInitializeListViewCtrl(ByVal listGuid As Guid, ByVal viewGuid As Guid)
        'currently having only 1, so remove the old one, dispose, and instantiate a new one
        'Ideally each listview should have its own ListviewControl for each view node in the tree
        If MyListViewCtrl IsNot Nothing Then
            ' Initialized is cleared before removal and disposal; the new instance then takes over
            ' the WithEvents handlers.
            MyListViewCtrl.Initialized = False
            SplitContainerRight.Panel1.Controls.Remove(MyListViewCtrl)
            MyListViewCtrl.Dispose()
            MyListViewCtrl = Nothing
        End If
        MyListViewCtrl = New ListViewControl
        With MyListViewCtrl
            .Mode = ListViewControl.ModeEnum.Main
            .Dock = DockStyle.Fill
            ' The control is parented before Initialize, and BringToFront keeps it above anything
            ' else in Panel1.
            SplitContainerRight.Panel1.Controls.Add(MyListViewCtrl)
            .BringToFront()
        End With
        MyListViewCtrl.Initialize(listGuid, viewGuid, ListViewControl.ModeEnum.Main)
    End Sub

    ''' <summary>
    ''' Must run after CreateAndInitializeListViewCtrl, since Show uses MyListViewCtrl as owner.
    ''' </summary>
    Friend Sub CreateAndInitializePreview()
        If MyPreviewer IsNot Nothing Then
            MyPreviewer.EventLock = True
            MyPreviewer.Close()
            MyPreviewer.Dispose()
        End If
        MyPreviewer = New ListEntryForm
        With MyPreviewer
            ' A Form can be placed inside a panel only when TopLevel is False.
            .TopLevel = False
            SplitContainerRight.Panel2.Controls.Add(MyPreviewer)
            .BringToFront()
            .Show(MyListViewCtrl)
            ' Starts with row index -1. The LoadingCompleted and SelectedEntryChanged handlers
            ' later load real rows.
            .LoadRecord(-1, False)
        End With
    End Sub


    ''' <summary>
    ''' Tabs are matched by Name. File hides the accounts and settings buttons and fronts OpenDbScr.
    ''' The categories, Design and Tools tabs front only SplitContainerMain, leaving the z-order
    ''' inside it as the node switch set it. Help changes only the ribbon.
    ''' </summary>
    Public Sub SwitchMainPanel(ByVal selTab As ToolStripItem)
        If selTab Is CurMenuTab Then Exit Sub
        If selTab Is Nothing Then Exit Sub
        CurMenuTab = selTab
        Select Case selTab.Name
            Case tsbtnFile.Name
                tsddbtnAccounts.Visible = False
                tsbtnSettings.Visible = False
                Ribbons.SwitchRibbon(RibbonsControl.Ribbon.File)
                OpenDbScr.BringToFront()
            Case tsbtnHomeFolder.Name
                tsddbtnAccounts.Visible = True
                tsbtnSettings.Visible = True
                Ribbons.SwitchRibbon(RibbonsControl.Ribbon.HomeFolder)
                SplitContainerMain.BringToFront()
                SplitContainerRight.BringToFront()
            Case tsbtnHomeList.Name
                tsddbtnAccounts.Visible = True
                tsbtnSettings.Visible = True
                Ribbons.SwitchRibbon(RibbonsControl.Ribbon.HomeList)
                SplitContainerMain.BringToFront()
                SplitContainerRight.BringToFront()
            Case tsbtnHomeView.Name
                tsddbtnAccounts.Visible = True
                tsbtnSettings.Visible = True
                Ribbons.SwitchRibbon(RibbonsControl.Ribbon.HomeView)
                SplitContainerMain.BringToFront()
                SplitContainerRight.BringToFront()
            Case tsbtnHomeCats.Name
                tsddbtnAccounts.Visible = True
                tsbtnSettings.Visible = True
                Ribbons.SwitchRibbon(RibbonsControl.Ribbon.HomeCategories)
                SplitContainerMain.BringToFront()
            Case tsbtnDesign.Name
                tsddbtnAccounts.Visible = True
                tsbtnSettings.Visible = True
                Ribbons.SwitchRibbon(RibbonsControl.Ribbon.Design)
                SplitContainerMain.BringToFront()
            Case tsbtnTools.Name
                tsddbtnAccounts.Visible = True
                tsbtnSettings.Visible = True
                Ribbons.SwitchRibbon(RibbonsControl.Ribbon.Tools)
                SplitContainerMain.BringToFront()
            Case tsbtnHelp.Name
                Ribbons.SwitchRibbon(RibbonsControl.Ribbon.Help)
        End Select

    End Sub

    Private Sub TreeViewExtMain_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TreeViewExtMain.PreviewKeyDown
        ' Ctrl+Shift+P in the main tree toggles power mode.
        If e.KeyCode = Keys.P AndAlso e.Control AndAlso e.Shift Then
            AppVars.PowerMode = Not AppVars.PowerMode
        End If
    End Sub

    Private Sub MainWindow_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' With a database open, the last node is stored for next time: empty on the File tab,
        ' otherwise the main tree's selection before the object tree's.
        If DbManager.DbFullPath <> "" Then
            If CurMenuTab Is Nothing OrElse CurMenuTab Is tsbtnFile Then
                TreeData.SetDbParam(TreeData.DbParamsEnum.LastNode, String.Empty, True)
            ElseIf TreeViewExtMain.SelectedNode IsNot Nothing Then
                TreeData.SetDbParam(TreeData.DbParamsEnum.LastNode, TreeViewExtMain.SelectedNode.Name, True)
            ElseIf TreeViewExtObjects.SelectedNode IsNot Nothing Then
                TreeData.SetDbParam(TreeData.DbParamsEnum.LastNode, TreeViewExtObjects.SelectedNode.Name, True)
            Else
                TreeData.SetDbParam(TreeData.DbParamsEnum.LastNode, String.Empty, True)
            End If
        End If
        ' While the list's background worker is still loading, the close is cancelled and
        ' ReqTermination is raised. The hot-key and settings steps below run whether or not the
        ' close is cancelled.
        If MyListViewCtrl IsNot Nothing AndAlso MyListViewCtrl.MyEngine IsNot Nothing AndAlso _
            MyListViewCtrl.MyEngine.BW.IsBusy Then 'ListView is currently loading data
            ReqTermination = True 'this Cancel event was triggered by the ListView control
            e.Cancel = True
        Else
            e.Cancel = False
        End If

        HotKeysHelper.UnregisterHotKeys()

        'Save .net form state to settings (split container positions)
        If Not My.Settings.ObjectTreeCollapsed Then My.Settings.LeftPanelSplitterDistance = SplitContainerLeft.SplitterDistance
        My.Settings.Save()
    End Sub

    Private Sub MainWindow_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Restart happens only after the form has fully closed.
        If AppVars.AppRestarting Then
            Application.Restart()
        End If
    End Sub

    Private Sub tsslStatus_DoubleClick(sender As Object, e As EventArgs) Handles tsslStatus.DoubleClick
        AppVars.PowerMode = True
    End Sub

    Private Sub tsslblPowerMode_Click(sender As Object, e As EventArgs) Handles tsslblPowerMode.Click
        AppVars.PowerMode = False
    End Sub

    Private Sub MyListViewCtrl_LoadingStarted(ByRef sender As Object, ByRef e As System.EventArgs) Handles MyListViewCtrl.LoadingStarted
        tsslStatus.Text = "Loading data ..."
    End Sub

    Private Sub MyListViewCtrl_LoadingCompleted(ByRef sender As Object, ByRef e As System.EventArgs) Handles MyListViewCtrl.LoadingCompleted
        tsslStatus.Text = "Ready."
        ' The previewer follows the grid's current row only when that cell is selected.
        If MyPreviewer IsNot Nothing AndAlso MyListViewCtrl.MyDGV.CurrentCell IsNot Nothing AndAlso MyListViewCtrl.MyDGV.CurrentCell.Selected Then
            MyPreviewer.LoadRecord(MyListViewCtrl.MyDGV.CurrentCell.RowIndex, False)
        End If
    End Sub

    Private Sub MyListViewCtrl_SelectedEntryChanged(ByRef sender As Object, ByRef e As ListViewControl.SelectedEntryEventArgs) Handles MyListViewCtrl.SelectedEntryChanged
        If MyPreviewer IsNot Nothing Then
            ' The previewer leaves edit mode before showing the newly selected row.
            MyPreviewer.EditMode = False
            MyPreviewer.LoadRecord(e.selRowIx, False)
        End If
    End Sub

    Private Sub tsmiLogOut_Click(sender As Object, e As EventArgs) Handles tsmiLogOut.Click
        ' Comparing a Guid with Nothing in VB is the same as comparing it with Guid.Empty. Logging
        ' out reloads the same database, and nothing happens when no user is logged in.
        If AppVars.LoggedUserGuid = Nothing OrElse AppVars.LoggedUserGuid = Guid.Empty Then Exit Sub
        DbManager.LoadDatabase(DbManager.DbFullPath)
    End Sub

    Private Sub tsmiUserAccounts_Click(sender As Object, e As EventArgs) Handles tsmiUserAccounts.Click
        AccountsEngine.EnterAdminConsole()
    End Sub

    Private Sub tsmiChangePassword_Click(sender As Object, e As EventArgs) Handles tsmiChangePassword.Click
        UserPasswordChangeDialog.ShowDialog(Me, AppVars.LoggedUserGuid, True)
    End Sub

    Public Sub UpdateTitleBar()
    End Sub

    ''' <summary>
    ''' "selection" stores the current selection as a note in the list named by HotKey1 parameters.
    ''' "screenCapture" stores a screenshot in the HotKey2 list, as a note or picture according to
    ''' the column type. Both select the destination node first and then write through whatever
    ''' MyListViewCtrl holds.
    ''' </summary>
    Private Sub hotkeys_HotKeyPressed(ByRef sender As Object, ByRef e As HotKeysHelper.HotKeyEventArgs) Handles hotkeys.HotKeyPressed
        If e.HotKeyName = "selection" Then 'Note beginning
            Dim TextByteArray() As Byte
            Using RichTextBox1 As New System.Windows.Forms.RichTextBox
                ' The selection is copied into a throwaway RichTextBox and saved as RTF bytes.
                HotKeysHelper.PerformCopyPasteAnySelection(RichTextBox1)
                Dim ArrayStream As New System.IO.MemoryStream()
                RichTextBox1.SaveFile(ArrayStream, RichTextBoxStreamType.RichText)
                TextByteArray = ArrayStream.ToArray()
                ArrayStream.Dispose()
                ArrayStream = Nothing
            End Using
            Dim ListGuidA As String = TreeData.GetDbParamAsString(TreeData.DbParamsEnum.HotKey1ListGuid)
            ' Falls back to the first root node when the configured list is not in the tree, so
            ' the tree needs at least one root node.
            Dim DestinationNodes As TreeNode() = TreeViewExtMain.Nodes.Find(ListGuidA, True)
            If DestinationNodes.Length > 0 Then
                TreeViewExtMain.SelectedNode = DestinationNodes(0)
            Else
                TreeViewExtMain.SelectedNode = TreeViewExtMain.Nodes(0)
            End If
            Dim ColGuidA As String = TreeData.GetDbParamAsString(TreeData.DbParamsEnum.HotKey1ColGuid)
            ' Data columns are named by column GUID string; when the column is missing nothing is
            ' stored.
            If MyListViewCtrl.MyEngine.myDataTable.Columns.Contains(ColGuidA) Then
                Dim NewRow As DataRow = MyListViewCtrl.MyEngine.myDataTable.NewRow
                ' RowGuid must be set before SaveHotKeyNote, which reads it to link the stored
                ' note. The row is added and persisted after the preview is in its cell, and the
                ' binding then moves to it.
                NewRow.Item("RowGuid") = Guid.NewGuid
                NewRow.Item(ColGuidA) = SaveHotKeyNote(ColGuidA, NewRow, TextByteArray)
                MyListViewCtrl.MyEngine.myDataTable.Rows.Add(NewRow)
                MyListViewCtrl.MyEngine.myTableHelper.Update()
                MyListViewCtrl.Binding.Position = MyListViewCtrl.MyEngine.myDataTable.Rows.IndexOf(NewRow)
            End If
            Me.Activate()
        ElseIf e.HotKeyName = "screenCapture" Then 'Note screen capture 
            Dim ImageByteArray() As Byte = {}
            Dim ImageIn As System.Drawing.Image = Nothing
            ' A failed or empty capture stores nothing and leaves the window as it is.
            If HotKeysHelper.PerformScreenCapture(ImageIn) AndAlso ImageIn IsNot Nothing Then 'ScreenCapture form, replace image, maximized
                ImageByteArray = StreamConvertHelper.ImageToBytes(ImageIn, System.Drawing.Imaging.ImageFormat.Jpeg)
            Else
                ' Escape, or Enter with no area selected, stores nothing.
                Exit Sub
            End If
            Dim ListGuidB As String = TreeData.GetDbParamAsString(TreeData.DbParamsEnum.HotKey2ListGuid)
            Dim DestinationNodes As TreeNode() = TreeViewExtMain.Nodes.Find(ListGuidB, True)
            If DestinationNodes.Length > 0 Then
                TreeViewExtMain.SelectedNode = DestinationNodes(0)
            Else
                TreeViewExtMain.SelectedNode = TreeViewExtMain.Nodes(0)
            End If
            Dim ColGuidStrB As String = TreeData.GetDbParamAsString(TreeData.DbParamsEnum.HotKey2ColGuid)
            Dim ColGuidB As Guid
            If Guid.TryParse(ColGuidStrB, ColGuidB) Then
                ' The column type decides the storage: Note builds RTF, Image stores the picture,
                ' and any other type stores nothing.
                Dim dr As DataRow = MyListViewCtrl.dtColInfo.Rows.Find(ColGuidB)
                If dr IsNot Nothing Then
                    Select Case CType(dr.Item("ColType"), ColTypesEnum)
                        Case ColTypesEnum.Note
                            Using RichTextBox1 As New System.Windows.Forms.RichTextBox
                                Dim Format1 = System.Windows.Forms.DataFormats.GetFormat(System.Windows.Forms.DataFormats.Bitmap)
                                Dim Format2 = System.Windows.Forms.DataFormats.GetFormat(System.Windows.Forms.DataFormats.Text)
                                ' Both the caption text and the image go through the clipboard, so
                                ' the user's clipboard contents are replaced.
                                Clipboard.SetText("ScreenClip" & ControlChars.CrLf & " ")
                                RichTextBox1.Paste(Format2)
                                Clipboard.SetImage(ImageIn)
                                RichTextBox1.Paste(Format1)
                                Dim ArrayStream As New System.IO.MemoryStream()
                                RichTextBox1.SaveFile(ArrayStream, RichTextBoxStreamType.RichText)
                                ImageByteArray = ArrayStream.ToArray()
                                ArrayStream.Dispose()
                                ArrayStream = Nothing
                                If MyListViewCtrl.MyEngine.myDataTable.Columns.Contains(ColGuidStrB) Then
                                    Dim NewRow As DataRow = MyListViewCtrl.MyEngine.myDataTable.NewRow
                                    NewRow.Item("RowGuid") = Guid.NewGuid
                                    NewRow.Item(ColGuidStrB) = SaveHotKeyNote(ColGuidStrB, NewRow, ImageByteArray)
                                    MyListViewCtrl.MyEngine.myDataTable.Rows.Add(NewRow)
                                    MyListViewCtrl.MyEngine.myTableHelper.Update()
                                    MyListViewCtrl.Binding.Position = MyListViewCtrl.MyEngine.myDataTable.Rows.IndexOf(NewRow)
                                End If
                            End Using
                        Case ColTypesEnum.Image
                            If MyListViewCtrl.MyEngine.myDataTable.Columns.Contains(ColGuidStrB) Then
                                Dim NewRow As DataRow = MyListViewCtrl.MyEngine.myDataTable.NewRow
                                NewRow.Item("RowGuid") = Guid.NewGuid
                                NewRow.Item(ColGuidStrB) = SaveHotKeyPicture(ColGuidStrB, NewRow, ImageIn)
                                MyListViewCtrl.MyEngine.myDataTable.Rows.Add(NewRow)
                                MyListViewCtrl.MyEngine.myTableHelper.Update()
                                MyListViewCtrl.Binding.Position = MyListViewCtrl.MyEngine.myDataTable.Rows.IndexOf(NewRow)
                            End If
                    End Select
                End If
            End If
            ' Disposed only after the Note or Image branch has finished with it.
            ImageIn.Dispose()
            Me.Activate()
        End If
    End Sub

    ''' <summary>
    ''' A note column's cell holds only a text preview and the note itself is an Attachments row,
    ''' as the entry form's note field keeps them; this stores the hot key's RTF so and returns the
    ''' preview for the new row's cell. SaveHotKeyPicture does the same for a picture column.
    ''' </summary>
    Private Function SaveHotKeyNote(ByVal colGuid As String, ByVal row As DataRow, ByVal rtf As Byte()) As String
        Using note As New RichTextFieldControl
            note.Feed(Guid.Parse(colGuid), CType(row.Item("RowGuid"), Guid), CurObjectGuid)
            note.MyRTE.MyRTB.LoadFile(New System.IO.MemoryStream(rtf), RichTextBoxStreamType.RichText)
            note.Save()
            ' The note is stored through a temporary field control bound to the column, row and
            ' current object; the returned preview text is passed a limit of 3999.
            Return note.GetTextPreview(True, 3999)
        End Using
    End Function

    ''' <summary>
    ''' Same pattern as SaveHotKeyNote; the cell receives a 32 × 32 preview from GetImgBytePreview.
    ''' </summary>
    Private Function SaveHotKeyPicture(ByVal colGuid As String, ByVal row As DataRow, ByVal img As Image) As Object
        Using picture As New PictureFieldControl
            picture.Feed(Guid.Parse(colGuid), CType(row.Item("RowGuid"), Guid), CurObjectGuid)
            picture.myPictureBox.Image = img
            picture.Save()
            Return picture.GetImgBytePreview(32, 32)
        End Using
    End Function

    Private Sub TreeViewExtMain_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeViewExtMain.AfterSelect
        ' Selecting in one tree clears the other, so at most one tree holds a selection, which
        ' FormClosing relies on when picking the last node.
        If TreeViewExtMain.SelectedNode IsNot Nothing Then TreeViewExtObjects.SelectedNode = Nothing
    End Sub

    Private Sub TreeViewExtObjects_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeViewExtObjects.AfterSelect
        If TreeViewExtObjects.SelectedNode IsNot Nothing Then TreeViewExtMain.SelectedNode = Nothing
    End Sub

    ''' <summary>
    ''' The lock buttons only flip AppVars.DesignLock; SwitchMainPanel reads it to decide whether
    ''' the Design tab is offered.
    ''' </summary>
    Private Sub tsbtnLocked_Click(sender As Object, e As EventArgs) Handles tsbtnLocked.Click
        AppVars.DesignLock = False
    End Sub

    Private Sub tsbtnUnlocked_Click(sender As Object, e As EventArgs) Handles tsbtnUnlocked.Click
        AppVars.DesignLock = True
    End Sub

End Class
