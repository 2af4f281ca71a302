' Stacks several ToolStrip ribbons in one control and shows at most one of them at a time, routing
' each strip's clicks to the main window, the two tree engines, the list and category controls and
' the settings dialogs. Load gives every strip its own RibbonStripRenderer, colours it and hides
' all strips; SwitchRibbon then hides them again and reveals the one asked for, and DoLayout sizes
' the control to whatever is visible. Each click handler picks its action by comparing the clicked
' item's Name with the designer buttons' names. The two search boxes keep their placeholder text
' in Tag, which the Enter, Leave, Clear and TextChanged handlers all compare against. After a
' settings dialog returns OK, the list view and preview are rebuilt and tsbtnAddRow is shown or
' hidden to match the new grid's ReadOnly state.
#Region "Imports statements"

Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Linq

Imports BizImpExpLib.BizImpExpLib
#End Region

Public Class RibbonsControl

    ''' <summary>
    ''' Each value except None has one strip in SwitchRibbon; None matches no Case there, so every
    ''' strip stays hidden.
    ''' </summary>
    Public Enum Ribbon
        None
        File
        HomeList
        HomeView
        HomeFolder
        HomeCategories
        Design
        Tools
        Help
    End Enum

    Private tsList As ToolStrip()


#Region "Common"

    ''' <summary>
    ''' Only direct child controls are touched, and each keeps its own font family while taking this
    ''' control's size: a 9pt control turns a Tahoma 8pt child into Tahoma 9pt.
    ''' </summary>
    Private Sub RibbonsControl_FontChanged(sender As Object, e As EventArgs) Handles MyBase.FontChanged
        For Each c As Control In Me.Controls
            c.Font = New Font(c.Font.FontFamily, Me.Font.Size)
        Next
    End Sub

    Private Sub RibbonsControl_Layout(sender As Object, e As LayoutEventArgs) Handles MyBase.Layout
    End Sub

    ''' <summary>
    ''' Sums the heights of all visible direct children, not only the strips, so with one 90px strip
    ''' showing the control becomes 90px tall, and with nothing visible it becomes 0. SwitchRibbon
    ''' does not call this, so whoever switches ribbons must call it to resize.
    ''' </summary>
    Public Sub DoLayout()
        Dim h As Integer
        For Each c As Control In Me.Controls
            If c.Visible Then h += c.Height
        Next
        Me.Height = h
    End Sub

    ''' <summary>
    ''' The order matters: Tag must capture the designer text before anything changes it, and
    ''' SetupRibbons must install the renderers before SetRibbonBackColor casts each strip's
    ''' renderer to RibbonStripRenderer, which would fail on a default renderer. HideRibbons runs
    ''' last, so no strip shows until SwitchRibbon is called.
    ''' </summary>
    Private Sub RibbonsControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = QBase.MainWindow.BackColor

        ' Until these lines run, Tag is Nothing and TextChanged ignores the boxes, so text set
        ' before Load never reaches the filter.
        tsTextBoxFind.Tag = tsTextBoxFind.Text
        tsTextBoxFind2.Tag = tsTextBoxFind2.Text

        SetupRibbons()
        SetRibbonBackColor(Me.BackColor)
        HideRibbons()
    End Sub

    ''' <summary>
    ''' Every strip is hidden first, so calling this twice with different values never leaves two
    ''' strips showing; Suspend/ResumeLayout batch the hide and show into one layout pass.
    ''' </summary>
    Public Sub SwitchRibbon(ByVal rbn As Ribbon)
        Me.SuspendLayout()
        HideRibbons()

        Select Case rbn
            Case Ribbon.File
                tsFile.Visible = True
                CommonFunctionsHelper.PerformItemClick(tsbtnOpen)
            Case Ribbon.HomeList
                tsHomeList.Visible = True
                ' AndAlso stops the grid check when no list view exists yet, and in that case
                ' AddRow is shown.
                If MainWindow.MyListViewCtrl IsNot Nothing AndAlso MainWindow.MyListViewCtrl.MyDGV.ReadOnly = True Then
                    tsbtnAddRow.Visible = False
                Else
                    tsbtnAddRow.Visible = True
                End If
            Case Ribbon.HomeView
                tsHomeView.Visible = True
            Case Ribbon.HomeFolder
                tsHomeFolder.Visible = True
            Case Ribbon.HomeCategories
                tsHomeCategories.Visible = True
            Case Ribbon.Design
                tsDesign.Visible = True
            Case Ribbon.Tools
                tsTools.Visible = True
            Case Ribbon.Help
                tsHelp.Visible = True
        End Select

        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Only the renderer's outer BackColor follows clr; the top and bottom colours come from each
    ''' strip's own BackColor, so strips can keep different bands. Must run after SetupRibbons,
    ''' because the cast to RibbonStripRenderer needs that renderer in place.
    ''' </summary>
    Public Sub SetRibbonBackColor(ByVal clr As Color)
        For Each c As Control In Me.Controls
            If TypeOf c Is ToolStrip Then
                Dim ts As ToolStrip = c
                Dim rsr As RibbonStripRenderer = ts.Renderer
                rsr.BackColor = clr
                rsr.BackColorTop = ts.BackColor
                rsr.BackColorBottom = ts.BackColor
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each strip gets its own renderer instance, so the per-strip colours written by
    ''' SetRibbonBackColor never overwrite one another.
    ''' </summary>
    Private Sub SetupRibbons()
        Me.SuspendLayout()
        For Each c As Control In Me.Controls
            If TypeOf c Is ToolStrip Then
                Dim ts As ToolStrip = c
                Dim rs As New RibbonStripRenderer
                ts.Renderer = rs
            End If
        Next
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Only ToolStrip children are hidden; any other child control keeps its visibility and still
    ''' counts in DoLayout.
    ''' </summary>
    Private Sub HideRibbons()
        Me.SuspendLayout()
        For Each c As Control In Me.Controls
            If TypeOf c Is ToolStrip Then
                CType(c, ToolStrip).Visible = False
            End If
        Next
        Me.ResumeLayout()
    End Sub

#End Region


#Region "Toolstrip events"

#Region "File"

    ''' <summary>
    ''' Create and Open act as a pair of exclusive tabs: whichever screen is brought to front is the
    ''' only one checked. Any unlisted item falls back to the Open screen.
    ''' </summary>
    Private Sub tsFile_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles tsFile.ItemClicked
        Dim tsb As ToolStripItem = e.ClickedItem

        Select Case tsb.Name
            Case tsbtnCreate.Name
                MainWindow.CreateDbScr.BringToFront()
                tsbtnCreate.Checked = True
                tsbtnOpen.Checked = False

            Case tsbtnOpen.Name
                MainWindow.OpenDbScr.BringToFront()
                tsbtnCreate.Checked = False
                tsbtnOpen.Checked = True

            Case tsbtnClose.Name
                DbManager.LoadDatabase("")

            Case Else
                MainWindow.OpenDbScr.BringToFront()
                tsbtnCreate.Checked = False
                tsbtnOpen.Checked = True
        End Select
    End Sub

#End Region

#Region "Design"

    ''' <summary>
    ''' Items are matched by Name, so renaming a button in the designer changes its Name and the
    ''' Case still follows it; an item with no Case does nothing.
    ''' </summary>
    Private Sub tsDesign_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) _
        Handles tsDesign.ItemClicked
        Dim tsb As ToolStripItem = e.ClickedItem
        Select Case tsb.Name
            Case tsbtnListProperties.Name
                EditListProperties()

                'Add a new folder
            Case tsbtnAddFolder.Name
                MainTreeEngine.AddFolder(False)

                'Delete the object selected in the list
            Case tsbtnDelObject.Name
                ObjectTreeEngine.DeleteObject()

                'Remove an item selected in a folder
            Case tsbtnRemoveItem.Name
                MainTreeEngine.RemoveNaviItem()

                'Rename
            Case tsbtnRename.Name
                ' The main tree's selection wins; the object tree is used only when the main tree
                ' has none, and with neither selected nothing happens.
                If MainTreeEngine.MyTree.SelectedNode IsNot Nothing Then
                    MainTreeEngine.RenameItem()
                ElseIf ObjectTreeEngine.MyTree.SelectedNode IsNot Nothing Then
                    ObjectTreeEngine.RenameObject()
                End If

                'Columns and Fields
            Case tsbtnColumnsAndFields.Name
                ' listGuid is the current object and nodeGuid defaults to it, then is replaced by
                ' the current node when one is set. Example: object L with no node gives L/L and
                ' opens the General page; object L with node N gives L/N and opens TableColumns.
                Dim listGuid As Guid
                Dim nodeGuid As Guid
                Dim startTab As ListColumnsAndFieldsForm.StartPageEnum

                If MainWindow.CurObjectGuid <> Guid.Empty Then
                    listGuid = MainWindow.CurObjectGuid
                    nodeGuid = listGuid
                End If
                If MainWindow.CurNodeGuid <> Guid.Empty Then
                    nodeGuid = MainWindow.CurNodeGuid
                End If
                If nodeGuid = listGuid Then
                    startTab = ListColumnsAndFieldsForm.StartPageEnum.General
                Else
                    startTab = ListColumnsAndFieldsForm.StartPageEnum.TableColumns
                End If

                ' The dialog opens only when dtListInfo holds a row keyed by listGuid. Unlike
                ' ShowListColumnsAndFieldsDialog, this path pushes TreeData and the table helper
                ' before showing the dialog and does not call TreeData.FeedTreeInfo afterwards.
                If dtListInfo.Rows.Contains(listGuid) Then
                    TreeData.UpdateMasterData()
                    MainWindow.MyListViewCtrl.MyEngine.myTableHelper.Update()
                    If ListColumnsAndFieldsForm.ShowDialog(MainWindow, DbManager.DbConnStr, listGuid, nodeGuid,
                                                           startTab) = Windows.Forms.DialogResult.OK Then
                        ' MyListViewCtrl is read again after the rebuild, so RefreshValues and the
                        ' ReadOnly check act on the newly built list view.
                        MainWindow.CreateAndInitializeListViewCtrl(listGuid, nodeGuid)
                        MainWindow.CreateAndInitializePreview()
                        MainWindow.MyListViewCtrl.RefreshValues()
                        If MainWindow.MyListViewCtrl.MyDGV.ReadOnly = True Then
                            tsbtnAddRow.Visible = False
                        Else
                            tsbtnAddRow.Visible = True
                        End If
                    End If
                End If

                'Design View Settings
            Case tsbtnDesignViewSettings.Name
                MainWindow.Ribbons.ShowViewSettingsDialog(ViewSettingsForm.StartTabEnum.General)

                'Moves the node one place up in the folder
            Case tsbtnUp.Name
                ' Up and Down only act on the main tree and do nothing while it has no selection.
                If MainTreeEngine.MyTree.SelectedNode IsNot Nothing Then MainTreeEngine.MoveUp(True)
                'Moves the node one place down in the folder
            Case tsbtnDown.Name
                If MainTreeEngine.MyTree.SelectedNode IsNot Nothing Then MainTreeEngine.MoveDown(True)
                'Expand all elements in the tree
            Case tsbtnExpandAll.Name
                ' Same precedence as Rename: the main tree when it has a selection, otherwise the
                ' object tree, otherwise nothing.
                If MainTreeEngine.MyTree.SelectedNode IsNot Nothing Then
                    MainTreeEngine.ExpandAll()
                ElseIf ObjectTreeEngine.MyTree.SelectedNode IsNot Nothing Then
                    ObjectTreeEngine.MyTree.ExpandAll()
                End If
                'Collapse all elements in the tree
            Case tsbtnCollapseAll.Name
                If MainTreeEngine.MyTree.SelectedNode IsNot Nothing Then
                    MainTreeEngine.CollapseAll()
                ElseIf ObjectTreeEngine.MyTree.SelectedNode IsNot Nothing Then
                    ObjectTreeEngine.MyTree.CollapseAll()
                End If
                'Edit icon of the selected node
            Case tsbtnEditNodeIcon.Name
                If MainTreeEngine.MyTree.SelectedNode IsNot Nothing Then MainTreeEngine.EditNodeIcon()
                'Reset icon of the selected node
            Case tsbtnResetNodeIcon.Name
                If MainTreeEngine.MyTree.SelectedNode IsNot Nothing Then MainTreeEngine.ResetNodeIcon()

            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Does nothing without a current object or without its row in dtListInfo. On OK, the node
    ''' under "Lists" whose key is the row's ListGUID text gets the name typed in the dialog. That
    ''' text is read inside the Using block, before the dialog is disposed.
    ''' </summary>
    Public Sub EditListProperties()
        If MainWindow.CurObjectGuid <> Guid.Empty Then
            Dim dr As DataRow = dtListInfo.Rows.Find(MainWindow.CurObjectGuid)
            If dr IsNot Nothing Then
                Using dlg As New ListPropertiesDialog
                    With dlg
                        If .ShowDialog(MainWindow.CurObjectGuid) = Windows.Forms.DialogResult.OK Then
                            MainWindow.TreeViewExtObjects.Nodes("Lists").Nodes(dr("ListGUID").ToString).Text =
                                .tbListName.Text
                        End If
                    End With
                End Using
            End If
        End If
    End Sub

#End Region

#Region "Home - List"

    ''' <summary>
    ''' Add Item and Add Row both call AddRecord and differ only in the flag passed.
    ''' </summary>
    Private Sub tsHomeList_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles tsHomeList.ItemClicked
        Dim tsb As ToolStripItem = e.ClickedItem

        Select Case tsb.Name
            Case tsbtnAddItem.Name
                MainWindow.MyListViewCtrl.AddRecord(False)

            Case tsbtnAddRow.Name
                MainWindow.MyListViewCtrl.AddRecord(True)

            Case tsbtnEditItem.Name
                MainWindow.MyListViewCtrl.EditRecord()

            Case tsbtnDelItem.Name
                MainWindow.MyListViewCtrl.DeleteRecord()

            Case tsbtnPrintList.Name
                PrintClass.Print(MainWindow.MyListViewCtrl.MyDGV, "List")

            ' PublishToExcelClass is fed through shared properties, so ReportName and myDGV must
            ' be set before PublishToExcel runs.
            Case tsbtnPublishListToExcel.Name
                PublishToExcelClass.ReportName = "List"
                PublishToExcelClass.myDGV = MainWindow.MyListViewCtrl.MyDGV
                PublishToExcelClass.PublishToExcel()
            Case Else
                'Nothing
        End Select
    End Sub

#End Region

#Region "Home - View"

    ''' <summary>
    ''' The Columns and Fields buttons open ListColumnsAndFieldsForm and the other settings buttons
    ''' open ViewSettingsForm, each on the page the button names.
    ''' </summary>
    Private Sub tsHomeView_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles tsHomeView.ItemClicked
        Dim tsb As ToolStripItem = e.ClickedItem
        Dim startTab As ViewSettingsForm.StartTabEnum
        Dim listColumnsStart As ListColumnsAndFieldsForm.StartPageEnum

        Select Case tsb.Name
            Case tsbtnViewSettings.Name
                MainWindow.Ribbons.ShowViewSettingsDialog(ViewSettingsForm.StartTabEnum.General)

            Case tsbtnColumns.Name
                listColumnsStart = ListColumnsAndFieldsForm.StartPageEnum.TableColumns
                ShowListColumnsAndFieldsDialog(listColumnsStart)

            Case tsbtnFields.Name
                listColumnsStart = ListColumnsAndFieldsForm.StartPageEnum.EntryFields
                ShowListColumnsAndFieldsDialog(listColumnsStart)

            Case tsbtnFilter.Name
                startTab = ViewSettingsForm.StartTabEnum.Filter
                ShowViewSettingsDialog(startTab)

            Case tsbtnSqlFilter.Name
                startTab = ViewSettingsForm.StartTabEnum.SqlFilter
                ShowViewSettingsDialog(startTab)

            Case tsbtnSort.Name
                startTab = ViewSettingsForm.StartTabEnum.Sort
                ShowViewSettingsDialog(startTab)

            Case tsbtnTotals.Name
                startTab = ViewSettingsForm.StartTabEnum.Totals
                ShowViewSettingsDialog(startTab)

            Case tsbtnGroup.Name
                startTab = ViewSettingsForm.StartTabEnum.Grouping
                ShowViewSettingsDialog(startTab)

            Case tsbtnPanelBottom.Name
                ' Bottom and Right share one DetailsPanelState: clicking a checked button turns
                ' the panel off, and clicking an unchecked one moves the panel to that side.
                If tsbtnPanelBottom.Checked Then
                    MainWindow.DetailsPanelState = MainWindow.DetailsPanelStateEnum.Off
                Else
                    MainWindow.DetailsPanelState = MainWindow.DetailsPanelStateEnum.Bottom
                End If

            Case tsbtnPanelRight.Name
                If tsbtnPanelRight.Checked Then
                    MainWindow.DetailsPanelState = MainWindow.DetailsPanelStateEnum.Off
                Else
                    MainWindow.DetailsPanelState = MainWindow.DetailsPanelStateEnum.Right
                End If

            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Works out the list and node GUIDs the same way as the Design Columns and Fields case, but
    ''' the dialog receives only nodeGuid; listGuid only decides whether to open it and which list
    ''' is rebuilt. FeedTreeInfo runs before the rebuild on OK.
    ''' </summary>
    Friend Sub ShowViewSettingsDialog(ByVal startTab As ViewSettingsForm.StartTabEnum)
        Dim listGuid As Guid
        Dim nodeGuid As Guid

        If MainWindow.CurObjectGuid <> Guid.Empty Then
            listGuid = MainWindow.CurObjectGuid
            nodeGuid = listGuid
        End If
        If MainWindow.CurNodeGuid <> Guid.Empty Then
            nodeGuid = MainWindow.CurNodeGuid
        End If
        If dtListInfo.Rows.Contains(listGuid) Then
            If ViewSettingsForm.ShowDialog(startTab, nodeGuid) = Windows.Forms.DialogResult.OK Then
                TreeData.FeedTreeInfo()
                MainWindow.CreateAndInitializeListViewCtrl(listGuid, nodeGuid)
                MainWindow.CreateAndInitializePreview()
                MainWindow.MyListViewCtrl.RefreshValues()
                If MainWindow.MyListViewCtrl.MyDGV.ReadOnly = True Then
                    tsbtnAddRow.Visible = False
                Else
                    tsbtnAddRow.Visible = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as ShowViewSettingsDialog with ListColumnsAndFieldsForm instead; the caller picks
    ''' the start page, so Columns and Fields open the same dialog at different pages.
    ''' </summary>
    Friend Sub ShowListColumnsAndFieldsDialog(ByVal startTab As ListColumnsAndFieldsForm.StartPageEnum)
        Dim listGuid As Guid
        Dim nodeGuid As Guid

        If MainWindow.CurObjectGuid <> Guid.Empty Then
            listGuid = MainWindow.CurObjectGuid
            nodeGuid = listGuid
        End If
        If MainWindow.CurNodeGuid <> Guid.Empty Then
            nodeGuid = MainWindow.CurNodeGuid
        End If
        If dtListInfo.Rows.Contains(listGuid) Then
            If ListColumnsAndFieldsForm.ShowDialog(MainWindow, DbManager.DbConnStr, listGuid, nodeGuid, startTab) =
                Windows.Forms.DialogResult.OK Then
                TreeData.FeedTreeInfo()
                MainWindow.CreateAndInitializeListViewCtrl(listGuid, nodeGuid)
                MainWindow.CreateAndInitializePreview()
                MainWindow.MyListViewCtrl.RefreshValues()
                If MainWindow.MyListViewCtrl.MyDGV.ReadOnly = True Then
                    tsbtnAddRow.Visible = False
                Else
                    tsbtnAddRow.Visible = True
                End If
            End If
        End If
    End Sub

#End Region

#Region "Home - Folder"

    ''' <summary>
    ''' Both buttons act on the whole main tree, with no need for a selection.
    ''' </summary>
    Private Sub tsHomeFolder_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) _
        Handles tsHomeFolder.ItemClicked
        Dim tsb As ToolStripItem = e.ClickedItem

        Select Case tsb.Name
            Case tsbtnExpandAllFolders.Name
                MainTreeEngine.ExpandAll()

            Case tsbtnCollapseAllFolders.Name
                MainTreeEngine.CollapseAll()

            Case Else
                'Nothing
        End Select
    End Sub

#End Region

#Region "Home - Categories"

    ''' <summary>
    ''' Add and Insert both call InsertCat and differ only in the flag; Down and Up pass +1 and -1
    ''' to SwapCatEntries.
    ''' </summary>
    Private Sub tsHomeCategories_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) _
        Handles tsHomeCategories.ItemClicked
        Dim tsb As ToolStripItem = e.ClickedItem

        Select Case tsb.Name
            Case tsbtnAddCatItem.Name
                MainWindow.MyCategoriesCtrl.InsertCat(True)
            Case tsbtnInsertCatItem.Name
                MainWindow.MyCategoriesCtrl.InsertCat(False)
            Case tsbtnEditCatItem.Name
                MainWindow.MyCategoriesCtrl.EditCatItem()
            Case tsbtnDelCatItem.Name
                MainWindow.MyCategoriesCtrl.DeleteCat()
            Case tsbtnCatItemDown.Name
                MainWindow.MyCategoriesCtrl.SwapCatEntries(1)
            Case tsbtnCatItemUp.Name
                MainWindow.MyCategoriesCtrl.SwapCatEntries(-1)
            Case tsbtnEditCatColor.Name
                MainWindow.MyCategoriesCtrl.EditCatColor()
            Case tsbtnEditCatIcon.Name
                MainWindow.MyCategoriesCtrl.EditCatIcon()
            Case tsbtnResetCatIcon.Name
                MainWindow.MyCategoriesCtrl.ResetCatIcon()

            Case Else
                'do nothing
        End Select
    End Sub

#End Region

#Region "Tools"

    ''' <summary>
    ''' Each button hands off to ImportExportHelper; any other item does nothing.
    ''' </summary>
    Private Sub tsTools_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles tsTools.ItemClicked
        Dim tsb As ToolStripItem = e.ClickedItem

        Select Case tsb.Name
            Case tsbtnImportFromCsv.Name
                ImportExportHelper.ImportCsv()
            Case tsbtnExportToCsv.Name
                ImportExportHelper.ExportCsv()
            Case tsbtnImportFromSqlCe.Name
                ImportExportHelper.ImportSql()
            Case Else

        End Select
    End Sub

#End Region

#Region "Help"

    Private Sub tsHelp_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles tsHelp.ItemClicked
        Dim tsb As ToolStripItem = e.ClickedItem
        ' Only the About button is handled; every other Help item does nothing.
        If tsb.Name = tsbtnAbout.Name Then
            AboutBox.ShowDialog(Me)
            ' A key changed from the About box restarts the program once the box has closed.
            If AppVars.AppRestarting Then MainWindow.Close()
        End If
    End Sub

#End Region

#Region "Ribbons - Others"

    ''' <summary>
    ''' The menu is rebuilt on every opening, so it always lists the main tree's current root
    ''' folders; nested nodes are not listed. Each entry's Name is the folder node's Name, which the
    ''' click handler parses as a Guid.
    ''' </summary>
    Private Sub tsddbtnAddToNavigation_DropDownOpening(sender As Object, e As EventArgs) Handles _
        tsddbtnAddToNavigation.DropDownOpening
        With tsddbtnAddToNavigation
            .DropDownItems.Clear()
            If MainTreeEngine.MyTree.Nodes.Count = 0 Then
                Dim newTsmi As New ToolStripMenuItem
                newTsmi.Name = "Empty"
                newTsmi.Text = "(No folders)"
                newTsmi.Enabled = False
                ' With no folders, a single disabled placeholder is shown instead of an empty
                ' drop-down.
                .DropDownItems.Add(newTsmi)
            Else
                For Each tnNaviFolder As TreeNode In MainTreeEngine.MyTree.Nodes
                    Dim newTsmi As New ToolStripMenuItem
                    newTsmi.Name = tnNaviFolder.Name
                    newTsmi.Text = tnNaviFolder.Text
                    newTsmi.Image = MainTreeEngine.MyTree.ImageList.Images(tnNaviFolder.ImageKey)
                    newTsmi.Tag = tnNaviFolder.Tag
                    .DropDownItems.Add(newTsmi)
                Next
            End If
        End With
    End Sub

    Private Sub tsddbtnAddToNavigation_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles _
        tsddbtnAddToNavigation.DropDownItemClicked
        ' The count guard keeps the "Empty" placeholder from reaching Guid.Parse, which throws
        ' FormatException on text that is not a Guid.
        If MainTreeEngine.MyTree.Nodes.Count > 0 Then _
            MainTreeEngine.AddNaviItem(Guid.Parse(e.ClickedItem.Name))
    End Sub

    Private Sub tsddbtnNewObject_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles _
        tsddbtnNewObject.DropDownItemClicked
        Dim tsItem As ToolStripItem = e.ClickedItem

        Select Case tsItem.Name
            Case tsmiAddList.Name
                ObjectTreeEngine.AddList()
            Case tsmiAddView.Name
                ObjectTreeEngine.AddView()
            Case tsmiAddCatList.Name
                ObjectTreeEngine.AddCatList()
        End Select
    End Sub

    ''' <summary>
    ''' Both style buttons pass both checked states, so the category list style always reflects the
    ''' pair and not just the button clicked.
    ''' </summary>
    Private Sub tsbtnCatColor_Click(sender As Object, e As EventArgs) Handles tsbtnCatColor.Click
        MainWindow.MyCategoriesCtrl.SwitchCatListStyle(tsbtnCatColor.Checked, tsbtnCatIcon.Checked)
    End Sub

    Private Sub tsbtnCatIcon_Click(sender As Object, e As EventArgs) Handles tsbtnCatIcon.Click
        MainWindow.MyCategoriesCtrl.SwitchCatListStyle(tsbtnCatColor.Checked, tsbtnCatIcon.Checked)
    End Sub

    ''' <summary>
    ''' Single choice maps to Radio and multiple choice to Checklist.
    ''' </summary>
    Private Sub tsbtnCatSingleChoice_Click(sender As Object, e As EventArgs) Handles tsbtnCatSingleChoice.Click
        MainWindow.MyCategoriesCtrl.SwitchCatListType(CategoriesControl.CatListTypeEnum.Radio)
    End Sub

    Private Sub tsbtnCatMultipleChoice_Click(sender As Object, e As EventArgs) Handles tsbtnCatMultipleChoice.Click
        MainWindow.MyCategoriesCtrl.SwitchCatListType(CategoriesControl.CatListTypeEnum.Checklist)
    End Sub

    Private Sub tsbtnCatSortAsc_Click(sender As Object, e As EventArgs) Handles tsbtnCatSortAsc.Click
        MainWindow.MyCategoriesCtrl.SortCatItems(ListSortDirection.Ascending)
    End Sub

    Private Sub tsbtnCatSortDesc_Click(sender As Object, e As EventArgs) Handles tsbtnCatSortDesc.Click
        MainWindow.MyCategoriesCtrl.SortCatItems(ListSortDirection.Descending)
    End Sub

    ''' <summary>
    ''' Setting the placeholder makes TextChanged skip filtering, so the filter has to be cleared
    ''' explicitly here. Each clear button clears the search box beside it (HOME's, or VIEW's).
    ''' </summary>
    Private Sub tsbtnClear_Click(sender As Object, e As EventArgs) Handles tsbtnClear.Click, tsbtnClear2.Click
        ' Any sender other than tsbtnClear2 clears the first box.
        Dim box As ToolStripTextBox = If(sender Is tsbtnClear2, tsTextBoxFind2, tsTextBoxFind)
        box.Text = box.Tag.ToString
        MainWindow.MyListViewCtrl.SetFreeFilter("")
    End Sub

    ''' <summary>
    ''' The placeholder is removed only while it is still showing, so text typed earlier survives.
    ''' Clearing it raises TextChanged with "" and sets the free filter to ""; AppInEditMode stays
    ''' True until Leave.
    ''' </summary>
    Private Sub tsTextBoxFind_Enter(sender As Object, e As EventArgs) Handles tsTextBoxFind.Enter, tsTextBoxFind2.Enter
        Dim box As ToolStripTextBox = CType(sender, ToolStripTextBox)
        If box.Text = box.Tag.ToString Then
            box.Text = ""
        End If
        AppInEditMode = True
    End Sub

    ''' <summary>
    ''' An empty box gets its placeholder back; the TextChanged that follows sees the placeholder
    ''' and leaves the filter at "", as set on Enter.
    ''' </summary>
    Private Sub tsTextBoxFind_Leave(sender As Object, e As EventArgs) Handles tsTextBoxFind.Leave, tsTextBoxFind2.Leave
        Dim box As ToolStripTextBox = CType(sender, ToolStripTextBox)
        If box.Text = "" Then
            box.Text = box.Tag.ToString
        End If
        AppInEditMode = False
    End Sub

    ''' <summary>
    ''' Each change, even a placeholder restore, sets the status to "Ready". Text equal to the
    ''' placeholder is never sent as a filter, so typing exactly that text does not filter the list.
    ''' </summary>
    Private Sub tsTextBoxFind_TextChanged(sender As Object, e As EventArgs) Handles tsTextBoxFind.TextChanged, tsTextBoxFind2.TextChanged
        Dim box As ToolStripTextBox = CType(sender, ToolStripTextBox)
        If box.Tag IsNot Nothing Then
            MainWindow.tsslStatus.Text = "Ready"
            If box.Text <> box.Tag.ToString Then
                MainWindow.MyListViewCtrl.SetFreeFilter(box.Text)
            End If
        End If
    End Sub

#End Region

#End Region


    ''' <summary>
    ''' Navi* styles enable the folder tools (remove, up/down, icons) and disable adding to
    ''' navigation and deleting objects; Obj* styles do the reverse. Columns and Fields and Design
    ''' View Settings show only for list and view styles, and List Properties only for ObjList. Any
    ''' other style changes nothing.
    ''' </summary>
    Friend Sub EnableButtons(ByVal nodeStyle As NodeStyleEnum)
        Select Case nodeStyle
            Case NodeStyleEnum.NaviFolder
                tsddbtnAddToNavigation.Enabled = False
                tsbtnListProperties.Visible = False
                tsbtnDelObject.Visible = False
                tsbtnRemoveItem.Visible = True
                tsbtnUp.Visible = True
                tsbtnDown.Visible = True
                tsbtnEditNodeIcon.Visible = True
                tsbtnResetNodeIcon.Visible = True
                tsbtnColumnsAndFields.Visible = False
                tsbtnListProperties.Visible = False
                tsbtnDesignViewSettings.Visible = False
            ' AddRow is re-evaluated only for NaviListView and ObjList, and both need
            ' MainWindow.MyListViewCtrl already built; the other styles leave AddRow as it was.
            Case NodeStyleEnum.NaviListView
                tsddbtnAddToNavigation.Enabled = False
                tsbtnDelObject.Visible = False
                tsbtnRemoveItem.Visible = True
                tsbtnUp.Visible = True
                tsbtnDown.Visible = True
                tsbtnEditNodeIcon.Visible = True
                tsbtnResetNodeIcon.Visible = True
                tsbtnDesignViewSettings.Visible = True
                tsbtnListProperties.Visible = False
                tsbtnColumnsAndFields.Visible = True
                If MainWindow.MyListViewCtrl.MyDGV.ReadOnly = True Then
                    tsbtnAddRow.Visible = False
                Else
                    tsbtnAddRow.Visible = True
                End If
            Case NodeStyleEnum.NaviCatList
                tsddbtnAddToNavigation.Enabled = False
                tsbtnDelObject.Visible = False
                tsbtnRemoveItem.Visible = True
                tsbtnUp.Visible = True
                tsbtnDown.Visible = True
                tsbtnEditNodeIcon.Visible = True
                tsbtnResetNodeIcon.Visible = True
                tsbtnListProperties.Visible = False
                tsbtnDesignViewSettings.Visible = False
                tsbtnColumnsAndFields.Visible = False
            Case NodeStyleEnum.ObjList
                tsddbtnAddToNavigation.Enabled = True
                tsbtnDelObject.Visible = True
                tsbtnRemoveItem.Visible = False
                tsbtnUp.Visible = False
                tsbtnDown.Visible = False
                tsbtnEditNodeIcon.Visible = False
                tsbtnResetNodeIcon.Visible = False
                tsbtnColumnsAndFields.Visible = True
                tsbtnListProperties.Visible = True
                tsbtnDesignViewSettings.Visible = True
                If MainWindow.MyListViewCtrl.MyDGV.ReadOnly = True Then
                    tsbtnAddRow.Visible = False
                Else
                    tsbtnAddRow.Visible = True
                End If

            ' A view object gets Columns and Fields and view settings but not List Properties,
            ' which stays for ObjList only.
            Case NodeStyleEnum.ObjListView
                tsddbtnAddToNavigation.Enabled = True
                tsbtnDelObject.Visible = True
                tsbtnRemoveItem.Visible = False
                tsbtnUp.Visible = False
                tsbtnDown.Visible = False
                tsbtnEditNodeIcon.Visible = False
                tsbtnResetNodeIcon.Visible = False
                tsbtnColumnsAndFields.Visible = True
                tsbtnListProperties.Visible = False
                tsbtnDesignViewSettings.Visible = True
            ' Category list objects hide every list-related design button; only the object
            ' commands and adding to navigation stay available.
            Case NodeStyleEnum.ObjCatList
                tsddbtnAddToNavigation.Enabled = True
                tsbtnDelObject.Visible = True
                tsbtnRemoveItem.Visible = False
                tsbtnUp.Visible = False
                tsbtnDown.Visible = False
                tsbtnEditNodeIcon.Visible = False
                tsbtnResetNodeIcon.Visible = False
                tsbtnColumnsAndFields.Visible = False
                tsbtnListProperties.Visible = False
                tsbtnDesignViewSettings.Visible = False
            Case Else
        End Select
    End Sub

End Class
