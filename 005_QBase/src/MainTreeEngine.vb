''' <summary>
''' Drives the navigation tree. Each node stands for one TreeInfo row and is named by its NodeGUID:
''' folders sit at the root, list views and category lists inside them. The tree and its handlers
''' are shared, so a new instance made for the next database takes over the same tree.
''' </summary>
Public Class MainTreeEngine

    Private Const FolderImgKey As String = "Folder"
    Private Const ListImgKey As String = "List"
    Private Const ViewImgKey As String = "View"
    Private Const CatImgKey As String = "Cat"
    Private Const NewFolderName As String = "New Folder"

    ''' <summary>
    ''' Assigning a WithEvents field unhooks the handlers from the previous tree first, so each
    ''' database load leaves exactly one set of handlers.
    ''' </summary>
    Public Shared WithEvents MyTree As TreeViewExt
    Private Shared WithEvents MyMenu As ContextMenuStrip
    ''' <summary>
    ''' Set while the tree is rebuilt or a node is moved, so the selections made meanwhile do not
    ''' switch the main panel.
    ''' </summary>
    Private Shared EventLock As Boolean

    Private Shared b_TreeStyle As TreeStyleEnum = TreeStyleEnum.Standard
    ''' <summary>
    ''' The style read from the TreeStyle parameter at the last load or Refresh; Standard while no
    ''' database is open.
    ''' </summary>
    Public Shared ReadOnly Property TreeStyle As TreeStyleEnum
        Get
            Return b_TreeStyle
        End Get
    End Property

    Public Sub New(ByVal tree As TreeViewExt, ByVal menu As ContextMenuStrip)
        MyTree = tree
        MyMenu = menu
        With MyTree
            ' Removing the selected node selects another, which may belong to the database closed
            ' before this one, so the panel is not switched meanwhile.
            EventLock = True
            .Nodes.Clear()
            EventLock = False
            .Dock = DockStyle.Fill
            .DrawMode = TreeViewDrawMode.OwnerDrawText
            .LabelEdit = False
            .ContextMenuStrip = MyMenu
        End With
        Refresh()
    End Sub

    ''' <summary>
    ''' Applies the tree style, reloads the images (user icons may have changed) and rebuilds the
    ''' tree.
    ''' </summary>
    Public Shared Sub Refresh()
        If MyTree Is Nothing Then Exit Sub
        Dim styleIx As Integer
        ' A missing or unreadable value gives 0, Standard.
        Integer.TryParse(TreeData.GetDbParamAsString("TreeStyle"), styleIx)
        b_TreeStyle = CType(styleIx, TreeStyleEnum)

        ' The tree takes the larger of the form font and the style's font, as touch mode does.
        Dim imgSize As Integer
        Dim fntSize As Single = MainWindow.Font.Size
        Select Case b_TreeStyle
            Case TreeStyleEnum.Enlarged
                imgSize = 24
                fntSize = Math.Max(fntSize, My.Settings.ThemeFontLarge.Size)
            Case TreeStyleEnum.IconsOnly
                imgSize = 32
            Case Else
                imgSize = 16
                fntSize = Math.Max(fntSize, My.Settings.ThemeFontSmall.Size)
        End Select
        With MyTree
            .TreeStyle = b_TreeStyle
            .Font = New Font(.Font.FontFamily, fntSize)
            .ItemHeight = Math.Max(.Font.Height, imgSize) + 6
            .ImageList = CreateImageList(imgSize)
        End With
        LoadTreeState()
    End Sub

    ''' <summary>
    ''' The node_* images under fixed keys, then every stored user icon under its IconKey.
    ''' </summary>
    Private Shared Function CreateImageList(ByVal imgSize As Integer) As ImageList
        Dim il As New ImageList With {.ColorDepth = ColorDepth.Depth32Bit, .ImageSize = New Size(imgSize, imgSize)}
        il.Images.Add(FolderImgKey, My.Resources.node_folder_16)
        il.Images.Add(ListImgKey, My.Resources.node_list_16)
        il.Images.Add(ViewImgKey, My.Resources.node_view_16)
        il.Images.Add(CatImgKey, My.Resources.node_cat_16)
        For Each row As DataRow In IconData.dtUserIcons.Rows
            ' The tile image of a removed database icon keeps its row with no content.
            If Not IsDBNull(row("IconContent")) Then
                il.Images.Add(row("IconKey").ToString, StreamConvertHelper.BytesToImage(row("IconContent")))
            End If
        Next
        Return il
    End Function

    ''' <summary>
    ''' Rebuilds the tree from dtTreeInfo, keeping the selected node and the folders the user
    ''' collapsed; all other folders open expanded.
    ''' </summary>
    Public Shared Sub LoadTreeState()
        If MyTree Is Nothing Then Exit Sub
        Dim selName As String = String.Empty
        If MyTree.SelectedNode IsNot Nothing Then selName = MyTree.SelectedNode.Name
        Dim collapsed As New List(Of String)
        For Each tn As TreeNode In MyTree.Nodes
            If tn.Nodes.Count > 0 AndAlso Not tn.IsExpanded Then collapsed.Add(tn.Name)
        Next

        EventLock = True
        MyTree.BeginUpdate()
        MyTree.Nodes.Clear()
        Dim rows() As DataRow = TreeData.dtTreeInfo.Select("", "NodeOrder ASC")
        ' Folders first, so every item finds its folder whatever the orders are.
        For Each row As DataRow In rows
            If CInt(row("NodeStyle")) = NodeStyleEnum.NaviFolder Then MyTree.Nodes.Add(CreateNode(row))
        Next
        For Each row As DataRow In rows
            If CInt(row("NodeStyle")) = NodeStyleEnum.NaviFolder OrElse Not CanRead(row) Then Continue For
            Dim folders() As TreeNode = MyTree.Nodes.Find(row("NodeParentGUID").ToString, False)
            If folders.Length > 0 Then
                folders(0).Nodes.Add(CreateNode(row))
            Else
                MyTree.Nodes.Add(CreateNode(row))
            End If
        Next
        ' Folders take no rights, so a user who is not an administrator sees one only through the
        ' items he may read; one who may read nothing gets the empty navigation LoadDatabase refuses.
        For Each tn As TreeNode In MyTree.Nodes.Cast(Of TreeNode)().ToArray()
            If tn.Nodes.Count = 0 AndAlso Not CanRead(GetNodeRow(tn)) Then tn.Remove()
        Next
        For Each tn As TreeNode In MyTree.Nodes
            If Not collapsed.Contains(tn.Name) Then tn.Expand()
        Next
        Dim found() As TreeNode = MyTree.Nodes.Find(selName, True)
        If found.Length > 0 Then MyTree.SelectedNode = found(0)
        MyTree.EndUpdate()
        EventLock = False
        ShowTreeOrPrompt()
    End Sub

    ''' <summary>
    ''' The prompt label covers the tree while it has no nodes.
    ''' </summary>
    Private Shared Sub ShowTreeOrPrompt()
        If MyTree.Nodes.Count > 0 Then
            MyTree.BringToFront()
        Else
            MainWindow.LabelPrompt1.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' A logged-in user who is not an administrator sees only the items given read rights in
    ''' Manage Accounts.
    ''' </summary>
    Private Shared Function CanRead(ByVal row As DataRow) As Boolean
        If AppVars.LoggedUserGuid = Guid.Empty OrElse AppVars.LoggedAsAdmin Then Return True
        Dim perm As DataRow = UsersData.dtUserPermissions.Rows.Find(New Object() {AppVars.LoggedUserGuid, row("NodeGUID"), CInt(row("NodeStyle"))})
        Return perm IsNot Nothing AndAlso Not IsDBNull(perm("ReadYN")) AndAlso CBool(perm("ReadYN"))
    End Function

    Private Shared Function CreateNode(ByVal row As DataRow) As TreeNode
        Dim tn As New TreeNode With {.Name = row("NodeGUID").ToString, .Text = row("NodeName").ToString}
        ' The icons-only style draws no text, so the name stays readable as a tooltip.
        tn.ToolTipText = tn.Text
        tn.ImageKey = GetImageKey(row)
        tn.SelectedImageKey = tn.ImageKey
        Return tn
    End Function

    ''' <summary>
    ''' The node's own icon when it is still in the image list, otherwise the icon of its kind. A
    ''' list view whose GUID differs from its list's is a view other than the default.
    ''' </summary>
    Private Shared Function GetImageKey(ByVal row As DataRow) As String
        If Not IsDBNull(row("NodeImgKey")) AndAlso MyTree.ImageList.Images.ContainsKey(row("NodeImgKey").ToString) Then
            Return row("NodeImgKey").ToString
        End If
        Select Case CInt(row("NodeStyle"))
            Case NodeStyleEnum.NaviFolder
                Return FolderImgKey
            Case NodeStyleEnum.NaviCatList
                Return CatImgKey
            Case Else
                If row("NodeGUID").Equals(row("NodeObjectGuid")) Then Return ListImgKey
                Return ViewImgKey
        End Select
    End Function

    Private Shared Function GetNodeRow(ByVal tn As TreeNode) As DataRow
        Return TreeData.dtTreeInfo.Rows.Find(Guid.Parse(tn.Name))
    End Function

    ''' <summary>
    ''' Adds a folder at the end and selects it; beginEdit then opens its name for editing.
    ''' </summary>
    Public Shared Sub AddFolder(ByVal beginEdit As Boolean)
        Dim row As DataRow = TreeData.dtTreeInfo.NewRow
        row("NodeGUID") = Guid.NewGuid
        row("NodeName") = NewFolderName
        row("NodeStyle") = CInt(NodeStyleEnum.NaviFolder)
        row("NodeOrder") = MyTree.Nodes.Count
        TreeData.dtTreeInfo.Rows.Add(row)
        TreeData.UpdateMasterData()

        Dim tn As TreeNode = CreateNode(row)
        MyTree.Nodes.Add(tn)
        ShowTreeOrPrompt()
        MyTree.SelectedNode = tn
        If beginEdit Then
            MyTree.LabelEdit = True
            tn.BeginEdit()
        End If
    End Sub

    ''' <summary>
    ''' Puts the object selected in the object tree into the given folder. Its node takes the
    ''' object's node GUID (a list's default view has the list's GUID), so an object already in
    ''' the navigation moves to that folder.
    ''' </summary>
    Public Shared Sub AddNaviItem(ByVal folderGuid As Guid)
        Dim objNode As TreeNode = ObjectTreeEngine.MyTree.SelectedNode
        If objNode Is Nothing OrElse TypeOf objNode.Tag IsNot ObjectTreeEngine.ObjectNodeInfo Then Exit Sub
        Dim folders() As TreeNode = MyTree.Nodes.Find(folderGuid.ToString, False)
        If folders.Length = 0 Then Exit Sub
        Dim ni As ObjectTreeEngine.ObjectNodeInfo = CType(objNode.Tag, ObjectTreeEngine.ObjectNodeInfo)

        Dim row As DataRow = TreeData.dtTreeInfo.Rows.Find(ni.NodeGUID)
        If row Is Nothing Then
            row = TreeData.dtTreeInfo.NewRow
            row("NodeGUID") = ni.NodeGUID
            row("NodeName") = objNode.Text
            If ni.NodeStyle = NodeStyleEnum.ObjCatList Then
                row("NodeStyle") = CInt(NodeStyleEnum.NaviCatList)
            Else
                row("NodeStyle") = CInt(NodeStyleEnum.NaviListView)
            End If
            row("NodeObjectGuid") = ni.ObjectGUID
            TreeData.dtTreeInfo.Rows.Add(row)
        End If
        row("NodeParentGUID") = folderGuid
        row("NodeOrder") = folders(0).Nodes.Count
        TreeData.UpdateMasterData()
        LoadTreeState()
    End Sub

    ''' <summary>
    ''' Removes the selected node from the navigation, a folder with everything in it. The objects
    ''' themselves stay.
    ''' </summary>
    Public Shared Sub RemoveNaviItem()
        Dim tn As TreeNode = MyTree.SelectedNode
        If tn Is Nothing Then Exit Sub
        For Each child As TreeNode In tn.Nodes
            GetNodeRow(child).Delete()
        Next
        GetNodeRow(tn).Delete()
        Dim siblings As TreeNodeCollection = If(tn.Parent Is Nothing, MyTree.Nodes, tn.Parent.Nodes)
        tn.Remove()
        RenumberNodes(siblings)
        TreeData.UpdateMasterData()
        ShowTreeOrPrompt()
    End Sub

    ''' <summary>
    ''' Opens the selected node's name for editing; AfterLabelEdit stores it.
    ''' </summary>
    Public Shared Sub RenameItem()
        If MyTree.SelectedNode Is Nothing Then Exit Sub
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
        Dim row As DataRow = GetNodeRow(e.Node)
        row("NodeName") = e.Label
        e.Node.ToolTipText = e.Label
        TreeData.UpdateMasterData()
        ' The folder on show takes the new name in its panel too; the node's Text changes only
        ' after this event.
        If e.Node Is MyTree.SelectedNode AndAlso CInt(row("NodeStyle")) = NodeStyleEnum.NaviFolder Then
            MainWindow.MyFolderCtrl.lblFolderName.Text = e.Label
        End If
    End Sub

    Public Shared Sub MoveUp(ByVal save As Boolean)
        Dim tn As TreeNode = MyTree.SelectedNode
        If tn Is Nothing OrElse tn.Index = 0 Then Exit Sub
        MoveNode(tn, tn.Index - 1, save)
    End Sub

    Public Shared Sub MoveDown(ByVal save As Boolean)
        Dim tn As TreeNode = MyTree.SelectedNode
        If tn Is Nothing OrElse tn.NextNode Is Nothing Then Exit Sub
        MoveNode(tn, tn.Index + 1, save)
    End Sub

    ''' <summary>
    ''' Moves the node among its siblings and writes the new order of all of them; save also
    ''' stores it in the database.
    ''' </summary>
    Private Shared Sub MoveNode(ByVal tn As TreeNode, ByVal newIndex As Integer, ByVal save As Boolean)
        Dim siblings As TreeNodeCollection = If(tn.Parent Is Nothing, MyTree.Nodes, tn.Parent.Nodes)
        Dim wasExpanded As Boolean = tn.IsExpanded
        EventLock = True
        tn.Remove()
        siblings.Insert(newIndex, tn)
        If wasExpanded Then tn.Expand()
        MyTree.SelectedNode = tn
        EventLock = False
        RenumberNodes(siblings)
        If save Then TreeData.UpdateMasterData()
    End Sub

    Private Shared Sub RenumberNodes(ByVal siblings As TreeNodeCollection)
        For Each tn As TreeNode In siblings
            GetNodeRow(tn)("NodeOrder") = tn.Index
        Next
    End Sub

    Public Shared Sub ExpandAll()
        MyTree.ExpandAll()
    End Sub

    Public Shared Sub CollapseAll()
        MyTree.CollapseAll()
    End Sub

    ''' <summary>
    ''' Lets the user pick a user icon for the selected node.
    ''' </summary>
    Public Shared Sub EditNodeIcon()
        Dim tn As TreeNode = MyTree.SelectedNode
        If tn Is Nothing Then Exit Sub
        Using ipd As New IconPickerDialog
            If ipd.ShowDialog(MainWindow) = DialogResult.OK AndAlso ipd.SelIconImg IsNot Nothing Then
                ' An icon imported in the dialog is not in the image list yet.
                If Not MyTree.ImageList.Images.ContainsKey(ipd.SelIconKey) Then
                    MyTree.ImageList.Images.Add(ipd.SelIconKey, ipd.SelIconImg)
                End If
                GetNodeRow(tn)("NodeImgKey") = ipd.SelIconKey
                tn.ImageKey = ipd.SelIconKey
                tn.SelectedImageKey = ipd.SelIconKey
                TreeData.UpdateMasterData()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Gives the selected node back the icon of its kind.
    ''' </summary>
    Public Shared Sub ResetNodeIcon()
        Dim tn As TreeNode = MyTree.SelectedNode
        If tn Is Nothing Then Exit Sub
        Dim row As DataRow = GetNodeRow(tn)
        row("NodeImgKey") = DBNull.Value
        tn.ImageKey = GetImageKey(row)
        tn.SelectedImageKey = tn.ImageKey
        TreeData.UpdateMasterData()
    End Sub

#Region "Tree and menu events"

    Private Shared Sub MyTree_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles MyTree.AfterSelect
        If EventLock OrElse e.Node Is Nothing Then Exit Sub
        MainWindow.SwitchMainPanel(Guid.Parse(e.Node.Name))
        If CInt(GetNodeRow(e.Node)("NodeStyle")) = NodeStyleEnum.NaviFolder Then MainWindow.MyFolderCtrl.Feed(e.Node)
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
    ''' The menu edits the navigation, so it opens only for those who may design.
    ''' </summary>
    Private Shared Sub MyMenu_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyMenu.Opening
        e.Cancel = AppVars.DesignLock OrElse
            Not (AppVars.LoggedUserGuid = Guid.Empty OrElse AppVars.LoggedAsAdmin)
    End Sub

    Private Shared Sub MyMenu_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles MyMenu.ItemClicked
        MyMenu.Close()
        With MainWindow
            Select Case e.ClickedItem.Name
                Case .tsmiSettings.Name
                    .Ribbons.ShowViewSettingsDialog(ViewSettingsForm.StartTabEnum.General)
                Case .tsmiColumns.Name
                    .Ribbons.ShowListColumnsAndFieldsDialog(ListColumnsAndFieldsForm.StartPageEnum.TableColumns)
                Case .tsmiFields.Name
                    .Ribbons.ShowListColumnsAndFieldsDialog(ListColumnsAndFieldsForm.StartPageEnum.EntryFields)
                Case .tsmiRename.Name
                    RenameItem()
                Case .tsmiRemove.Name
                    RemoveNaviItem()
                Case .tsmiMoveUp.Name
                    MoveUp(True)
                Case .tsmiMoveDown.Name
                    MoveDown(True)
                Case .tsmiChangeIcon.Name
                    EditNodeIcon()
                Case .tsmiResetIcon.Name
                    ResetNodeIcon()
                Case .tsmiAddFolder.Name
                    AddFolder(True)
                Case .tsmiExpandAll.Name
                    ExpandAll()
                Case .tsmiCollapseAll.Name
                    CollapseAll()
            End Select
        End With
    End Sub

#End Region

End Class
