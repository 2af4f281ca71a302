' Shows a borderless settings window with four settings pages stacked in one panel, and the
' toolbar buttons choose which page is in front. Load unregisters hot keys, and FormClosing
' registers them again whichever way the dialog ends. On OK, recent screens are saved, tree and
' icon data are updated and the main window is refreshed; otherwise TreeData and IconData are fed
' again instead.
Imports qbInteraction

Public Class SettingsForm
    Private MyRenderer As BorderlessFormHelper
    Private menuRenderer As New RibbonStripRenderer

    Public PageGeneral As New SettingsGeneral
    Public PageGUI As New SettingsGUI
    Public PageDbTile As New SettingsDbTile
    Public PageHotKeys As New SettingsHotKeys

    Sub New()
        Me.InitializeComponent()

        ' The helper gets the caption label and the window buttons; its last argument is passed as
        ' Nothing.
        Me.MyRenderer = New BorderlessFormHelper(Me, Me.tslblCaption, Me.tsbtnMin, Me.tsbtnMax, Me.tsbtnRes, Me.tsbtnClose, Nothing)

        Me.ToolStripMenu.Renderer = menuRenderer
        ' The menu renderer paints with the form's own background colour.
        menuRenderer.BackColor = Me.BackColor
    End Sub

    Private Sub TitleBar_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TitleBar.SizeChanged
        Dim ItemsWidth As Integer
        Dim NewWidth As Integer
        For Each ti As ToolStripItem In Me.TitleBar.Items
            If ti IsNot Me.tslblCaption Then
                ItemsWidth += ti.Margin.Left + ti.Margin.Right + ti.Width
            End If
        Next
        ' The caption takes whatever width is left after the other items. For example, a 400 wide
        ' bar with 2 padding on each side and 100 of other items gives 400 - 4 - 100 - 6 = 290.
        NewWidth = Me.TitleBar.Width - Me.TitleBar.Padding.Left - Me.TitleBar.Padding.Right - ItemsWidth - 6
        Me.tslblCaption.Width = NewWidth

        ' Load reads this row height to size the helper's top area, so the two must stay in step.
        Me.TableLayoutPanel1.RowStyles(0).Height = CInt(Me.TitleBar.Height)
    End Sub


    Private Sub SettingsForm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub
    Private Sub SettingsForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only an OK result saves and pushes changes out to the main window.
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            FileScreensEngine.SaveRecent(True)

            TreeData.UpdateMasterData()
            IconData.UpdateUserIcons()
            My.Forms.MainWindow.OpenDbScr.LoadRecent()
            MainTreeEngine.Refresh()
        Else
            TreeData.FeedTreeInfo()
            IconData.FeedUserIcons()
        End If
        ' This pairs with UnregisterHotKeys in Load, so hot keys are active again after either
        ' path.
        HotKeysHelper.RegisterHotKeys()
    End Sub

    Private Sub SettingsForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        HotKeysHelper.UnregisterHotKeys()

        With Me.MyRenderer
            .OutlineColor = My.Settings.ThemeOutlineColor
            .BarColor = My.Settings.ThemeWndActiveColor
            ' For example, a 30 high title row and a top padding of 4 give a TopRectHeight of 34.
            .TopRectHeight = CInt(Me.TableLayoutPanel1.RowStyles(0).Height) + Me.Padding.Top
            .BottomRectHeight = 0
        End With

        Dim tsr As New RibbonStripRenderer
        tsr.BackColor = My.Settings.ThemeWndActiveColor
        Me.TitleBar.Renderer = tsr

        'дополнительные страницы настроек
        'страницы добавлять здесь
        Me.PageGeneral.Dock = DockStyle.Fill
        ' Every page fills the same panel, so only the one brought to the front is visible.
        Me.SplitContainer1.Panel2.Controls.Add(Me.PageGeneral)

        Me.PageGUI.Dock = DockStyle.Fill
        Me.SplitContainer1.Panel2.Controls.Add(Me.PageGUI)

        Me.PageDbTile.Dock = DockStyle.Fill
        Me.SplitContainer1.Panel2.Controls.Add(Me.PageDbTile)

        Me.PageHotKeys.Dock = DockStyle.Fill
        Me.SplitContainer1.Panel2.Controls.Add(Me.PageHotKeys)

    End Sub

    Private Sub SettingsForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Simulating the click checks the General button and brings its page forward, so the
        ' button and the page agree from the start.
        CommonFunctionsHelper.PerformItemClick(Me.tsbtnGeneral)
    End Sub

    Private Sub ToolStripMenu_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStripMenu.ItemClicked
        Dim tsbtn As ToolStripButton = TryCast(e.ClickedItem, ToolStripButton)
        If tsbtn IsNot Nothing Then
            Dim btn As ToolStripButton
            ' Clearing every button first leaves only the clicked one checked.
            For Each ti As ToolStripItem In Me.ToolStripMenu.Items
                btn = TryCast(ti, ToolStripButton)
                If btn IsNot Nothing Then
                    btn.Checked = False
                End If
            Next
            tsbtn.Checked = True

            With e.ClickedItem
                ' Pages are matched by button name, so a button whose name matches no case leaves
                ' the current page in front.
                Select Case .Name
                    Case Me.tsbtnGeneral.Name
                        Me.PageGeneral.BringToFront()
                    Case Me.tsbtnGUI.Name
                        Me.PageGUI.BringToFront()
                    Case Me.tsbtnDbTile.Name
                        Me.PageDbTile.BringToFront()
                    Case Me.tsbtnHotKeys.Name
                        Me.PageHotKeys.BringToFront()
                End Select
            End With
        End If
    End Sub
End Class
