''' <summary>
''' The navigation tree, the object tree and list properties, each test on a new
''' database made through the Create path and closed at its end.
''' </summary>
Public Class TreeTests
    Implements IDisposable

    Private ReadOnly w As MainWindow
    ''' <summary>
    ''' Each test gets its own file, in a fresh temporary folder, built through the Create path.
    ''' </summary>
    Private ReadOnly dbPath As String

    Public Sub New()
        w = TestSupport.MainWindow()
        dbPath = Path.Combine(NewFolder(), "Trees.qbd")
        ' CreateDatabase sets up the data folder, answers the save dialog and makes the file.
        ' Opening it is then asserted, so a failed open stops the test here.
        CreateDatabase(dbPath)
        Assert.True(DbManager.LoadDatabase(dbPath))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Loading an empty path closes the test's database, so the next test starts with none
        ' open.
        DbManager.LoadDatabase("")
    End Sub

    ''' <summary>The rows of a table as the file holds them, keyed by its first column.</summary>
    Private Shared Function InFile(table As String) As DataTable
        ' The table is read from the file afresh. It shows what was saved, not the program's
        ' in-memory tables.
        Dim th As New BizSqlHelpers.SqlCeTableHelper(DbManager.DbConnStr, table, False, True)
        th.Fill()
        ' The first column is made the key, so Rows.Find can look a row up by its GUID.
        th.DataTable.PrimaryKey = {th.DataTable.Columns(0)}
        Return th.DataTable
    End Function

    Private Shared Function TableInFile(name As String) As Boolean
        Dim th As New BizSqlHelpers.SqlCeTableHelper(DbManager.DbConnStr, "", False, True)
        ' GetTableNames fills DataTable with the file's table names. Contains then looks a name up
        ' by the table's primary key.
        th.GetTableNames()
        Return th.DataTable.Rows.Contains(name)
    End Function

    ''' <summary>Types a name into the label being edited and ends the edit as Enter does.</summary>
    Private Shared Sub TypeLabel(tree As TreeView, text As String)
        ' While a label is being edited, the tree's only TextBox child is the editor.
        tree.Controls.OfType(Of TextBox)().First().Text = text
        ' EndEdit with False commits the typed text, as Enter does. True would cancel it.
        tree.SelectedNode.EndEdit(False)
    End Sub

    Private Function NewList() As Guid
        ClickItem(w.Ribbons.tsmiAddList)
        ' The add starts a label edit. Cancelling it keeps the default name, "New List", which
        ' other tests check.
        w.TreeViewExtObjects.SelectedNode.EndEdit(True)
        ' The object node's Tag carries its info, including the GUID. The node's key is that GUID
        ' as text.
        Return CType(w.TreeViewExtObjects.SelectedNode.Tag, ObjectTreeEngine.ObjectNodeInfo).ObjectGUID
    End Function

    Private Function NewCatList() As Guid
        ClickItem(w.Ribbons.tsmiAddCatList)
        w.TreeViewExtObjects.SelectedNode.EndEdit(True)
        Return CType(w.TreeViewExtObjects.SelectedNode.Tag, ObjectTreeEngine.ObjectNodeInfo).ObjectGUID
    End Function

    Private Function AddFolder(name As String) As TreeNode
        ClickItem(w.Ribbons.tsbtnAddFolder)
        ' The new folder is selected after the add, so Rename starts editing it.
        ClickItem(w.Ribbons.tsbtnRename)
        TypeLabel(w.TreeViewExtMain, name)
        Return w.TreeViewExtMain.SelectedNode
    End Function

    ''' <summary>Puts the object node into the folder, as Add to Navigation does.</summary>
    Private Function AddToFolder(objectNodeName As String, folder As TreeNode) As TreeNode
        ' Nodes.Find searches children too, by key, which is the object's GUID string. The first
        ' match is selected, as Add to Navigation expects.
        w.TreeViewExtObjects.SelectedNode = w.TreeViewExtObjects.Nodes.Find(objectNodeName, True)(0)
        ' The folder node's Name is its GUID, which AddNaviItem takes as the target.
        MainTreeEngine.AddNaviItem(Guid.Parse(folder.Name))
        ' The navigation node carries the same key as the object node, so it is found by the same
        ' name.
        Return w.TreeViewExtMain.Nodes.Find(objectNodeName, True)(0)
    End Function

    Private Function FrontPanel() As Control
        ' The right-hand side shows one panel at a time, and the first control there is the one in
        ' front.
        Return w.SplitContainerMain.Panel2.Controls(0)
    End Function

    <Fact>
    Public Sub FoldersAreAddedRenamedMovedAndKeptOnReopen()
        Dim work As TreeNode = AddFolder("Work")
        AddFolder("Home")
        w.TreeViewExtMain.SelectedNode = work
        ClickItem(w.Ribbons.tsbtnRename)
        TypeLabel(w.TreeViewExtMain, "Office")
        ' the folder on show takes the new name in its panel
        Assert.Equal("Office", w.MyFolderCtrl.lblFolderName.Text)
        ' Down moves Office below Home. The order after reopening shows both the move and the name
        ' were saved.
        ClickItem(w.Ribbons.tsbtnDown)

        DbManager.LoadDatabase("")
        DbManager.LoadDatabase(dbPath)
        Assert.Equal({"Home", "Office"}, w.TreeViewExtMain.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
    End Sub

    <Fact>
    Public Sub AnotherDatabaseOpensWhileAFolderIsSelected()
        ' the tree's old nodes go while the first is selected, which selects the next
        AddFolder("Work")
        AddFolder("Home")
        ' The first folder is selected before the other database is made, which is the case the
        ' comment above describes.
        w.TreeViewExtMain.SelectedNode = w.TreeViewExtMain.Nodes(0)
        Dim other As String = Path.Combine(NewFolder(), "Other.qbd")
        Using New DialogAnswerer(Sub(d) ChooseFile(d, other))
            DbManager.CreateDbFile(QBase.My.Resources.Empty_Database, True)
        End Using
        Assert.True(DbManager.LoadDatabase(other))
        ' The other database is new and empty, so no node of the old tree may remain.
        Assert.Equal(0, w.TreeViewExtMain.Nodes.Count)
    End Sub

    <Fact>
    Public Sub AnEmptyNameIsRefused()
        Dim work As TreeNode = AddFolder("Work")
        ClickItem(w.Ribbons.tsbtnRename)
        ' A name of spaces alone is refused. Both the node and the in-memory tree table keep
        ' "Work".
        TypeLabel(w.TreeViewExtMain, "  ")
        Assert.Equal("Work", work.Text)
        Assert.Equal("Work", TreeData.dtTreeInfo.Rows.Find(Guid.Parse(work.Name))("NodeName"))
    End Sub

    <Fact>
    Public Sub NodeIconIsChangedAndReset()
        Using png As New MemoryStream
            Call New Bitmap(16, 16).Save(png, Imaging.ImageFormat.Png)
            ' A 16 by 16 PNG is added to the user icons under the name "star". UpdateUserIcons
            ' makes it available to the picker.
            IconData.dtUserIcons.Rows.Add("star", png.ToArray)
        End Using
        IconData.UpdateUserIcons()
        Dim work As TreeNode = AddFolder("Work")
        Using New DialogAnswerer(Sub(d)
                                     ' The icon picker's strip keys its items by icon name. The
                                     ' reply picks "star" and confirms.
                                     ClickItem(CType(d, IconPickerDialog).ToolStripIcons.Items("star"))
                                     PressButton(d, "OK")
                                 End Sub)
            ClickItem(w.Ribbons.tsbtnEditNodeIcon)
        End Using
        Assert.Equal("star", work.ImageKey)
        ' The icon key is checked in the file as well as on the node.
        Assert.Equal("star", InFile("TreeInfo").Rows.Find(Guid.Parse(work.Name))("NodeImgKey"))

        ClickItem(w.Ribbons.tsbtnResetNodeIcon)
        ' Resetting gives the folder icon back. The stored key becomes DBNull, not an empty
        ' string.
        Assert.Equal("Folder", work.ImageKey)
        Assert.IsType(Of DBNull)(InFile("TreeInfo").Rows.Find(Guid.Parse(work.Name))("NodeImgKey"))
    End Sub

    <Fact>
    Public Sub SelectingANodeShowsItsPanel()
        Dim listGuid As Guid = NewList()
        Dim catGuid As Guid = NewCatList()
        Dim work As TreeNode = AddFolder("Work")
        Dim listNode As TreeNode = AddToFolder(listGuid.ToString, work)
        Dim catNode As TreeNode = AddToFolder(catGuid.ToString, work)

        w.TreeViewExtMain.SelectedNode = w.TreeViewExtMain.Nodes(0)
        Assert.Same(w.MyFolderCtrl, FrontPanel())
        ' The folder panel lists its items in the order they were added to it.
        Assert.Equal({"New List", "New Category List"}, w.MyFolderCtrl.lvItems.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))

        w.TreeViewExtMain.SelectedNode = listNode
        ' A list shows inside the right split with the list view in front. A category list shows
        ' its own panel instead.
        Assert.Same(w.SplitContainerRight, FrontPanel())
        Assert.Same(w.MyListViewCtrl, w.SplitContainerRight.Panel1.Controls(0))
        Assert.Equal(listGuid, w.CurObjectGuid)

        w.TreeViewExtMain.SelectedNode = catNode
        Assert.Same(w.MyCategoriesCtrl, FrontPanel())
        Assert.Equal(catGuid, w.MyCategoriesCtrl.MyCatListGuid)
    End Sub

    <Fact>
    Public Sub ACollapsedFolderStaysCollapsedWhenTheTreeIsRebuilt()
        Dim listGuid As Guid = NewList()
        Dim catGuid As Guid = NewCatList()
        AddToFolder(listGuid.ToString, AddFolder("Work"))
        w.TreeViewExtMain.SelectedNode = w.TreeViewExtMain.Nodes(0)
        ClickItem(w.Ribbons.tsbtnCollapseAll)
        ' Adding an item rebuilds the navigation tree. The folder collapsed before must come back
        ' collapsed.
        AddToFolder(catGuid.ToString, w.TreeViewExtMain.Nodes(0))
        Assert.False(w.TreeViewExtMain.Nodes(0).IsExpanded)
        w.TreeViewExtMain.SelectedNode = w.TreeViewExtMain.Nodes(0)
        ClickItem(w.Ribbons.tsbtnExpandAll)
        Assert.True(w.TreeViewExtMain.Nodes(0).IsExpanded)
    End Sub

    <Fact>
    Public Sub RemovingAFolderTakesItsItemsOutOfTheNavigationOnly()
        Dim listGuid As Guid = NewList()
        Dim work As TreeNode = AddFolder("Work")
        AddToFolder(listGuid.ToString, work)
        w.TreeViewExtMain.SelectedNode = w.TreeViewExtMain.Nodes(0)
        ' Removing the folder empties TreeInfo, but the list's row in ListInfo stays.
        ClickItem(w.Ribbons.tsbtnRemoveItem)
        Assert.Equal(0, InFile("TreeInfo").Rows.Count)
        Assert.NotNull(InFile("ListInfo").Rows.Find(listGuid))
    End Sub

    <Fact>
    Public Sub NewListViewAndCategoryListAreStored()
        Dim listGuid As Guid = NewList()
        ClickItem(w.Ribbons.tsmiAddView)
        TypeLabel(w.TreeViewExtObjects, "Open")
        Dim catGuid As Guid = NewCatList()

        Assert.True(TableInFile(listGuid.ToString))
        Assert.Equal("New List", InFile("ListInfo").Rows.Find(listGuid)("ListName"))
        Dim views As DataTable = InFile("ListViewInfo")
        ' The list's views, sorted by name: the Default view made with the list, then "Open".
        Assert.Equal({"Default", "Open"}, views.Select("ListGUID = '" & listGuid.ToString & "'", "ViewName").Select(Function(r) r("ViewName")))
        ' One view row is keyed by the list's own GUID; this is the Default view.
        Assert.NotNull(views.Rows.Find(listGuid))
        Assert.Equal("New Category List", InFile("CatListInfo").Rows.Find(catGuid)("CatListName"))
    End Sub

    <Fact>
    Public Sub ObjectsAreRenamed()
        Dim listGuid As Guid = NewList()
        ClickItem(w.Ribbons.tsbtnRename)
        TypeLabel(w.TreeViewExtObjects, "Tasks")
        Dim catGuid As Guid = NewCatList()
        ClickItem(w.Ribbons.tsbtnRename)
        TypeLabel(w.TreeViewExtObjects, "Priority")
        Assert.Equal("Tasks", InFile("ListInfo").Rows.Find(listGuid)("ListName"))
        Assert.Equal("Priority", InFile("CatListInfo").Rows.Find(catGuid)("CatListName"))
    End Sub

    <Fact>
    Public Sub DeletingAListDropsItsTableAndRows()
        Dim listGuid As Guid = NewList()
        AddToFolder(listGuid.ToString, AddFolder("Work"))
        ' The list is selected under the "Lists" group, not in the navigation tree.
        w.TreeViewExtObjects.SelectedNode = w.TreeViewExtObjects.Nodes("Lists").Nodes(0)
        ' The delete asks for confirmation, and the reply answers Yes.
        Using New DialogAnswerer(Sub(d) PressButton(d, "Yes"))
            ClickItem(w.Ribbons.tsbtnDelObject)
        End Using
        Assert.False(TableInFile(listGuid.ToString))
        Assert.Equal(0, InFile("ListInfo").Rows.Count)
        Assert.Equal(0, InFile("ListViewInfo").Rows.Count)
        ' The folder row stays. Only the list's navigation item goes, and so does its table, its
        ' info and its views.
        Assert.Equal(1, InFile("TreeInfo").Rows.Count)
        Assert.Equal(0, w.TreeViewExtMain.Nodes(0).Nodes.Count)
        Assert.Equal(0, w.TreeViewExtObjects.Nodes("Lists").Nodes.Count)
    End Sub

    <Fact>
    Public Sub DeletingAViewOrACategoryListKeepsTheList()
        Dim listGuid As Guid = NewList()
        ClickItem(w.Ribbons.tsmiAddView)
        ' The label edit the new view starts is cancelled, keeping its default name.
        w.TreeViewExtObjects.SelectedNode.EndEdit(True)
        Dim catGuid As Guid = NewCatList()
        ' Two confirmations are answered in order. The first deletes the category list, still
        ' selected after it was added; the second deletes the view selected under the list.
        Using New DialogAnswerer(Sub(d) PressButton(d, "Yes"), Sub(d) PressButton(d, "Yes"))
            ClickItem(w.Ribbons.tsbtnDelObject)
            w.TreeViewExtObjects.SelectedNode = w.TreeViewExtObjects.Nodes("Lists").Nodes(0).Nodes(0)
            ClickItem(w.Ribbons.tsbtnDelObject)
        End Using
        Assert.Equal(0, InFile("CatListInfo").Rows.Count)
        ' What remains is the Default view, whose GUID equals the list's. The list's table is kept
        ' too.
        Assert.Equal(listGuid, InFile("ListViewInfo").Rows.Cast(Of DataRow)().Single()("ViewGUID"))
        Assert.True(TableInFile(listGuid.ToString))
    End Sub

    <Fact>
    Public Sub DeleteAnsweredNoKeepsTheObject()
        Dim listGuid As Guid = NewList()
        ' Answering No leaves the list's table and its info row in place.
        Using New DialogAnswerer(Sub(d) PressButton(d, "No"))
            ClickItem(w.Ribbons.tsbtnDelObject)
        End Using
        Assert.True(TableInFile(listGuid.ToString))
        Assert.Equal(1, InFile("ListInfo").Rows.Count)
    End Sub

    <Fact>
    Public Sub ListPropertiesRenameTheList()
        Dim listGuid As Guid = NewList()
        Using New DialogAnswerer(Sub(d)
                                     ' The dialog's name box is changed and confirmed. The new
                                     ' name must reach both the file and the object node.
                                     CType(d, ListPropertiesDialog).tbListName.Text = "Tasks"
                                     PressButton(d, "OK")
                                 End Sub)
            ClickItem(w.Ribbons.tsbtnListProperties)
        End Using
        Assert.Equal("Tasks", InFile("ListInfo").Rows.Find(listGuid)("ListName"))
        Assert.Equal("Tasks", w.TreeViewExtObjects.SelectedNode.Text)
    End Sub

    <Fact>
    Public Sub ListPropertiesKeepAnEmptyNameOpen()
        Dim listGuid As Guid = NewList()
        Dim stayedOpen As Boolean
        Dim again As DialogAnswerer = Nothing
        Using New DialogAnswerer(Sub(d)
                                     ' A name of a single space is refused, and OK leaves the
                                     ' dialog open.
                                     CType(d, ListPropertiesDialog).tbListName.Text = " "
                                     PressButton(d, "OK")
                                     ' a second answerer finds the dialog still open and cancels it
                                     again = New DialogAnswerer(Sub(d2)
                                                                    stayedOpen = d2 Is d
                                                                    PressButton(d2, "Cancel")
                                                                End Sub)
                                 End Sub)
            ClickItem(w.Ribbons.tsbtnListProperties)
        End Using
        ' The second answerer was made inside the reply, not in a Using block, so it is disposed
        ' here by hand.
        again.Dispose()
        Assert.True(stayedOpen)
        ' The list keeps its default name, since nothing was saved.
        Assert.Equal("New List", InFile("ListInfo").Rows.Find(listGuid)("ListName"))
    End Sub

End Class
