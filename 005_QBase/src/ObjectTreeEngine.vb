''' <summary>
''' Drives the object tree of the design panel: the group node "Lists" holds the lists, each with
''' its views other than the default, and the group node "CatLists" holds the category lists.
''' Every object node is named by its node GUID and carries an ObjectNodeInfo in its Tag. The tree
''' and its handlers are shared, as in MainTreeEngine.
''' </summary>
Public Class ObjectTreeEngine

    Private Const GroupImgKey As String = "Objects"
    Private Const ListImgKey As String = "List"
    Private Const ViewImgKey As String = "View"
    Private Const CatImgKey As String = "Cat"
    Private Const NewListName As String = "New List"
    Private Const NewViewName As String = "New View"
    Private Const NewCatListName As String = "New Category List"
    ''' <summary>
    ''' The name of a list's default view; designers show "Default" for it anyway.
    ''' </summary>
    Private Const DefaultViewName As String = "Default"

    ''' <summary>
    ''' What an object node stands for. A list's NodeGUID is its default view's GUID, which equals
    ''' the list's; a view's is the view's own; a category list's is the category list's.
    ''' </summary>
    Public Class ObjectNodeInfo
        Public NodeStyle As NodeStyleEnum
        Public ObjectGUID As Guid
        Public NodeGUID As Guid

        Public Sub New(ByVal style As NodeStyleEnum, ByVal objectGuid As Guid, ByVal nodeGuid As Guid)
            Me.NodeStyle = style
            Me.ObjectGUID = objectGuid
            Me.NodeGUID = nodeGuid
        End Sub
    End Class

    Public Shared WithEvents MyTree As TreeViewExt
    Private Shared WithEvents MyMenu As ContextMenuStrip
    Private Shared WithEvents MyNaviMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' Set while the tree is rebuilt, so the selections made meanwhile do not switch the main
    ''' panel.
    ''' </summary>
    Private Shared EventLock As Boolean

    Public Sub New(ByVal tree As TreeViewExt, ByVal menu As ContextMenuStrip)
        MyTree = tree
        MyMenu = menu
        MyNaviMenuItem = MainWindow.tsmiAddToNavigation
        Dim il As New ImageList With {.ColorDepth = ColorDepth.Depth32Bit, .ImageSize = New Size(16, 16)}
        il.Images.Add(GroupImgKey, My.Resources.node_objects_16)
        il.Images.Add(ListImgKey, My.Resources.node_list_16)
        il.Images.Add(ViewImgKey, My.Resources.node_view_16)
        il.Images.Add(CatImgKey, My.Resources.node_cat_16)
        With MyTree
            .Dock = DockStyle.Fill
            .DrawMode = TreeViewDrawMode.OwnerDrawText
            .LabelEdit = False
            .ImageList = il
            .ContextMenuStrip = MyMenu
        End With
        FeedTree()
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from the list, view and category list tables, each group sorted by name.
    ''' </summary>
    Private Shared Sub FeedTree()
        EventLock = True
        MyTree.BeginUpdate()
        MyTree.Nodes.Clear()
        Dim tnLists As TreeNode = MyTree.Nodes.Add("Lists", "Lists", GroupImgKey, GroupImgKey)
        Dim tnCatLists As TreeNode = MyTree.Nodes.Add("CatLists", "Category Lists", GroupImgKey, GroupImgKey)

        Dim viewRows() As DataRow = TreeData.dtViewInfo.Select("", "ViewName ASC")
        For Each listRow As DataRow In TreeData.dtListInfo.Select("", "ListName ASC")
            Dim listGuid As Guid = CType(listRow("ListGUID"), Guid)
            Dim tnList As TreeNode = AddObjectNode(tnLists.Nodes, listRow("ListName").ToString, NodeStyleEnum.ObjList, listGuid, listGuid)
            For Each viewRow As DataRow In viewRows
                If viewRow("ListGUID").Equals(listGuid) AndAlso Not viewRow("ViewGUID").Equals(listGuid) Then
                    AddObjectNode(tnList.Nodes, viewRow("ViewName").ToString, NodeStyleEnum.ObjListView, listGuid, CType(viewRow("ViewGUID"), Guid))
                End If
            Next
        Next
        For Each catRow As DataRow In TreeData.dtCatListInfo.Select("", "CatListName ASC")
            Dim catListGuid As Guid = CType(catRow("CatListGUID"), Guid)
            AddObjectNode(tnCatLists.Nodes, catRow("CatListName").ToString, NodeStyleEnum.ObjCatList, catListGuid, catListGuid)
        Next

        tnLists.Expand()
        tnCatLists.Expand()
        MyTree.EndUpdate()
        EventLock = False
        ShowTreeOrPrompt()
        AdjustSplitter()
    End Sub

    ''' <summary>
    ''' The prompt label covers the tree while both groups are empty.
    ''' </summary>
    Private Shared Sub ShowTreeOrPrompt()
        If MyTree.Nodes("Lists").Nodes.Count + MyTree.Nodes("CatLists").Nodes.Count > 0 Then
            MyTree.BringToFront()
        Else
            MainWindow.LabelPrompt2.BringToFront()
        End If
    End Sub

    Private Shared Function AddObjectNode(ByVal nodes As TreeNodeCollection, ByVal name As String, ByVal style As NodeStyleEnum,
                                          ByVal objectGuid As Guid, ByVal nodeGuid As Guid) As TreeNode
        Dim imgKey As String
        Select Case style
            Case NodeStyleEnum.ObjList
                imgKey = ListImgKey
            Case NodeStyleEnum.ObjListView
                imgKey = ViewImgKey
            Case Else
                imgKey = CatImgKey
        End Select
        Dim tn As TreeNode = nodes.Add(nodeGuid.ToString, name, imgKey, imgKey)
        tn.Tag = New ObjectNodeInfo(style, objectGuid, nodeGuid)
        Return tn
    End Function

    ''' <summary>
    ''' The object node selected, or Nothing when none or a group node is.
    ''' </summary>
    Private Shared Function SelectedInfo() As ObjectNodeInfo
        If MyTree.SelectedNode Is Nothing Then Return Nothing
        Return TryCast(MyTree.SelectedNode.Tag, ObjectNodeInfo)
    End Function

    ''' <summary>
    ''' Selects the new node and opens its name for editing.
    ''' </summary>
    Private Shared Sub SelectAndRename(ByVal tn As TreeNode)
        ShowTreeOrPrompt()
        MyTree.SelectedNode = tn
        MyTree.LabelEdit = True
        tn.BeginEdit()
    End Sub

    ''' <summary>
    ''' Creates a list: its data table named by the list GUID with RowGuid as key, its ListInfo row
    ''' and its default view, whose GUID is the list's.
    ''' </summary>
    Public Shared Sub AddList()
        Dim listGuid As Guid = Guid.NewGuid
        Dim sqlHelper As New BizSqlHelpers.SqlCeHelper(DbManager.DbConnStr, Not AppVars.PowerMode)
        If Not sqlHelper.CreateTable(listGuid.ToString, True) Then Exit Sub

        Dim listRow As DataRow = TreeData.dtListInfo.NewRow
        listRow("ListGUID") = listGuid
        listRow("ListName") = NewListName
        TreeData.dtListInfo.Rows.Add(listRow)
        Dim viewRow As DataRow = TreeData.dtViewInfo.NewRow
        viewRow("ViewGUID") = listGuid
        viewRow("ListGUID") = listGuid
        viewRow("ViewName") = DefaultViewName
        TreeData.dtViewInfo.Rows.Add(viewRow)
        TreeData.UpdateMasterData()

        SelectAndRename(AddObjectNode(MyTree.Nodes("Lists").Nodes, NewListName, NodeStyleEnum.ObjList, listGuid, listGuid))
    End Sub

    ''' <summary>
    ''' Adds a view to the selected list, or to the list of the selected view.
    ''' </summary>
    Public Shared Sub AddView()
        Dim ni As ObjectNodeInfo = SelectedInfo()
        If ni Is Nothing OrElse ni.NodeStyle = NodeStyleEnum.ObjCatList Then Exit Sub
        Dim tnList As TreeNode = MyTree.Nodes("Lists").Nodes(ni.ObjectGUID.ToString)

        Dim viewGuid As Guid = Guid.NewGuid
        Dim viewRow As DataRow = TreeData.dtViewInfo.NewRow
        viewRow("ViewGUID") = viewGuid
        viewRow("ListGUID") = ni.ObjectGUID
        viewRow("ViewName") = NewViewName
        TreeData.dtViewInfo.Rows.Add(viewRow)
        TreeData.UpdateMasterData()

        SelectAndRename(AddObjectNode(tnList.Nodes, NewViewName, NodeStyleEnum.ObjListView, ni.ObjectGUID, viewGuid))
    End Sub

    Public Shared Sub AddCatList()
        Dim catListGuid As Guid = Guid.NewGuid
        Dim catRow As DataRow = TreeData.dtCatListInfo.NewRow
        catRow("CatListGUID") = catListGuid
        catRow("CatListName") = NewCatListName
        TreeData.dtCatListInfo.Rows.Add(catRow)
        TreeData.UpdateMasterData()

        SelectAndRename(AddObjectNode(MyTree.Nodes("CatLists").Nodes, NewCatListName, NodeStyleEnum.ObjCatList, catListGuid, catListGuid))
    End Sub

    ''' <summary>
    ''' Opens the selected object's name for editing; AfterLabelEdit stores it.
    ''' </summary>
    Public Shared Sub RenameObject()
        If SelectedInfo() Is Nothing Then Exit Sub
        MyTree.LabelEdit = True
        MyTree.SelectedNode.BeginEdit()
    End Sub

    Private Shared Sub MyTree_AfterLabelEdit(sender As Object, e As NodeLabelEditEventArgs) Handles MyTree.AfterLabelEdit
        MyTree.LabelEdit = False
        ' Nothing means the edit was cancelled; an empty name is refused.
        If e.Label Is Nothing OrElse e.Label.Trim = String.Empty Then
            e.CancelEdit = True
            Exit Sub
        End If
        Dim ni As ObjectNodeInfo = CType(e.Node.Tag, ObjectNodeInfo)
        Select Case ni.NodeStyle
            Case NodeStyleEnum.ObjList
                TreeData.dtListInfo.Rows.Find(ni.ObjectGUID)("ListName") = e.Label
            Case NodeStyleEnum.ObjListView
                TreeData.dtViewInfo.Rows.Find(ni.NodeGUID)("ViewName") = e.Label
            Case NodeStyleEnum.ObjCatList
                TreeData.dtCatListInfo.Rows.Find(ni.ObjectGUID)("CatListName") = e.Label
        End Select
        TreeData.UpdateMasterData()
    End Sub

    ''' <summary>
    ''' Deletes the selected list, view or category list with all its data, after the user agrees,
    ''' then reloads the master tables and both trees.
    ''' </summary>
    Public Shared Sub DeleteObject()
        Dim ni As ObjectNodeInfo = SelectedInfo()
        If ni Is Nothing Then Exit Sub
        If MsgBox(String.Format("Delete '{0}' and all its data?", MyTree.SelectedNode.Text),
                  MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, My.Application.Info.Title) <> MsgBoxResult.Yes Then Exit Sub

        Select Case ni.NodeStyle
            Case NodeStyleEnum.ObjList
                DataRemovalHelper.DeleteList(ni.ObjectGUID)
            Case NodeStyleEnum.ObjListView
                DataRemovalHelper.DeleteListView(ni.NodeGUID)
            Case NodeStyleEnum.ObjCatList
                ' The removal below reloads the master tables, so pending changes are saved first.
                TreeData.UpdateMasterData()
                DataRemovalHelper.DeleteCatList(ni.ObjectGUID)
                CatsData.FeedAllCategoriesAndChecklists()
        End Select
        ' The helper deletes in the database only, so the tables in memory are read again.
        TreeData.FeedTreeInfo()

        ' The deleted object may be on show; the empty info panels take its place.
        With MainWindow
            .CurNodeGuid = Guid.Empty
            .CurObjectGuid = Guid.Empty
            .SplitContainerRight.BringToFront()
            .PanelInfo1.BringToFront()
            .PanelInfo2.BringToFront()
        End With
        FeedTree()
        MainTreeEngine.LoadTreeState()
    End Sub

    ''' <summary>
    ''' Fits the splitter of the left panel to the object tree's shown rows.
    ''' </summary>
    Private Shared Sub AdjustSplitter()
        Try
            MainWindow.SplitContainerLeft.SplitterDistance = MainWindow.GetOptimalSplitterDistance
        Catch ex As Exception
            ' a size that does not fit the panel minimums keeps the current split
        End Try
    End Sub

#Region "Tree and menu events"

    Private Shared Sub MyTree_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles MyTree.AfterSelect
        If EventLock OrElse e.Node Is Nothing Then Exit Sub
        MainWindow.SwitchMainPanel(e.Node)
    End Sub

    Private Shared Sub MyTree_AfterExpandCollapse(sender As Object, e As TreeViewEventArgs) Handles MyTree.AfterExpand, MyTree.AfterCollapse
        If Not EventLock Then AdjustSplitter()
    End Sub

    ''' <summary>
    ''' A right click selects the node under the mouse, so the context menu acts on it.
    ''' </summary>
    Private Shared Sub MyTree_MouseDown(sender As Object, e As MouseEventArgs) Handles MyTree.MouseDown
        If e.Button <> MouseButtons.Right Then Exit Sub
        Dim tn As TreeNode = MyTree.GetNodeAt(e.X, e.Y)
        If tn IsNot Nothing Then MyTree.SelectedNode = tn
    End Sub

    ''' <summary>
    ''' Lists the navigation folders under Add To Navigation, as the ribbon's drop-down does.
    ''' </summary>
    Private Shared Sub MyMenu_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyMenu.Opening
        MyNaviMenuItem.DropDownItems.Clear()
        For Each tnFolder As TreeNode In MainTreeEngine.MyTree.Nodes
            Dim tsmi As New ToolStripMenuItem(tnFolder.Text, MainTreeEngine.MyTree.ImageList.Images(tnFolder.ImageKey))
            tsmi.Name = tnFolder.Name
            MyNaviMenuItem.DropDownItems.Add(tsmi)
        Next
        MyNaviMenuItem.Enabled = MyNaviMenuItem.DropDownItems.Count > 0
    End Sub

    Private Shared Sub MyNaviMenuItem_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles MyNaviMenuItem.DropDownItemClicked
        MyMenu.Close()
        MainTreeEngine.AddNaviItem(Guid.Parse(e.ClickedItem.Name))
    End Sub

    Private Shared Sub MyMenu_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles MyMenu.ItemClicked
        ' The parent of the folder items has nothing to do itself.
        If e.ClickedItem Is MyNaviMenuItem Then Exit Sub
        MyMenu.Close()
        With MainWindow
            Select Case e.ClickedItem.Name
                Case .tsmiListProperties.Name
                    .Ribbons.EditListProperties()
                Case .tsmiDataColumns.Name
                    .Ribbons.ShowListColumnsAndFieldsDialog(ListColumnsAndFieldsForm.StartPageEnum.General)
                Case .tsmiViewSettings.Name
                    .Ribbons.ShowViewSettingsDialog(ViewSettingsForm.StartTabEnum.General)
                Case .tsmiListColumns.Name
                    .Ribbons.ShowListColumnsAndFieldsDialog(ListColumnsAndFieldsForm.StartPageEnum.TableColumns)
                Case .tsmiFormFields.Name
                    .Ribbons.ShowListColumnsAndFieldsDialog(ListColumnsAndFieldsForm.StartPageEnum.EntryFields)
                Case .tsmiRenameObject.Name
                    RenameObject()
                Case .tsmiNewList.Name
                    AddList()
                Case .tsmiNewView.Name
                    AddView()
                Case .tsmiNewCatList.Name
                    AddCatList()
                Case .tsmiDeleteObject.Name
                    DeleteObject()
                Case .tsmiRemoveFromNavigation.Name
                    RemoveFromNavigation()
                Case .tsmiExpandAllObjects.Name
                    MyTree.ExpandAll()
                Case .tsmiCollapseAllObjects.Name
                    MyTree.CollapseAll()
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Takes the selected object's node out of the navigation tree; MainTreeEngine.AddNaviItem
    ''' gives that node the object node's GUID.
    ''' </summary>
    Private Shared Sub RemoveFromNavigation()
        Dim ni As ObjectNodeInfo = SelectedInfo()
        If ni Is Nothing Then Exit Sub
        Dim row As DataRow = TreeData.dtTreeInfo.Rows.Find(ni.NodeGUID)
        If row Is Nothing Then Exit Sub
        row.Delete()
        TreeData.UpdateMasterData()
        MainTreeEngine.LoadTreeState()
    End Sub

#End Region

End Class
