''' <summary>
''' The panel shown for a navigation folder: its name and the items in it. Activating an item
''' selects its node in the navigation tree.
''' </summary>
Public Class FolderControl

    ''' <summary>
    ''' Shows the folder's child nodes with the tree's own icons; an item's Name is its node's.
    ''' </summary>
    Public Sub Feed(ByVal folderNode As TreeNode)
        lblFolderName.Text = folderNode.Text
        lvItems.BeginUpdate()
        lvItems.Items.Clear()
        lvItems.SmallImageList = folderNode.TreeView.ImageList
        For Each tn As TreeNode In folderNode.Nodes
            lvItems.Items.Add(tn.Name, tn.Text, tn.ImageKey)
        Next
        lvItems.EndUpdate()
    End Sub

    Private Sub lvItems_ItemActivate(sender As Object, e As EventArgs) Handles lvItems.ItemActivate
        If lvItems.SelectedItems.Count = 0 Then Exit Sub
        Dim found() As TreeNode = MainTreeEngine.MyTree.Nodes.Find(lvItems.SelectedItems(0).Name, True)
        If found.Length > 0 Then MainTreeEngine.MyTree.SelectedNode = found(0)
    End Sub

End Class
