Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports BaseControls.UserControls
Imports BaseControls.HelperClasses
Imports BaseControls.UndoManagement
Imports DocListView
Imports System.Runtime.InteropServices
Imports BaseControls.MiscEnums
Imports BaseControls
Imports BaseControls.UserControls.ListDesigner

Partial Public Class ListColumnsAndFieldsForm
    Inherits System.Windows.Forms.Form

#Region "Control Property Helpers"

    Private Sub RefreshMoveToCardDropDown(ByVal dgvCB As DataGridViewComboBoxCell)
        ' First sort the cards so that the user can see the order of cards in cb.
        dtCardInfo.DefaultView.Sort = "CardOrder ASC"
        ' ToTable takes a sorted copy, so the combo box order follows CardOrder. The sort stays on
        ' dtCardInfo.DefaultView for every other reader of that view.
        Dim dtSortedCards As DataTable = dtCardInfo.DefaultView.ToTable

        With dgvCB.Items
            ' The items are rebuilt from scratch on each call, so renamed or removed entries do
            ' not linger.
            .Clear()
            For Each r As DataRow In dtSortedCards.Rows
                Dim myCardName As String = r("CardName").ToString
                .Add(myCardName)
            Next
        End With
    End Sub

    Public Sub RefreshChooseListViewDropDown(ByVal dgvCB As DataGridViewComboBoxCell)
        ' Setting the sort changes TreeData.dtViewInfo.DefaultView for every other reader, not
        ' just this combo box.
        TreeData.dtViewInfo.DefaultView.Sort = "ViewName ASC"
        Dim dtSorted As DataTable = TreeData.dtViewInfo.DefaultView.ToTable

        With dgvCB.Items
            .Clear()
            For Each r As DataRow In dtSorted.Rows
                ' Make sure we don't add the current list
                Dim rowGuid As Guid = CType(r("ViewGUID"), Guid)
                If rowGuid <> myListGuid Then
                    Dim myViewName As String = r("ViewName").ToString
                    .Add(myViewName)
                End If
            Next
        End With
    End Sub

    Public Sub RefreshChooseListDropDown(ByVal dgvCB As DataGridViewComboBoxCell)
        ' Same as for views: the name sort remains on the shared list table's DefaultView.
        TreeData.dtListInfo.DefaultView.Sort = "ListName ASC"
        Dim dtSorted As DataTable = TreeData.dtListInfo.DefaultView.ToTable

        With dgvCB.Items
            .Clear()
            For Each r As DataRow In dtSorted.Rows
                ' Make sure we don't add the current list
                Dim rowGuid As Guid = CType(r("ListGUID"), Guid)
                If rowGuid <> myListGuid Then
                    Dim myListName As String = r("ListName").ToString
                    .Add(myListName)
                End If
            Next
        End With
    End Sub

    Public Sub RefreshChooseCatListDropDown(ByVal dgvCB As DataGridViewComboBoxCell)
        ' The name sort remains on the shared category list table's DefaultView.
        TreeData.dtCatListInfo.DefaultView.Sort = "CatListName ASC"
        Dim dtSorted As DataTable = TreeData.dtCatListInfo.DefaultView.ToTable

        With dgvCB.Items
            .Clear()
            For Each r As DataRow In dtSorted.Rows
                Dim myCatListName As String = r("CatListName").ToString
                .Add(myCatListName)
            Next
        End With
    End Sub

    Private Function GetCardName(ByVal cardGuid As Guid) As String
        ' Rows.Find needs a primary key on the table. A guid with no row gives "<not set>" instead
        ' of an error.
        Dim cardRow As DataRow = dtCardInfo.Rows.Find(cardGuid)
        If cardRow Is Nothing Then
            Return "<not set>"
        Else
            Return cardRow("CardName").ToString
        End If
    End Function

    Private Function GetListName(ByVal listGuid As Guid) As String
        Dim listRow As DataRow = TreeData.dtListInfo.Rows.Find(CType(listGuid, Guid))
        If listRow Is Nothing Then
            Return "<not set>"
        Else
            Return listRow("ListName").ToString
        End If
    End Function

    Private Function GetListName(ByVal listGuidStr As String) As String
        Dim listGuid As Guid
        ' TryParse turns an empty or malformed string into "<not set>". The Parse below cannot
        ' fail once TryParse has succeeded.
        If Not Guid.TryParse(listGuidStr, listGuid) Then
            Return "<not set>"
        End If

        Dim listRow As DataRow = TreeData.dtListInfo.Rows.Find(Guid.Parse(listGuidStr))
        If listRow Is Nothing Then
            Return "<not set>"
        Else
            Return listRow("ListName").ToString
        End If
    End Function

    Private Function GetCatListName(ByVal catlistGuid As Guid) As String
        Dim catlistRow As DataRow = TreeData.dtCatListInfo.Rows.Find(CType(catlistGuid, Guid))
        If catlistRow Is Nothing Then
            Return "<not set>"
        Else
            Return catlistRow("CatListName").ToString
        End If
    End Function

    Private Function GetCatListName(ByVal catlistGuidStr As String) As String
        Dim catlistGuid As Guid
        ' An empty or malformed string returns "<not set>" rather than throwing.
        If Not Guid.TryParse(catlistGuidStr, catlistGuid) Then
            Return "<not set>"
        End If

        Dim catlistRow As DataRow = TreeData.dtCatListInfo.Rows.Find(Guid.Parse(catlistGuidStr))
        If catlistRow Is Nothing Then
            Return "<not set>"
        Else
            Return catlistRow("CatListName").ToString
        End If
    End Function

    ''' <summary>
    ''' Replaces the column guids surrounded by square brackets in the formula with column names
    ''' </summary>
    ''' <param name="machineFormula">A string representing a formula whose columns are represented by guids</param>
    ''' <returns>A string where column guids are replaced by column names</returns>
    ''' <remarks>Guids are surrounded by square brackets so we modify the resolve by Expr to know that if
    ''' it checks for "[some string]" then it should find column guid "some string".  
    ''' </remarks>
    Private Function GetLegibleFormula(ByVal machineFormula As String) As String
        ' Deleted rows are skipped because reading their fields throws. For example, "[<ColGuid>]
        ' * 2" becomes "[Total] * 2" for a column named Total.
        For Each r As DataRow In dtColInfo.Rows
            If r.RowState <> DataRowState.Deleted Then
                machineFormula = machineFormula.Replace(String.Format("[{0}]", r("ColGuid").ToString), String.Format("[{0}]", r("ColName").ToString))
            End If
        Next

        Return machineFormula
    End Function

    ''' <summary>
    ''' Replaces the column names surrounded by square brackets in the formula with column guids
    ''' </summary>
    ''' <param name="legibleFormula">A string representing a formula whose columns are represented by names</param>
    ''' <returns>A string where column names are replaced by column guids</returns>
    ''' <remarks>Guids are surrounded by square brackets so we modify the resolve by Expr to know that if
    ''' it checks for "[some string]" then it should find column guid "some string".  
    ''' </remarks>
    Private Function GetMachineFormula(ByVal legibleFormula As String) As String
        ' String.Replace is exact and case-sensitive, so "[total]" does not match a column named
        ' Total and stays unchanged.
        For Each r As DataRow In dtColInfo.Rows
            If r.RowState <> DataRowState.Deleted Then
                legibleFormula = legibleFormula.Replace(String.Format("[{0}]", r("ColName").ToString), String.Format("[{0}]", r("ColGuid").ToString))
            End If
        Next

        Return legibleFormula
    End Function

    Private Function GetLegibleFieldTypeName(colType As ColTypesEnum) As String
        ' The resource is split on CRLF only, and blank lines are dropped. Each non-comment line
        ' is "EnumName|Text". Keys are trimmed and compared exactly, and the first match wins. A
        ' matching line without a "|" throws.
        Dim legibleColTypeChunks() As String = My.Resources.ListDesignerLegibleColTypes.Split(New String() {ControlChars.CrLf}, StringSplitOptions.RemoveEmptyEntries)

        For Each lct As String In legibleColTypeChunks
            ' Comments start with '
            If Not (Strings.Left(lct, 1) = "'") Then
                Dim lctChunks() As String = lct.Split("|"c)
                If lctChunks(0).Trim = colType.ToString Then
                    Return lctChunks(1).Trim
                End If
            End If
        Next

        ' Returned when no line's key equals the enum name.
        Return "[Not Found]"
    End Function

    Private Function GetPropertyHelp(propertyKey As String) As String
        ' Uses the same "key|text" line format as the field type names, with lines starting with
        ' an apostrophe skipped.
        Dim helpChunks() As String = My.Resources.ListDesignerHelp.Split(New String() {ControlChars.CrLf}, StringSplitOptions.RemoveEmptyEntries)

        For Each helpLine As String In helpChunks
            ' Comment lines start with '
            If Not (Strings.Left(helpLine, 1) = "'") Then
                Dim lineChunks() As String = helpLine.Split("|"c)
                If lineChunks(0).Trim = propertyKey Then
                    Return lineChunks(1).Trim
                End If
            End If
        Next

        ' A missing key yields an empty string, not an error.
        Return String.Empty
    End Function

    ''' <summary>
    ''' Tells whether the property is required to be set for given the fieldtype
    ''' </summary>
    ''' <param name="propKey"></param>
    ''' <param name="colType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsPropertyRequired(propKey As String, colType As ColTypesEnum) As Boolean
        ' The outer key must exist or the dictionary throws. The inner lookup is indexed by the
        ' enum's numeric value, so it needs an entry for every type that can reach here.
        Return TypeMatrixDict(propKey)(CInt(colType))
    End Function

#End Region

    ' We don't want to dispose the datasource in this involved form until necessary
    Private Sub MyBase_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' A form closed after ShowDialog is not disposed by Windows Forms, so disposing here frees
        ' it in both modal and modeless use. The form cannot be shown again afterwards.
        Me.Dispose()
    End Sub

#Region "Creating Color Bullets"

    Private Function CreateColorIcon(ByVal clr As Color) As Image

        ' For a Color structure, Nothing is Color.Empty. It is drawn like white, so an unset color
        ' and white give the same 16x16 icon.
        If clr = Nothing Then
            Dim cb As New Bullets
            With cb
                .Width = 16
                .Height = 16
                .BackColor = Color.White
                .BorderColor = Color.DarkGray
                .Refresh()
            End With
            Return cb.Image
        ElseIf clr = Color.White Then
            Dim cb As New Bullets
            With cb
                .Width = 16
                .Height = 16
                .BackColor = Color.White
                .BorderColor = Color.DarkGray
                .Refresh()
            End With
            Return cb.Image
        Else
            Dim cb As New Bullets
            With cb
                .Width = 16
                .Height = 16
                .BackColor = clr
                .BorderColor = Color.DarkGray
                .Refresh()
            End With
            Return cb.Image
        End If

    End Function

#End Region

#Region "Ui Triggers"

    Private Sub SplitContainerMain_SplitterMoved(sender As Object, e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainerMain.SplitterMoved
        ' Moves focus off the splitter onto the first panel.
        SplitContainerMain.Panel1.Focus()
    End Sub

    Private Sub SplitContainerRight_SplitterMoved(sender As Object, e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainerRight.SplitterMoved
        ' Moves focus off the splitter onto the first panel.
        SplitContainerRight.Panel1.Focus()
    End Sub

#End Region

#Region " Toolstrip Methods "

#Region "Toolstrip1 : Data Column Construction"

    Private Sub ToolStripMenu1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStripMenu1.ItemClicked
        ' Weird behavior where switching between cards and fields quickly results in incorrect selected listview
        ' item.  Call dgvFieldProperties.EndEdit before any quick switching occurs.
        dgvFieldProperties.EndEdit()

        Dim clickedName As String = e.ClickedItem.Name
        ' Items are matched by control name. Any other item does nothing here.
        If clickedName = tsbtnDelDataColumn.Name Then
            DeleteDataColumn()
        ElseIf clickedName = tsbtnHelp1.Name Then
            ' The help button only toggles the help panel's visibility.
            SplitContainerRight.Panel2Collapsed = Not SplitContainerRight.Panel2Collapsed
        End If
    End Sub

#End Region

#Region "Toolstrip2 : ListView Construction"

    Private Sub ToolStripMenu2_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStripMenu2.ItemClicked
        ' Weird behavior where switching between cards and fields quickly results in incorrect selected listview
        ' item.  Call dgvFieldProperties.EndEdit before any quick switching occurs.
        dgvFieldProperties.EndEdit()

        Dim clickedName As String = e.ClickedItem.Name

        If clickedName = tsbtnRemoveListColumn.Name Then
            RemoveListColumn()
        ElseIf clickedName = tsbtnColOrderDown.Name Then
            MoveColumnDown(False)
        ElseIf clickedName = tsbtnColOrderUp.Name Then
            MoveColumnUp(False)
        ElseIf clickedName = tsbtnHelp2.Name Then
            SplitContainerRight.Panel2Collapsed = Not SplitContainerRight.Panel2Collapsed
        End If

    End Sub

#End Region

#Region "Toolstrip3 : Card and Field Construction"

    Private Sub ToolStripMenu3_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStripMenu3.ItemClicked
        ' Weird behavior where switching between cards and fields quickly results in incorrect selected listview
        ' item.  Call dgvFieldProperties.EndEdit before any quick switching occurs.
        dgvFieldProperties.EndEdit()

        Dim clickedName As String = e.ClickedItem.Name

        If clickedName = tsbtnAddCard.Name Then
            AddCard()
        ElseIf clickedName = tsbtnRemove.Name Then
            RemoveCardOrField()
        ElseIf clickedName = tsbtnFieldOrderDown.Name Then
            MoveFieldDown(False)
        ElseIf clickedName = tsbtnFieldOrderUp.Name Then
            MoveFieldUp(False)
        ElseIf clickedName = tsbtnHelp3.Name Then
            SplitContainerRight.Panel2Collapsed = Not SplitContainerRight.Panel2Collapsed
        End If

    End Sub

    ' adds a card -- but if a card is selected then adds a node below that card, or if a field is selected
    ' then adds the card below the selected field's parent
    Private Sub AddCard()
        MyDesignChanged = True

        ' Need to do the following:
        ' 1. Add card node at index of selected node parent + 1
        ' 2. Add card row in dtCardInfo

        ' create a blank datarow to be the card -- also gets guid right away
        Dim cardGuid As Guid = Guid.NewGuid
        Dim selectedNode As TreeNode = TreeViewExtColumns.SelectedNode

        ' Card order at insertion time
        Dim cardOrder As Integer
        ' With no selection the new card goes to index 0. With card 2 selected, or a field under
        ' card 2, it goes to index 3. The row's CardOrder and the node's index are the same value.
        If selectedNode Is Nothing Then
            cardOrder = -1
        ElseIf selectedNode.Level = 0 Then
            cardOrder = selectedNode.Index
        Else
            cardOrder = selectedNode.Parent.Index
        End If

        ' put a new row in the card table and give unique guid
        Dim cardRow As DataRow = dtCardInfo.NewRow
        cardRow("CardGUID") = cardGuid
        cardRow("ViewGUID") = myViewGuid
        cardRow("ListGUID") = myListGuid
        ' The name is unique among the top-level card nodes, e.g. "New Card (1)" when "New Card"
        ' exists.
        cardRow("CardName") = GetDefNodeStrName("New Card", TreeViewExtColumns.Nodes)
        cardRow("CardOrder") = cardOrder + 1
        ' The row is added before the node is inserted, so the tree never shows a card that has no
        ' row.
        dtCardInfo.Rows.Add(cardRow)

        ' Put a new card node in the appropriate spot and move selection
        Dim newCardNode As New TreeNode
        newCardNode.Name = cardGuid.ToString
        newCardNode.Text = cardRow("CardName").ToString
        newCardNode.ImageKey = "Card"
        newCardNode.SelectedImageKey = "Card"
        TreeViewExtColumns.Nodes.Insert(cardOrder + 1, newCardNode)

        SaveFieldAndCardOrderState()

        ' Clearing first makes the selection change take effect before the properties are loaded
        ' explicitly.
        TreeViewExtColumns.SelectedNode = Nothing
        TreeViewExtColumns.SelectedNode = newCardNode
        LoadCardOrFieldProperties(newCardNode)

        SwitchInfoLabels()

    End Sub

    ''' <summary>
    ''' Removes either a card or a field from a card depending on the selection
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RemoveCardOrField()
        MyDesignChanged = True

        Dim targetNode As TreeNode = TreeViewExtColumns.SelectedNode

        ' Determine whether we're removing a card or a field
        If targetNode IsNot Nothing Then
            Dim targetRow As DataRow = Nothing

            If targetNode.Level = 0 Then
                ' Removing a card -- we should also remove all the children fields
                For Each n As TreeNode In targetNode.Nodes
                    ' Guid of the column to be removed
                    Dim myFieldViewGuid As Guid = Guid.Parse(n.Name)

                    targetRow = dtFieldViewInfo.Rows.Find(myFieldViewGuid)
                    ' If child field is added and removed quickly, or an exception was thrown during
                    ' addition of the field (and the row was partially added), a datarow may not exist at this time
                    If targetRow IsNot Nothing Then
                        ' Calling Delete on a row that is already Deleted throws, so deleted rows
                        ' are skipped.
                        If targetRow.RowState <> DataRowState.Deleted Then
                            targetRow.Delete()
                        End If
                    End If
                Next

                Dim cardGuid As Guid = Guid.Parse(targetNode.Name)
                targetRow = dtCardInfo.Rows.Find(cardGuid)

                ' You can possibly delete a card without the rows being added to the datatable if you
                ' somehow delete a card node quickly after being added.
                If targetRow IsNot Nothing Then
                    If targetRow.RowState <> DataRowState.Deleted Then
                        targetRow.Delete()
                    End If
                End If

                TreeViewExtColumns.Nodes.Remove(targetNode)
            Else
                ' Removing a field from a card.

                ' Guid of the column to be removed
                Dim fieldViewGuid As Guid = Guid.Parse(targetNode.Name)

                targetRow = dtFieldViewInfo.Rows.Find(fieldViewGuid)

                If targetRow IsNot Nothing Then
                    If targetRow.RowState <> DataRowState.Deleted Then
                        targetRow.Delete()
                    End If
                End If
                TreeViewExtColumns.Nodes.Remove(targetNode)
            End If

            SaveFieldAndCardOrderState()

            ' Need to reselect the "new" selected node to update UI, which should be the sibling above the
            ' removed one
            targetNode = TreeViewExtColumns.SelectedNode
            ' Clearing the selection first forces a real change. Assigning the node that is
            ' already selected raises no selection events.
            TreeViewExtColumns.SelectedNode = Nothing
            TreeViewExtColumns.SelectedNode = targetNode
            LoadCardOrFieldProperties(targetNode)

            SwitchInfoLabels()

        End If

    End Sub

    Private Sub tsddbtnAddDataColumn_DropDownItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsddbtnAddDataColumn.DropDownItemClicked
        Dim FieldType As ColTypesEnum
        ' There is no Case Else, so an unmatched item leaves FieldType at the enum's zero value.
        Select Case e.ClickedItem.Name
            Case tsmiId.Name
                FieldType = ColTypesEnum.Id
            Case tsmiText.Name
                FieldType = ColTypesEnum.Text
            Case tsmiInt4.Name
                FieldType = ColTypesEnum.Int4
            Case tsmiMoney.Name
                FieldType = ColTypesEnum.Money
            Case tsmiNote.Name
                FieldType = ColTypesEnum.Note
            Case tsmiDateTime.Name
                FieldType = ColTypesEnum.DateTime
            Case tsmiLink.Name
                FieldType = ColTypesEnum.LinkToEntries
            Case tsmiCategory.Name
                FieldType = ColTypesEnum.Category
            Case tsmiImage.Name
                FieldType = ColTypesEnum.Image
            Case tsmiCheckBox.Name
                FieldType = ColTypesEnum.CheckBox
            Case tsmiCalculation.Name
                FieldType = ColTypesEnum.Calculation
            Case tsmiAttachments.Name
                FieldType = ColTypesEnum.Attachments
        End Select

        ' The legible type is the description over the ToolStripMenuItem
        AddDataColumn(FieldType, e.ClickedItem.Text)
    End Sub

    ''' <summary>
    ''' Creates a new column in the data column tab.
    ''' </summary>
    ''' <param name="FieldType">ColTypesEnum representing the type of column to be created</param>
    ''' <remarks></remarks>
    Public Sub AddDataColumn(ByVal FieldType As ColTypesEnum, Optional ByVal legibleColType As String = "")
        ' With no legible type, the enum name is used instead, e.g. "New Text Column".
        If legibleColType = "" Then legibleColType = FieldType.ToString

        MyDesignChanged = True

        ' Create a new unique guid for the new column
        Dim ColumnGuid As Guid = Guid.NewGuid
        Dim drColInfo As DataRow = dtColInfo.NewRow
        drColInfo("ColGuid") = ColumnGuid
        ' Uniqueness is checked only against the texts of the top-level tree nodes. For example,
        ' with "New Text Column" and "New Text Column (1)" present, the name is "New Text Column
        ' (2)".
        drColInfo("ColName") = GetDefNodeStrName("New " & legibleColType & " Column", TreeViewExtColumns.Nodes)
        drColInfo("ColListGuid") = myListGuid
        drColInfo("ColType") = CInt(FieldType)

        Select Case FieldType
            Case ColTypesEnum.Id
                drColInfo("ColIdSeed") = 1
                drColInfo("ColIdIncrement") = 1
                drColInfo("ColIdLastVal") = -1
            Case ColTypesEnum.LinkToEntries
                ' Default linked entry relation -- will update when a Dependents view is shown
                ' to update links to Dependent types in a relationship
                drColInfo("ColLinkRelation") = 0

        End Select

        dtColInfo.Rows.Add(drColInfo)

        ' Now update the TreeUi
        Dim FieldNode As TreeNode = New TreeNode
        FieldNode.Name = ColumnGuid.ToString
        FieldNode.Text = drColInfo("ColName").ToString
        FieldNode.ImageKey = FieldType.ToString
        FieldNode.SelectedImageKey = FieldType.ToString

        If FieldType = ColTypesEnum.LinkedList Then
            FieldNode.ForeColor = Color.SteelBlue
            FieldNode.NodeFont = New Font(TreeViewExtColumns.Font, FontStyle.Italic)
        End If

        ' Data columns are a flat list, so the node is always appended at the end.
        TreeViewExtColumns.Nodes.Add(FieldNode)
        TreeViewExtColumns.SelectedNode = FieldNode

        SwitchInfoLabels()
    End Sub

    ''' <summary>
    ''' Deletes the currently selected data column
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DeleteDataColumn()
        ' See if there is a selected listviewitem.
        Dim selectedNode As TreeNode = TreeViewExtColumns.SelectedNode
        If selectedNode Is Nothing Then Exit Sub

        MyDesignChanged = True

        ' Guid of the column to be removed
        Dim ColumnGuid As Guid = Guid.Parse(TreeViewExtColumns.SelectedNode.Name)

        ' Every column node must have a row in dtColInfo under its guid, because Delete is called
        ' on the result of Find.
        Dim DataColumnRow As DataRow = dtColInfo.Rows.Find(ColumnGuid)
        TreeViewExtColumns.Nodes.Remove(selectedNode)

        ' Delete the column
        DataColumnRow.Delete()

        SwitchInfoLabels()
    End Sub

    ''' <summary>
    ''' Finds a name that is equal to defname or defname (n) where n is an integer, to make sure there
    ''' are no duplicate names between treenodes
    ''' </summary>
    ''' <param name="defname">Name of the default node</param>
    '''<param name="nn">Collection of treenodes</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function GetDefNodeStrName(ByVal defname As String, ByVal nn As TreeNodeCollection) As String
        ' The comparison is exact and case-sensitive, and it looks only at the nodes in nn, not at
        ' their children. The GoTo skips setting found, so the next number is tried. The loop ends
        ' because nn is finite.
        Dim newstr As String = defname & " ({0})"
        Dim newname As String
        Dim i As Integer = -1
        Dim found As Boolean
        Do
            i = i + 1
            If i = 0 Then
                newname = defname
            Else
                newname = String.Format(newstr, i)
            End If
            For Each node As TreeNode In nn
                If node.Text = newname Then GoTo foundlabel
            Next node
            found = True
foundlabel:
        Loop Until found
        Return newname
    End Function

#End Region

#Region "Toolstrip1/2/3  (CardsView/ListView/AppView) : Column adding"

    ''' <summary>
    ''' Creates a new column in the ListView.
    ''' </summary>
    ''' <param name="sender">tsddbtnAddListColumn</param>
    ''' <param name="e">the index of the column to be added</param>
    ''' <remarks></remarks>
    Private Sub tsddbtnAddListColumn_DropDownItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles tsddbtnAddListColumn.DropDownItemClicked
        MyDesignChanged = True

        ' Create a new column info row no matter what its intention  is
        Dim ColGuid As Guid = Guid.Parse(e.ClickedItem.Name)
        ' The "(No available columns)" placeholder is named with Guid.Empty, so clicking it adds
        ' nothing.
        If ColGuid = Guid.Empty Then Exit Sub

        ' Check to see if a ColViewInfo is not yet made for this column
        Dim ColViewInfoRow As DataRow = dtColViewInfo.Rows.Find(ColGuid)

        ' If there is no column view info row for this column then make one
        If ColViewInfoRow Is Nothing Then
            ColViewInfoRow = dtColViewInfo.NewRow
            ColViewInfoRow("ColGuid") = ColGuid
            ColViewInfoRow("ViewGuid") = myViewGuid
            ColViewInfoRow("ListGuid") = myListGuid

            ' Store the width as the column width for the listview
            Dim myType As ColTypesEnum = CType(e.ClickedItem.Tag, ColTypesEnum)
            If myType = ColTypesEnum.CheckBox Then
                ColViewInfoRow("ColViewWidth") = 50
            Else
                ColViewInfoRow("ColViewWidth") = 100
            End If

            dtColViewInfo.Rows.Add(ColViewInfoRow)
        End If

        ' Create a new item for the listview.
        Dim targetNode As TreeNode = TreeViewExtColumns.SelectedNode

        ' Compute the column order of the new column.  This is one after the selected node if one is selected; if not selected, it is the end of the list.
        Dim colOrder As Integer
        ' No selection gives Count - 1, so the insert below lands at the end. For example, 3 nodes
        ' and none selected inserts at index 3, while node 1 selected inserts at index 2.
        If targetNode Is Nothing Then
            colOrder = TreeViewExtColumns.Nodes.Count - 1
        Else
            colOrder = targetNode.Index
        End If

        Dim ColNode As New TreeNode
        With ColNode
            .Name = ColGuid.ToString
            .Text = e.ClickedItem.Text
            .ImageKey = e.ClickedItem.Tag.ToString
            .SelectedImageKey = e.ClickedItem.Tag.ToString

            If CType(e.ClickedItem.Tag, ColTypesEnum) = ColTypesEnum.LinkedList Then
                .ForeColor = Color.SteelBlue
                .NodeFont = New Font(TreeViewExtColumns.Font, FontStyle.Italic)
            End If
        End With
        TreeViewExtColumns.Nodes.Insert(colOrder + 1, ColNode)

        ' The order is read back from the node after insertion, so row and tree agree before the
        ' order state is saved.
        ColViewInfoRow("ColViewOrder") = ColNode.Index
        ColViewInfoRow("ColViewVisibleYN") = True

        ' Reorder rows as needed
        SaveColumnOrderState()

        ' Make sure the change appears in the UI
        TreeViewExtColumns.SelectedNode = Nothing
        TreeViewExtColumns.SelectedNode = ColNode
        LoadCardOrFieldProperties(ColNode)

        SwitchInfoLabels()

    End Sub

    ''' <summary>
    ''' Deletes the selected column from the listview
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RemoveListColumn()
        ' See if there is a selected listviewitem.
        Dim selectedNode As TreeNode = TreeViewExtColumns.SelectedNode
        If selectedNode Is Nothing Then Exit Sub

        MyDesignChanged = True

        ' Guid of the column to be removed
        Dim ColumnGuid As Guid = Guid.Parse(TreeViewExtColumns.SelectedNode.Name)

        ' Remove it
        Dim ColViewInfoRow As DataRow = dtColViewInfo.Rows.Find(ColumnGuid)
        TreeViewExtColumns.Nodes.Remove(selectedNode)
        ColViewInfoRow.Delete()

        ' Now reorder rows as needed
        SaveColumnOrderState()

        ' Make sure a new node is selected
        selectedNode = TreeViewExtColumns.SelectedNode
        TreeViewExtColumns.SelectedNode = Nothing
        TreeViewExtColumns.SelectedNode = selectedNode
        LoadCardOrFieldProperties(selectedNode)

        SwitchInfoLabels()

    End Sub

#End Region

#Region "Tools1/2/3 : Field adding"

    ''' <summary>
    ''' Adds a field to the current card. If the card view is empty the first card is added
    ''' automatically. If a field is selected then the new field is added as the sibling below.
    ''' If a card is selected then the new field is added as the card's child.
    ''' </summary>
    ''' <param name="sender">tsddbtnAddFieldDropDown</param>
    ''' <param name="e">The ToolStrip clicked, with details for how to create the field in Tag</param>
    ''' <remarks> 
    ''' </remarks>
    Private Sub tsddbtnAddField_DropDownItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles tsddbtnAddField.DropDownItemClicked
        MyDesignChanged = True

        ' Deduce the guid of the column whose workspace we're creating a field for
        Dim ColGuid As Guid = Guid.Parse(e.ClickedItem.Name)
        ' A Guid.Empty name means no real column was clicked, so nothing is added.
        If ColGuid = Guid.Empty Then Exit Sub

        ' Things we are going to need in both scenarios:
        ' The selected node if there is one
        ' The selected node's index amongst its siblings if there is one
        ' The filled in fieldType
        ' Whether to flow the fieldwidth

        ' See if there is a selected list view or card node
        If TreeViewExtColumns.Nodes.Count = 0 Then
            ' If no card is present yet then add one.
            AddCard()
        End If

        ' dtFieldViewInfo is looked up by the column guid, so each column has at most one field
        ' row. Adding a column that already has one reuses that row, keeps its sizes, and moves it
        ' to the new card and position.
        Dim FieldViewInfoRow As DataRow = dtFieldViewInfo.Rows.Find(ColGuid)

        If FieldViewInfoRow Is Nothing Then
            ' Scenario 1: Col node doesn't exist in list view
            ' Create new FieldViewInfo row
            FieldViewInfoRow = dtFieldViewInfo.NewRow

            ' Assign guid, listviewguid, and ..
            FieldViewInfoRow("ColGuid") = ColGuid
            FieldViewInfoRow("ViewGuid") = myViewGuid
            FieldViewInfoRow("ListGuid") = myListGuid
            FieldViewInfoRow("FieldViewFlowBreakYN") = True

            ' .. find out the type the fieldtype ..
            Dim myType As ColTypesEnum = CType(e.ClickedItem.Tag, ColTypesEnum)
            ' In every branch exactly one of the fixed and percentage values for each dimension is
            ' non-zero.
            Select Case myType
                Case ColTypesEnum.Note, ColTypesEnum.Attachments, ColTypesEnum.LinkedList
                    ' For long tabular lists (note, attachment, linkedlist), store field width as the using the height property for % span and the width for the height
                    FieldViewInfoRow("FieldViewWidth") = 0 ' # times 100
                    FieldViewInfoRow("FieldViewWidthPer") = 100 ' Percentage
                    FieldViewInfoRow("FieldViewHeight") = 200 ' # times 100
                    FieldViewInfoRow("FieldViewHeightPer") = 0 ' Percentage
                Case ColTypesEnum.CheckBox
                    ' For checklists, set height to 50 and width to 200
                    FieldViewInfoRow("FieldViewWidth") = 200 ' # times 100
                    FieldViewInfoRow("FieldViewWidthPer") = 0 ' Percentage
                    FieldViewInfoRow("FieldViewHeight") = 50 ' # times 100
                    FieldViewInfoRow("FieldViewHeightPer") = 0 ' Percentage
                Case Else
                    ' For all others, store the width as the full row and the height as a single line
                    FieldViewInfoRow("FieldViewWidth") = 0 ' # times 100
                    FieldViewInfoRow("FieldViewWidthPer") = 100 ' Percentage
                    FieldViewInfoRow("FieldViewHeight") = 50 ' # times 100
                    FieldViewInfoRow("FieldViewHeightPer") = 0 ' Percentage

            End Select

            dtFieldViewInfo.Rows.Add(FieldViewInfoRow)
        End If

        ' Create a new node for the card view
        Dim selectedNode As TreeNode = TreeViewExtColumns.SelectedNode

        ' Create node and select it
        Dim newNode As New TreeNode

        ' When no node is selected, the last card is used so that newNode always gets a parent
        ' card. AddCard above ensures at least one card exists.
        If selectedNode Is Nothing Then
            selectedNode = TreeViewExtColumns.Nodes(TreeViewExtColumns.Nodes.Count - 1)
        End If
        If selectedNode IsNot Nothing Then
            ' There must be an active selection, so add below and select
            Dim selectedNodeIndex As Integer = selectedNode.Index

            With newNode
                .Name = ColGuid.ToString
                .Text = e.ClickedItem.Text
                .ImageKey = e.ClickedItem.Tag.ToString
                .SelectedImageKey = e.ClickedItem.Tag.ToString
                If CType(e.ClickedItem.Tag, ColTypesEnum) = ColTypesEnum.LinkedList Then
                    .ForeColor = Color.SteelBlue
                    .NodeFont = New Font(TreeViewExtColumns.Font, FontStyle.Italic)
                End If
            End With

            ' A selected card gets the field as its last child. A selected field gets the new one
            ' right after it in the same card, e.g. field at index 2 makes the new field index 3.
            If selectedNode.Level = 0 Then
                selectedNode.Nodes.Add(newNode)

            Else
                selectedNode.Parent.Nodes.Insert(selectedNodeIndex + 1, newNode)
            End If

        End If

        ' The card node's Name must be the card guid string for this parse to succeed.
        FieldViewInfoRow("FieldViewOnCardGuid") = Guid.Parse(newNode.Parent.Name)
        FieldViewInfoRow("FieldViewOrder") = newNode.Index
        ' A field re-added from a hidden state becomes visible again.
        FieldViewInfoRow("FieldViewVisibleYN") = True


        SaveFieldAndCardOrderState()

        TreeViewExtColumns.SelectedNode = Nothing
        TreeViewExtColumns.SelectedNode = newNode
        LoadCardOrFieldProperties(newNode)

        SwitchInfoLabels()
    End Sub

#End Region

#Region "Adding and Removing Items from Tool Strips"

    Private Sub tsddbtnAddListColumn_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs) Handles tsddbtnAddListColumn.DropDownOpening
        With tsddbtnAddListColumn
            ' The list is rebuilt on every opening, so it reflects columns added or shown since
            ' the last time.
            .DropDownItems.Clear()

            ' Set the sort to be alphabetical
            dvColInfoColumns.Sort = "ColName ASC"

            ' Step through the lookups in the table
            For Each drv As DataRowView In dvColInfoColumns
                Dim ColType As ColTypesEnum = CType(drv("ColType"), ColTypesEnum)

                ' Make sure we don't add attachments and linked list data tables (incompatible types).
                If {ColTypesEnum.Attachments, ColTypesEnum.LinkedList}.Contains(ColType) Then Continue For

                Dim dr As DataRow = dtColViewInfo.Rows.Find(drv("ColGuid"))
                ' List view does not exist or is marked as deleted
                If (dr Is Nothing OrElse dr.RowState = DataRowState.Deleted OrElse IsDBNull(dr("ColViewVisibleYN")) OrElse Not CType(dr("ColViewVisibleYN"), Boolean)) Then
                    Dim tsddb As New ToolStripMenuItem

                    With tsddb
                        .Name = drv("ColGuid").ToString
                        .Text = drv("ColName").ToString
                        .Image = MyTreeImgList.Images(ColType.ToString)
                        .ImageScaling = ToolStripItemImageScaling.None
                        ' The enum is kept in Tag, and the click handler casts it back and uses
                        ' its name as the image key.
                        .Tag = ColType
                    End With
                    .DropDownItems.Add(tsddb)
                End If
            Next

            ' Put in an "empty" button that just indicates there are no columns to add 
            If .DropDownItems.Count = 0 Then
                Dim newTsbtn As New Windows.Forms.ToolStripMenuItem
                With newTsbtn
                    .Name = Guid.Empty.ToString
                    .Text = "(No available columns)"
                End With
                .DropDownItems.Add(newTsbtn)
            End If

        End With

    End Sub

#End Region

#End Region

End Class
