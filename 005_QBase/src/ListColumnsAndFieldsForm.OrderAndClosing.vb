' Builds the add-field drop-down, moves nodes in the columns tree, and writes each node's new
' position back into the column, field-view and card tables. Each move raises NodeSelectEventLock,
' changes the tree, copies node indexes into the DataRows, then reselects the node before clearing
' the lock. Both order-saving routines set MyDesignChanged. On closing, that flag decides whether
' the user is asked to save. Saving pushes the four table helpers and then applies schema changes,
' and a failure keeps the form open.
Imports BizSqlHelpers

Partial Public Class ListColumnsAndFieldsForm
    Inherits System.Windows.Forms.Form

#Region "Menu items functionality etc"
    ''' <summary>
    ''' The list is rebuilt on every opening. It holds each column, sorted by name, that has no
    ''' field-view row, or whose row is deleted or whose FieldViewVisibleYN is null or False.
    ''' </summary>
    Private Sub tsddbtnAddField_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsddbtnAddField.DropDownOpening
        With tsddbtnAddField
            .DropDownItems.Clear()

            dvColInfoColumns.Sort = "ColName ASC"

            For Each drv As DataRowView In dvColInfoColumns
                ' Rows.Find looks up the table's primary key. A column with no field-view row gets
                ' Nothing and counts as available.
                Dim drFieldViewInfo As DataRow = dtFieldViewInfo.Rows.Find(drv("ColGuid"))
                With drFieldViewInfo
                    ' OrElse order matters here. The Nothing test guards the later reads, and a
                    ' deleted row is let through before its FieldViewVisibleYN value is read.
                    If drFieldViewInfo Is Nothing OrElse _
                    drFieldViewInfo.RowState = DataRowState.Deleted OrElse _
                    IsDBNull(drFieldViewInfo("FieldViewVisibleYN")) OrElse _
                    Not CBool(drFieldViewInfo("FieldViewVisibleYN")) Then

                        Dim colType As ColTypesEnum = CInt(drv("ColType"))
                        Dim tsmi As New ToolStripMenuItem
                        With tsmi
                            ' Each item carries the column GUID in Name and the ColTypesEnum value
                            ' in Tag. Its icon is keyed by the enum member's name in
                            ' MyTreeImgList.
                            .Name = drv("ColGuid").ToString
                            .Text = drv("ColName").ToString
                            .Image = MyTreeImgList.Images.Item(colType.ToString)
                            .ImageScaling = ToolStripItemImageScaling.None
                            .Tag = colType
                            tsddbtnAddField.DropDownItems.Add(tsmi)
                        End With
                    End If
                End With
            Next

            ' When every column is already a visible field, a single placeholder named with
            ' Guid.Empty is shown instead of an empty list.
            If .DropDownItems.Count = 0 Then
                Dim tsmi As New ToolStripMenuItem
                With tsmi
                    .Name = Guid.Empty.ToString
                    .Text = "(No available fields)"
                    tsddbtnAddField.DropDownItems.Add(tsmi)
                End With
            End If

        End With
    End Sub

    ''' <summary>
    ''' Moves the selected top-level node one place earlier. At index 0 nothing moves, but the order
    ''' is still saved and the node reselected.
    ''' </summary>
    Public Sub MoveColumnUp(Optional ByVal persist As Boolean = False)
        Dim tn As TreeNode = TreeViewExtColumns.SelectedNode
        If tn Is Nothing Then Return

        ' Stays True through the remove, reinsert and reselect steps and is reset only at the end.
        NodeSelectEventLock = True

        Dim tnIx As Integer = tn.Index
        If tnIx > 0 Then
            tn.Remove()
            ' Example: a node at index 2 is removed and reinserted at index 1, so the nodes it
            ' passes over shift down by one.
            TreeViewExtColumns.Nodes.Insert(tnIx - 1, tn)
        End If

        SaveColumnOrderState()

        TreeViewExtColumns.SelectedNode = Nothing ' need to force an NodeSelect event
        TreeViewExtColumns.SelectedNode = tn

        NodeSelectEventLock = False

    End Sub

    Public Sub MoveColumnDown(Optional ByVal persist As Boolean = False)
        Dim tn As TreeNode = TreeViewExtColumns.SelectedNode
        If tn Is Nothing Then Return

        NodeSelectEventLock = True

        Dim tnIx As Integer = tn.Index
        ' The last node sits at Count - 1, so it cannot move further down.
        If tnIx < TreeViewExtColumns.Nodes.Count - 1 Then
            tn.Remove()
            TreeViewExtColumns.Nodes.Insert(tnIx + 1, tn)
        End If

        SaveColumnOrderState()

        TreeViewExtColumns.SelectedNode = Nothing ' need to force an NodeSelect event
        TreeViewExtColumns.SelectedNode = tn

        NodeSelectEventLock = False
    End Sub

    ''' <summary>
    ''' Copies each non-deleted column row's tree index into ColViewOrder. The node is found by
    ''' ColGuid as its key, searching the whole tree. A row must match exactly one node; otherwise
    ''' it is left unchanged, and a message appears only in power mode.
    ''' </summary>
    Private Sub SaveColumnOrderState()
        MyDesignChanged = True
        For Each dr As DataRow In dtColViewInfo.Rows
            If dr.RowState <> DataRowState.Deleted Then
                Dim nodeArr() As TreeNode = TreeViewExtColumns.Nodes.Find(dr("ColGuid").ToString, True)
                If nodeArr.Length = 1 Then
                    dr("ColViewOrder") = nodeArr(0).Index
                Else
                    If AppVars.PowerMode Then MsgBox("Treeview inconsistent with database entries.")
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' A level-0 card node moves among the cards. A field moves within its card, or, when it is
    ''' first in its card, it becomes the last child of the previous card. Example: the first field
    ''' of card 2 moves to the end of card 1. Nothing moves for the first field of the first card.
    ''' </summary>
    Public Sub MoveFieldUp(Optional ByVal persist As Boolean = False)
        Dim tn As TreeNode = TreeViewExtColumns.SelectedNode
        If tn Is Nothing Then Return

        NodeSelectEventLock = True

        Dim ptn As TreeNode = Nothing
        Dim tnIx As Integer = tn.Index

        If tn.Level = 0 Then
            If tnIx > 0 Then
                tn.Remove()
                TreeViewExtColumns.Nodes.Insert(tnIx - 1, tn)
            End If
        Else
            ptn = tn.Parent
            If tnIx > 0 Then
                tn.Remove()
                ptn.Nodes.Insert(tnIx - 1, tn)
            Else
                If ptn.Index > 0 Then
                    tn.Remove()
                    ' Add places the node after the previous card's existing fields.
                    TreeViewExtColumns.Nodes(ptn.Index - 1).Nodes.Add(tn)
                End If
            End If
        End If

        SaveFieldAndCardOrderState()

        TreeViewExtColumns.SelectedNode = Nothing ' need to force an NodeSelect event
        TreeViewExtColumns.SelectedNode = tn

        NodeSelectEventLock = False
    End Sub

    Public Sub MoveFieldDown(Optional ByVal persist As Boolean = False)
        Dim tn As TreeNode = TreeViewExtColumns.SelectedNode
        If tn Is Nothing Then Return

        NodeSelectEventLock = True

        Dim ptn As TreeNode = Nothing
        Dim tnIx As Integer = tn.Index

        If tn.Level = 0 Then
            If tnIx < TreeViewExtColumns.Nodes.Count - 1 Then
                tn.Remove()
                TreeViewExtColumns.Nodes.Insert(tnIx + 1, tn)
            End If
        Else
            ptn = tn.Parent
            If tnIx < ptn.Nodes.Count - 1 Then
                tn.Remove()
                ptn.Nodes.Insert(tnIx + 1, tn)
            Else
                ' A field that is already last in its card moves into the next card as that card's
                ' first child, unless its card is the last one.
                If ptn.Index < TreeViewExtColumns.Nodes.Count - 1 Then
                    tn.Remove()
                    TreeViewExtColumns.Nodes(ptn.Index + 1).Nodes.Insert(0, tn)
                End If
            End If
        End If

        SaveFieldAndCardOrderState()

        TreeViewExtColumns.SelectedNode = Nothing ' need to force an NodeSelect event
        TreeViewExtColumns.SelectedNode = tn

        NodeSelectEventLock = False
    End Sub

    ''' <summary>
    ''' Card rows are matched only among top-level nodes, while fields are searched through the
    ''' whole tree. Each field stores its index within its card, and the card is taken from the
    ''' parent node's Name parsed as a GUID.
    ''' </summary>
    Private Sub SaveFieldAndCardOrderState()
        MyDesignChanged = True
        For Each dr As DataRow In dtCardInfo.Rows
            If dr.RowState <> DataRowState.Deleted Then
                Dim nodeArr() As TreeNode = TreeViewExtColumns.Nodes.Find(dr("CardGUID").ToString, False)
                If nodeArr.Length = 1 Then
                    dr("CardOrder") = nodeArr(0).Index
                Else
                    If AppVars.PowerMode Then MsgBox("Treeview inconsistent with database entries.")
                End If
            End If
        Next
        For Each dr As DataRow In dtFieldViewInfo.Rows
            If dr.RowState <> DataRowState.Deleted Then
                Dim nodeArr() As TreeNode = TreeViewExtColumns.Nodes.Find(dr("ColGuid").ToString, True)
                If nodeArr.Length = 1 Then
                    dr("FieldViewOrder") = nodeArr(0).Index
                    dr("FieldViewOnCardGuid") = Guid.Parse(nodeArr(0).Parent.Name)
                Else
                    If AppVars.PowerMode Then MsgBox("Treeview inconsistent with database entries.")
                End If
            End If
        Next
    End Sub
#End Region

#Region "Form closing"

    ''' <summary>
    ''' EndEdit runs first so that a grid value still being edited is committed before the changes
    ''' are saved.
    ''' </summary>
    Private Sub ListColumnsAndFieldsForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        dgvFieldProperties.EndEdit()

        If MyDesignChanged Then
            ' A close that is not already OK asks about saving when there are changes, and
            ' answering Yes turns the result into OK.
            If Me.DialogResult <> Windows.Forms.DialogResult.OK AndAlso
                MsgBox("Do you want to save changes?", MsgBoxStyle.YesNo,
                           My.Application.Info.Title) = MsgBoxResult.Yes Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If

            If Me.DialogResult = Windows.Forms.DialogResult.OK Then
                ' The four table helpers are updated first. Only then are the schema changes
                ' applied, against dtColInfoOriginal.
                thColInfo.Update()
                thColViewInfo.Update()
                thFieldViewInfo.Update()
                thCardInfo.Update()

                Using slh As New ListSchemaHelper(myConnStr, myListGuid)
                    If Not slh.ImplementSchemaChanges(dtColInfoOriginal) Then
                        MsgBox("Could not save changes to database. Please try again.",
                               MsgBoxStyle.Critical, My.Application.Info.Title)

                        ' If the schema step fails, cancelling the close keeps the form open so
                        ' the user can try again.
                        e.Cancel = True
                        Exit Sub
                    End If
                End Using
            End If
        Else
            ' With no design changes, the result is Cancel however the form was closed.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

#End Region

    ''' <summary>
    ''' When the tree is empty, the prompt labels are brought to the front and the help text is
    ''' cleared. Otherwise the labels are sent behind the other controls.
    ''' </summary>
    Private Sub SwitchInfoLabels()
        If TreeViewExtColumns.Nodes.Count = 0 Then
            LabelPrompt1.BringToFront()
            LabelPrompt2.BringToFront()
            LabelHelp.Text = ""
        Else
            LabelPrompt1.SendToBack()
            LabelPrompt2.SendToBack()
        End If
    End Sub

    ''' <summary>
    ''' These flags stay set until CellEndEdit clears them.
    ''' </summary>
    Private Sub MyDGVFieldProperties_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgvFieldProperties.CellBeginEdit
        cellInEdit = True
        AppVars.AppInEditMode = True
    End Sub

    Private Sub MyDGVFieldProperties_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvFieldProperties.CellEndEdit
        dgvFieldProperties(e.ColumnIndex, e.RowIndex).ErrorText = ""
        CommonFunctionsHelper.ComboCellStoreItemValue(dgvFieldProperties(e.ColumnIndex, e.RowIndex))
        ' The property key is read from the row's PropertyKey cell. The FieldViewOnCardGuid row is
        ' stored in the combo cell but is not passed to SavePropertyCellChange.
        If GetPropertyKeyOfPropertyRow(e.RowIndex) <> "FieldViewOnCardGuid" Then SavePropertyCellChange(dgvFieldProperties(e.ColumnIndex, e.RowIndex))

        ' The editing-control references are dropped once editing ends.
        dgvCbOnCardEditingControl = Nothing
        dgvTbFieldNameEditingControl = Nothing
        cellInEdit = False
        AppVars.AppInEditMode = False
    End Sub
    Private Function GetPropertyKeyOfPropertyRow(ByVal propRowIx As Integer) As String
        Return dgvFieldProperties.Rows(propRowIx).Cells(PropertyKey.Name).Value.ToString
    End Function

End Class
