' Builds a two-level tree of cards and their visible fields, and shows the selected node's
' properties in a grid. FeedPageFields adds one top-level node per card, keyed by its guid string,
' then hangs each visible field under the card node with the matching key. Selecting a node stores
' its guid in CurNodeGuid and loads either card or field properties. Node names must therefore
' parse as guids.
Partial Public Class ListColumnsAndFieldsForm
    Inherits System.Windows.Forms.Form

#Region "Data"

#End Region

#Region "Images"
#End Region

    Private Sub FeedPageFields()
        With TreeViewExtColumns
            .Nodes.Clear()
            .Sorted = False
            .CheckBoxes = False
            .Dock = System.Windows.Forms.DockStyle.Fill

            .ShowRootLines = True
            .ShowLines = True
            .ShowPlusMinus = True

            .FullRowSelect = True

            .LabelEdit = False

            ' Row height scales with the font, so a multiplier of 1.5 on a 14-pixel font gives
            ' 21-pixel rows.
            .ItemHeight = CInt(.Font.Height * NodeLineSpaceMultipl)
            .DrawMode = TreeViewDrawMode.OwnerDrawText
            .ImageList = MyTreeImgList
            ' Tree lines are drawn in the parent's background colour, so they blend in; this needs
            ' the tree to already have a parent.
            .LineColor = .Parent.BackColor

            .HideSelection = False
            .HotTracking = True
        End With

        ' Sorted is False, so nodes keep this CardOrder sequence instead of being re-sorted by
        ' text.
        dvCardInfo.Sort = "CardOrder ASC"
        For Each drv As DataRowView In dvCardInfo
            Dim nd As New TreeNode()
            nd.Name = drv("CardGuid").ToString()
            nd.Text = drv("CardName").ToString()

            nd.ImageKey = "Card"
            nd.SelectedImageKey = "Card"
            TreeViewExtColumns.Nodes.Add(nd)
        Next

        dvFieldViewInfo.Sort = "FieldViewOrder ASC"
        For Each drv As DataRowView In dvFieldViewInfo
            ' Field views with no visibility flag are treated as hidden.
            If IsDBNull(drv("FieldViewVisibleYN")) Then
                Continue For
            End If

            If CBool(drv("FieldViewVisibleYN")) Then
                ' A field with no card gets Guid.Empty and is kept only if some card node has that
                ' key; otherwise it is silently left out.
                Dim CardGuid As Guid = Guid.Empty
                If Not IsDBNull(drv("FieldViewOnCardGuid")) Then
                    CardGuid = DirectCast(drv("FieldViewOnCardGuid"), Guid)
                End If

                If TreeViewExtColumns.Nodes.ContainsKey(CardGuid.ToString()) Then
                    ' Rows.Find needs a primary key on dtColInfo. Deleted rows are skipped because
                    ' reading their current values would throw.
                    Dim dr As DataRow = dtColInfo.Rows.Find(drv("ColGuid"))
                    If dr IsNot Nothing Then
                        If dr.RowState = DataRowState.Deleted Then Continue For

                        If IsDBNull(dr("ColType")) Then
                            Continue For
                        End If

                        Dim t As ColTypesEnum = CType(CInt(dr("ColType")), ColTypesEnum)

                        Dim nd As New TreeNode()
                        nd.Name = dr("ColGuid").ToString()
                        nd.Text = dr("ColName").ToString()

                        ' The enum member name is the image key, so MyTreeImgList needs one image
                        ' per column type name.
                        nd.ImageKey = t.ToString()
                        nd.SelectedImageKey = t.ToString()

                        If t = ColTypesEnum.LinkedList Then
                            nd.ForeColor = Color.SteelBlue
                            nd.NodeFont = New Font(TreeViewExtColumns.Font, FontStyle.Italic)
                        End If

                        TreeViewExtColumns.Nodes(CardGuid.ToString()).Nodes.Add(nd)
                    End If
                End If
            End If
        Next

        TreeViewExtColumns.ExpandAll()

        SwitchInfoLabels()
    End Sub

    Private Sub TreeViewExtColumns_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewExtColumns.AfterSelect
        LoadCardOrFieldProperties(e.Node)
    End Sub
    Private Sub LoadCardOrFieldProperties(ByVal node As TreeNode)
        If node Is Nothing Then
            Return
        End If
        ' Допилка не видно DGV, связанная с пропаданием вкладки [Свойства] с не выделенными объектами
        CurNodeGuid = Guid.Parse(node.Name)

        If TreeViewExtColumns.SelectedNode IsNot Nothing Then
            ' Card properties load only when the style button is checked and the selected node is
            ' top-level; otherwise card nodes also go to LoadProperties.
            If (tsbtnStyleForEntryFields.Checked AndAlso (TreeViewExtColumns.SelectedNode.Level = 0)) Then
                LoadCardProperties(CurNodeGuid)
            Else
                LoadProperties(CurNodeGuid)
            End If
        End If
    End Sub

    Private Sub LoadCardProperties(ByVal cardGuid As Guid)
        Dim r As DataRow = dtCardInfo.Rows.Find(cardGuid)
        If r Is Nothing Then
            Return
        End If

        dgvFieldProperties.SuspendLayout()
        For Each row As DataGridViewRow In dgvFieldProperties.Rows
            ' Every grid row must have non-null key, source and style cells, or ToString throws.
            Dim propKey As String = row.Cells(PropertyKey.Name).Value.ToString()
            Dim propertySourceXH As String = row.Cells(PropertySource.Name).Value.ToString()
            Dim propertySourceInStyle As String = row.Cells(PropertyInStyle.Name).Value.ToString()

            ' Shows rows whose source is "X", hiding those marked "H" in style unless PowerMode is
            ' on.
            If propertySourceXH = "X" AndAlso (Not propertySourceInStyle = "H" OrElse AppVars.PowerMode) Then
                row.Visible = True
                Dim cell As DataGridViewCell = row.Cells(PropertyValue.Name)
                If propKey = "CardOrder" Then
                    ' CardOrder is shown one-based: a stored 2 displays as 3, while null or
                    ' Integer.MaxValue displays as empty.
                    If IsDBNull(r(propKey)) OrElse CInt(r(propKey)) = Integer.MaxValue Then
                        cell.Value = ""
                    Else
                        cell.Value = CInt(r(propKey)) + 1
                    End If
                Else
                    cell.Value = r(propKey)
                End If
            Else
                row.Visible = False
            End If
        Next
        dgvFieldProperties.ResumeLayout()
    End Sub

End Class
