''' <summary>
''' Shows the items of one category list in a DataGridView and writes user edits back to the
''' dtCategoriesAndChecklists table held by MyCatsData. Feed stores the list guid, applies the
''' list's type and style from TreeData.dtCatListInfo, loads the table, fills the grid sorted by
''' CatItemOrder and renumbers the orders. Edits to names, colors, icons, position, insertion and
''' deletion go through SaveRowChange, which copies one grid row into the table and can persist it
''' at once. The grid row index is treated as the item order, so UpdateOrderAll rewrites
''' CatItemOrder after any change that shifts rows. The cellEdited flag links CellBeginEdit,
''' CellValidating and CellEndEdit so that only user edits are checked for duplicate names and
''' saved. Feed must run before the other public methods, because they rely on MyCatListInfoRow and
''' MyCatsData.
''' </summary>
Public Class CategoriesControl

    ''' <summary>
    ''' Stored as a Byte in the CatListStyle column of the list's info row; SwitchCatListStyle turns
    ''' each value into the visibility of the CatItemColorImg and CatItemImg columns.
    ''' </summary>
    Public Enum CatListStyleEnum
        None            '0  list is invisible
        Colors          '1  list only shows colors
        Icons           '2  list only shows icons
        ColorsAndIcons  '3  list shows both icons and colors
    End Enum

    ''' <summary>
    ''' Stored as a Byte in the CatListType column; Checklist shows the CatItemIsDef column and
    ''' Radio hides it.
    ''' </summary>
    Public Enum CatListTypeEnum
        Radio       '0
        Checklist   '1
    End Enum

    ''' <summary>
    ''' Holds dtCategoriesAndChecklists, the table the grid is filled from and that SaveRowChange
    ''' and DeleteCat write to; Feed re-initializes it on every call.
    ''' </summary>
    Public MyCatsData As New CatsData
    ''' <summary>
    ''' Set by Feed and written as CatListGUID into rows that SaveRowChange creates for new items.
    ''' </summary>
    Public MyCatListGuid As Guid
    ''' <summary>
    ''' Row of TreeData.dtCatListInfo for the current list, found by guid in SetUpCatListProperties;
    ''' the Switch methods store the type and style into it.
    ''' </summary>
    Public MyCatListInfoRow As DataRow

    ''' <summary>
    ''' Set in CellBeginEdit and cleared in CellEndEdit or DeleteCat; values changed in code (icon,
    ''' color, order) do not set it.
    ''' </summary>
    Dim cellEdited As Boolean   'to ensure validation of cell value only of the edited cells

    ''' <summary>
    ''' Styles the grid and a one-pixel outline, then applies the stored power mode; columns are
    ''' made unsortable by header clicks, so only the Sort calls in code reorder rows.
    ''' </summary>
    Private Sub CategoriesControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = My.Settings.ThemeOutlineColor
        Me.Padding = New Padding(1)

        'adjust main properties
        With MyDGV
            .ColumnHeadersVisible = False
            .CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
            .AutoGenerateColumns = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .Enabled = True
            .RowHeadersVisible = False
            ' RowTemplate only affects rows created after this, not rows already in the grid.
            .RowTemplate.Height = .Font.Height * 2
            .RowTemplate.DefaultCellStyle.SelectionBackColor = My.Settings.ThemeWndInactiveColor
        End With

        'set display style and edit mode
        Me.SetPowerMode(My.Settings.AppPowerMode)

        'disable sorting by user
        For Each dgvC As DataGridViewColumn In MyDGV.Columns
            dgvC.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

    End Sub

    ''' <summary>
    ''' Hides or shows the columns that hold the raw guid, order, color and icon key values; the
    ''' cells keep their data either way, so formatting and saving still work while they are hidden.
    ''' </summary>
    Public Sub SetPowerMode(ByVal OnOff As Boolean)
        'true - power mode ON = show internal data columns
        CatItemGUID.Visible = OnOff
        CatListGUID.Visible = OnOff
        CatItemOrder.Visible = OnOff
        CatItemColor.Visible = OnOff
        CatItemImgKey.Visible = OnOff
    End Sub

    ''' <summary>
    ''' Order matters: the guid must be stored before SetUpCatListProperties looks it up, and the
    ''' table must be filled before PopulateDGV copies it.
    ''' </summary>
    Public Sub Feed(ByVal catListGuid As Guid)
        'store the guid of feeded category list
        Me.MyCatListGuid = catListGuid

        'set up the properties (current display mode) of the catlist being feeded
        Me.SetUpCatListProperties()

        'Initialize and feed the category data
        Me.MyCatsData.Initialize(DbManager.DbConnStr) ' create instance of data class
        Me.MyCatsData.FeedCategoriesAndChecklists(catListGuid) 'fill in the data

        'Populate the DataGridView
        Me.PopulateDGV()

        'Update the DGV_Order field
        Me.UpdateOrderAll()

    End Sub

    Private Sub SetUpCatListProperties()

        ' Find searches by the table's primary key, so the list's guid is expected to be a row of
        ' dtCatListInfo.
        Me.MyCatListInfoRow = TreeData.dtCatListInfo.Rows.Find(Me.MyCatListGuid)

        'set the list properties to current catlist setings
        If IsDBNull(MyCatListInfoRow("CatListType")) Then MyCatListInfoRow("CatListType") = CByte(0)  ' set to RADIO by default
        If IsDBNull(MyCatListInfoRow("CatListStyle")) Then MyCatListInfoRow("CatListStyle") = CByte(3) ' set to COLORS and ICONS by default

        ' Each Switch call also writes the value back and calls TreeData.UpdateMasterData, so
        ' loading a list re-saves its type and style.
        SwitchCatListType(CType(MyCatListInfoRow("CatListType"), CatListTypeEnum))
        SwitchCatListStyle(CType(MyCatListInfoRow("CatListStyle"), CatListStyleEnum))

    End Sub

    ''' <summary>
    ''' Only non-DBNull table values are copied, so empty fields leave the cell Nothing; the
    ''' formatting code checks for both Nothing and DBNull.
    ''' </summary>
    Private Sub PopulateDGV()

        Dim iRow As Integer

        MyDGV.SuspendLayout()
        MyDGV.Rows.Clear()

        For Each dtRow As DataRow In Me.MyCatsData.dtCategoriesAndChecklists.Rows

            ' Rows.Add returns the new row's index, used to address the remaining cells of that
            ' row.
            iRow = MyDGV.Rows.Add(dtRow("CatItemGUID"), dtRow("CatListGUID"))

            If Not IsDBNull(dtRow("CatItemOrder")) Then Me.MyDGV(Me.CatItemOrder.Index, iRow).Value = dtRow("CatItemOrder")
            If Not IsDBNull(dtRow("CatItemColor")) Then Me.MyDGV(Me.CatItemColor.Index, iRow).Value = dtRow("CatItemColor")
            If Not IsDBNull(dtRow("CatItemImgKey")) Then Me.MyDGV(Me.CatItemImgKey.Index, iRow).Value = dtRow("CatItemImgKey")

            If Not IsDBNull(dtRow("CatItemName")) Then Me.MyDGV(Me.CatItemName.Index, iRow).Value = dtRow("CatItemName")
            If Not IsDBNull(dtRow("CatItemIsDefault")) Then Me.MyDGV(Me.CatItemIsDef.Index, iRow).Value = dtRow("CatItemIsDefault")
        Next

        'Sort the DGV using CatItemOrder as the key
        MyDGV.Sort(CatItemOrder, System.ComponentModel.ListSortDirection.Ascending)

        MyDGV.ResumeLayout()

        ' With nothing selected, InsertCat appends and DeleteCat and SwapCatEntries do nothing
        ' until the user picks a row.
        MyDGV.ClearSelection()

    End Sub

    ''' <summary>
    ''' Makes each row's CatItemOrder equal its grid index and persists once if any row changed.
    ''' Example: inserting at index 1 into orders 0, 1, 2 gives rows holding 0, -1, 1, 2, which
    ''' become 0, 1, 2, 3, saving the last three rows.
    ''' </summary>
    Private Sub UpdateOrderAll()

        Dim anyChange As Boolean
        For Each dgvR As DataGridViewRow In MyDGV.Rows
            ' CType of an empty (Nothing) cell to Integer gives 0, so an empty order cell at index
            ' 0 counts as unchanged.
            If CType(dgvR.Cells(CatItemOrder.Name).Value, Integer) <> dgvR.Index Then
                anyChange = True
                dgvR.Cells(CatItemOrder.Name).Value = dgvR.Index
                ' persist is False here so that the single update after the loop writes all
                ' changed rows together.
                SaveRowChange(dgvR.Index, False)
            End If
        Next

        If anyChange Then
            AppVars.CatsDataChanged = True
            Me.MyCatsData.UpdateCategoriesAndChecklists()
        End If

    End Sub

    ''' <summary>
    ''' Draws an 8x24 image through a Bullets control; the three branches differ only in fill and
    ''' border color. Color is a structure, so comparing with Nothing tests for the default Color
    ''' value, which the icon column passes for a blank bullet.
    ''' </summary>
    Private Function CreateBullet(ByVal clr As Color) As System.Drawing.Image
        'Returns the image of a bullet drawn in the given color

        Dim colBul As New Bullets
        ' All-white fill and border give a blank bullet, shown for rows without an icon.
        If clr = Nothing Then 'no bullet - draw white color with white border
            With colBul
                .Width = 8
                .Height = 24
                .BackColor = Color.White
                .BorderColor = Color.White
                .Refresh()
            End With
        ElseIf clr = Color.White Then ' simple white bullet
            With colBul
                .Width = 8
                .Height = 24
                .BackColor = Color.White
                .BorderColor = Color.GhostWhite
                .Refresh()
            End With
        Else
            With colBul
                .Width = 8
                .Height = 24
                .BackColor = clr
                .BorderColor = clr
                .Refresh()
            End With
        End If

        Return colBul.Image

    End Function

    ''' <summary>
    ''' The image columns store nothing; each display value is computed here from the hidden
    ''' CatItemColor and CatItemImgKey cells and the X cell's Tag, so changing those and calling
    ''' Refresh redraws them.
    ''' </summary>
    Private Sub MyDGV_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles MyDGV.CellFormatting

        'used to dynamically formats the cell image content

        If (e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0) Then

            Select Case e.ColumnIndex

                Case CatItemColorImg.Index

                    If MyDGV(CatItemColor.Name, e.RowIndex).Value Is Nothing OrElse IsDBNull(MyDGV(CatItemColor.Name, e.RowIndex).Value) Then

                        e.Value = Me.CreateBullet(Color.White)

                    Else

                        ' The cell holds the signed Integer written by EditCatColor with ToArgb;
                        ' FromArgb turns it back into a color.
                        e.Value = Me.CreateBullet(System.Drawing.Color.FromArgb(CType(MyDGV(CatItemColor.Name, e.RowIndex).Value, Integer)))

                    End If

                Case CatItemImg.Index

                    ' An empty key, as set by ResetCatIcon, is neither Nothing nor DBNull, so it
                    ' reaches GetCatIcon; a Nothing image falls back to the blank bullet.
                    If MyDGV(CatItemImgKey.Name, e.RowIndex).Value Is Nothing OrElse IsDBNull(MyDGV(CatItemImgKey.Name, e.RowIndex).Value) Then

                        e.Value = Me.CreateBullet(Nothing)

                    Else
                        Dim img As Image = IconRetrievalHelper.GetCatIcon(MyDGV(CatItemImgKey.Name, e.RowIndex).Value.ToString())

                        If img Is Nothing Then
                            e.Value = Me.CreateBullet(Nothing)
                        Else
                            e.Value = img
                        End If
                    End If

                Case CatItemX.Index
                    ' Tag is set True by CellMouseEnter and False by CellMouseLeave, giving the X
                    ' icon a hover image.
                    If MyDGV(CatItemX.Index, e.RowIndex).Tag IsNot Nothing AndAlso CType(MyDGV(CatItemX.Index, e.RowIndex).Tag, Boolean) = True Then
                        e.Value = My.Resources.sel_remove_active_16
                    Else
                        e.Value = My.Resources.sel_remove_16
                    End If

            End Select

        End If

    End Sub

    ''' <summary>
    ''' Finds the table row by CatItemGUID and creates it when absent, which is how rows added by
    ''' InsertCat first reach the table. With persist False only the in-memory table changes, so
    ''' batching callers such as UpdateOrderAll persist afterwards.
    ''' </summary>
    Private Sub SaveRowChange(ByVal rowIx As Integer, ByVal persist As Boolean)
        'saves the values from DGV_Cat into dtCatsData

        Dim rowGuid As Guid = CType(MyDGV(CatItemGUID.Index, rowIx).Value, Guid)

        Dim dtRow As DataRow = MyCatsData.dtCategoriesAndChecklists.Rows.Find(rowGuid)

        If dtRow Is Nothing Then 'new row
            dtRow = MyCatsData.dtCategoriesAndChecklists.NewRow
            dtRow("CatItemGUID") = CType(MyDGV(CatItemGUID.Index, rowIx).Value, Guid)
            dtRow("CatListGUID") = Me.MyCatListGuid
            MyCatsData.dtCategoriesAndChecklists.Rows.Add(dtRow)
        End If

        ' Empty cells convert to 0 or False here, so a row without a color is stored with
        ' CatItemColor 0.
        dtRow("CatItemOrder") = CType(MyDGV(CatItemOrder.Index, rowIx).Value, Integer)
        dtRow("CatItemName") = CType(MyDGV(CatItemName.Index, rowIx).Value, String)
        dtRow("CatItemColor") = CType(MyDGV(CatItemColor.Index, rowIx).Value, Integer)
        dtRow("CatItemImgKey") = CType(MyDGV(CatItemImgKey.Index, rowIx).Value, String)
        dtRow("CatItemIsDefault") = CType(MyDGV(CatItemIsDef.Index, rowIx).Value, Boolean)

        If persist Then
            'Save the data
            AppVars.CatsDataChanged = True
            Me.MyCatsData.UpdateCategoriesAndChecklists()
        End If

    End Sub

    ''' <summary>
    ''' Inserts a new row at the current row or at the end, gives it a unique name, renumbers (which
    ''' saves it through SaveRowChange and creates its table row), then opens the name for editing.
    ''' </summary>
    Public Sub InsertCat(ByVal AtTheEnd As Boolean)

        With Me.MyDGV

            ' commit all pending changes to the DGV
            If Not .EndEdit Then Exit Sub

            Dim rowIx As Integer
            ' Appends when no cell is selected or AtTheEnd is set; otherwise the new row takes the
            ' current row's index and pushes it down.
            If .CurrentCell Is Nothing OrElse Not .CurrentCell.Selected OrElse AtTheEnd Then
                ' checklists row appended at the end of the list
                rowIx = .Rows.Count()
            Else
                ' checklist row inserted at Current Cell
                rowIx = .CurrentCell.RowIndex
                Dim iOrder As Integer = CType(MyDGV(CatItemOrder.Name, rowIx).Value, Integer)  'this row's order 
            End If

            ' create the new entry
            Dim rowGuid As Guid = Guid.NewGuid()
            ' The values fill the first cells in column order; -1 matches no row index, so
            ' UpdateOrderAll always saves the new row.
            Me.MyDGV.Rows.Insert(rowIx, rowGuid, Me.MyCatListGuid, -1)

            ' provide distinct default name
            Me.MyDGV(CatItemName.Index, rowIx).Value = GetUniqueCatName("New Category Item")

            ' update the Order property for all cat items
            Me.UpdateOrderAll()

            ' Starting the edit raises CellBeginEdit, so the typed name is checked for duplicates
            ' and saved when editing ends.
            .CurrentCell = Me.MyDGV(CatItemName.Index, rowIx)
            .BeginEdit(True)

        End With

    End Sub

    ''' <summary>
    ''' Tries the base name, then "name (1)", "name (2)" and so on, returning the first not present
    ''' in the table. Example: with "New Category Item" and "New Category Item (1)" taken, the
    ''' result is "New Category Item (2)".
    ''' </summary>
    Private Function GetUniqueCatName(ByVal defname As String) As String

        Dim kLoop As Integer = -1
        Dim result As String
        Dim defnameTmp As String = defname + " ({0})"
        Dim isUniqueName As Boolean = False

        Do
            kLoop += 1
            If kLoop = 0 Then
                result = defname
            Else
                result = String.Format(defnameTmp, kLoop)
            End If

            For Each dtRow As DataRow In Me.MyCatsData.dtCategoriesAndChecklists.Rows
                ' The GoTo skips setting isUniqueName, so the Do loop moves on to the next suffix.
                If dtRow("CatItemName").ToString = result Then GoTo NEXTLOOP
            Next

            isUniqueName = True

NEXTLOOP:

        Loop While Not isUniqueName

        Return result

    End Function

    ''' <summary>
    ''' Returns the first table row whose name equals catName, or Nothing when none matches.
    ''' </summary>
    Private Function GetCatRowByName(ByVal catName As String) As DataRow

        For Each dtRow As DataRow In Me.MyCatsData.dtCategoriesAndChecklists.Rows
            If dtRow("CatItemName").ToString = catName Then
                Return dtRow
            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' A name is taken only if a row with a different guid has it, so a row keeping its own name
    ''' passes; rows with a DBNull name are skipped.
    ''' </summary>
    Private Function IsCatItemNameUnique(ByVal catGuid As Guid, ByVal catName As String) As Boolean

        For Each dtRow As DataRow In Me.MyCatsData.dtCategoriesAndChecklists.Rows
            If Not IsDBNull(dtRow("CatItemName")) AndAlso dtRow("CatItemName").ToString = catName AndAlso CType(dtRow("CatItemGUID"), Guid) <> catGuid Then Return False
        Next
        Return True

    End Function

    Private Sub MyDGV_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles MyDGV.CellClick
        'handles cell click event for the cat DGV
        'allows to edit the cat item on left button click

        If (e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0) Then
            ' only if the click on cell in actual row happens

            Select Case e.ColumnIndex

                Case Me.CatItemImg.Index
                    ' The icon picker opens only when the clicked row is already the selected one.
                    If Me.MyDGV.SelectedRows.Item(0).Index = e.RowIndex Then

                        '   set ICON for the selected row item 

                        Me.EditCatIcon()

                    End If

                Case Me.CatItemColorImg.Index

                    '   set COLOR for the selected row item

                    Me.EditCatColor()

                Case Me.CatItemX.Index

                    ' delete the selected row item

                    Me.DeleteCat()

            End Select

        End If

    End Sub

    ''' <summary>
    ''' Puts the selected row's name cell into edit mode; the cell handlers then validate and save
    ''' the new name.
    ''' </summary>
    Public Sub EditCatItem()

        If Me.MyDGV.SelectedRows.Count = 0 Then Exit Sub

        Dim rowIx As Integer = Me.MyDGV.SelectedRows.Item(0).Index

        Me.MyDGV.CurrentCell = Me.MyDGV(CatItemName.Index, rowIx)
        Me.MyDGV.BeginEdit(True)

    End Sub

    ''' <summary>
    ''' Only an OK result changes the key; SaveRowChange persists at once, since no cell edit was
    ''' begun to trigger the save.
    ''' </summary>
    Public Sub EditCatIcon()

        If Me.MyDGV.SelectedRows.Count = 0 Then Exit Sub

        Dim rowIx As Integer = Me.MyDGV.SelectedRows.Item(0).Index

        Using ipd As New IconPickerDialog

            If ipd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Me.MyDGV(CatItemImgKey.Name, rowIx).Value = ipd.SelIconKey
                ' Refresh re-runs CellFormatting so the icon column shows the new key.
                Me.MyDGV.Refresh()
                SaveRowChange(rowIx, True)
            End If

        End Using

    End Sub

    ''' <summary>
    ''' Stores an empty key, which CellFormatting passes to GetCatIcon and shows as a blank bullet
    ''' when no image is returned.
    ''' </summary>
    Public Sub ResetCatIcon()

        If Me.MyDGV.SelectedRows.Count = 0 Then Exit Sub

        Dim rowIx As Integer = Me.MyDGV.SelectedRows.Item(0).Index

        Me.MyDGV(CatItemImgKey.Name, rowIx).Value = String.Empty

        Me.MyDGV.Refresh()
        SaveRowChange(rowIx, True)

    End Sub

    Public Sub EditCatColor()

        If Me.MyDGV.SelectedRows.Count = 0 Then Exit Sub

        Dim rowIx As Integer = Me.MyDGV.SelectedRows.Item(0).Index

        'set COLOR for the selected row item 

        Using cd As New System.Windows.Forms.ColorDialog

            With cd
                ' Preloads the dialog with the stored ARGB value; an empty cell converts to 0.
                If Not IsDBNull(MyDGV(CatItemColor.Name, rowIx).Value) Then .Color = Color.FromArgb(CType(MyDGV(CatItemColor.Name, rowIx).Value, Integer))
                .SolidColorOnly = False
            End With

            If cd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' ToArgb gives the signed Integer form that CellFormatting and SaveRowChange
                ' expect.
                Me.MyDGV(CatItemColor.Name, rowIx).Value = cd.Color.ToArgb
                Me.MyDGV.Refresh()
                SaveRowChange(rowIx, True)
            End If

        End Using

    End Sub

    ''' <summary>
    ''' Deletes and persists the table row before removing the grid row, then renumbers. Example:
    ''' deleting index 1 of orders 0, 1, 2, 3 leaves 0, 2, 3, which are rewritten as 0, 1, 2.
    ''' </summary>
    Public Sub DeleteCat()

        If Me.MyDGV.CurrentCell Is Nothing OrElse Not Me.MyDGV.CurrentCell.Selected Then Exit Sub

        Dim rowIx As Integer = Me.MyDGV.CurrentCell.RowIndex

        'Retrieve the row from the data table
        Dim rowGuid As Guid = CType(MyDGV(CatItemGUID.Name, rowIx).Value, Guid)

        Dim dtRow As DataRow = Me.MyCatsData.dtCategoriesAndChecklists.Rows.Find(rowGuid)

        ' A row that was never saved has no table row, so only the grid row is removed.
        If Not (dtRow Is Nothing) Then dtRow.Delete()

        Me.MyCatsData.UpdateCategoriesAndChecklists()

        AppVars.CatsDataChanged = True

        ' A name edit still open in the row goes with it: validated on removal, it would save
        ' the deleted row again.
        cellEdited = False
        Me.MyDGV.Rows.RemoveAt(rowIx)

        ' update the Order property for all cat items
        Me.UpdateOrderAll()

    End Sub

    ''' <summary>
    ''' Vec is the step, -1 moving the current row up and 1 down. The two rows swap order values,
    ''' both are saved, and the grid is re-sorted. Example: moving row 2 with Vec -1 gives it order
    ''' 1 and gives row 1 order 2.
    ''' </summary>
    Public Sub SwapCatEntries(ByVal Vec As Integer)

        'sends the current entry up or down the list

        With Me.MyDGV

            If .CurrentCell Is Nothing OrElse Not .CurrentCell.Selected Then Exit Sub

            Dim colIx As Integer = .CurrentCell.ColumnIndex
            Dim rowIx As Integer = .CurrentCell.RowIndex
            Dim newIx As Integer = rowIx + Vec

            ' Moves past either end of the list are ignored.
            If newIx < 0 Or newIx > (.Rows.Count - 1) Then Exit Sub

            Me.MyDGV(CatItemOrder.Name, rowIx).Value = newIx
            Me.MyDGV(CatItemOrder.Name, newIx).Value = rowIx

            Me.SaveRowChange(rowIx, True)
            Me.SaveRowChange(newIx, True)

            Me.MyDGV.Sort(CatItemOrder, System.ComponentModel.ListSortDirection.Ascending)

            If colIx > -1 Then
                ' After the sort the moved row sits at newIx, so the selection follows it.
                .CurrentCell = .Rows.Item(newIx).Cells(colIx)
                .CurrentCell.Selected = True
            End If

        End With

    End Sub

    Private Sub MyDGV_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles MyDGV.CellBeginEdit

        ' Sets the shared AppVars flag for the duration of the edit; cellEdited marks that the
        ' next end of edit must save.
        AppVars.AppInEditMode = True
        cellEdited = True

    End Sub

    Private Sub MyDGV_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles MyDGV.CellEndEdit

        ' Clears the shared flag; the save for the same event runs in MyDGV_CellValidated, which
        ' also handles CellEndEdit.
        AppVars.AppInEditMode = False

    End Sub

    ''' <summary>
    ''' A checkbox click only marks the cell dirty; committing and ending the edit here applies the
    ''' value and raises CellEndEdit at once, so the change is saved immediately.
    ''' </summary>
    Private Sub MyDGV_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyDGV.CurrentCellDirtyStateChanged

        If MyDGV.CurrentCell.ColumnIndex = CatItemIsDef.Index Then
            ' updates the value in Is Default column if it differs from the Value prop itself
            MyDGV.CommitEdit(DataGridViewDataErrorContexts.Commit)
            MyDGV.EndEdit()
        End If

    End Sub

    Private Sub MyDGV_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles MyDGV.CellValidating

        ' Only name edits begun by the user are checked; on a duplicate the edit is cancelled,
        ' which restores the previous text, and reopened so the user can enter another name.
        If cellEdited AndAlso e.ColumnIndex = CatItemName.Index Then

            Dim chkItemGUID As Guid = CType(MyDGV(CatItemGUID.Name, e.RowIndex).Value, Guid)

            If Not IsCatItemNameUnique(chkItemGUID, e.FormattedValue.ToString()) Then

                MsgBox("This category name already exists. Choose a different name.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                e.Cancel = True
                MyDGV.CancelEdit()
                MyDGV.BeginEdit(True)

            End If

        End If

    End Sub

    ' Runs at CellEndEdit, not CellValidated: Mono raises CellValidated before it commits the
    ' typed text to the cell; Mono and .NET have both committed it by CellEndEdit.
    Private Sub MyDGV_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles MyDGV.CellEndEdit

        ' The flag is cleared before saving so that each begun edit is saved once.
        If cellEdited Then
            cellEdited = False
            SaveRowChange(e.RowIndex, True)
            Me.MyCatsData.UpdateCategoriesAndChecklists()
        End If

    End Sub

    Private Sub MyDGV_RowValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles MyDGV.RowValidated

    End Sub

    Private Sub MyDGV_CellMouseEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles MyDGV.CellMouseEnter

        If (e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso e.ColumnIndex = Me.CatItemX.Index) Then
            ' Refresh repaints the grid so CellFormatting picks the active X image from the Tag.
            Me.MyDGV(e.ColumnIndex, e.RowIndex).Tag = True
            Me.MyDGV.Refresh()
        End If

    End Sub

    Private Sub MyDGV_CellMouseLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles MyDGV.CellMouseLeave

        If (e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso e.ColumnIndex = Me.CatItemX.Index) Then
            Me.MyDGV(e.ColumnIndex, e.RowIndex).Tag = False
            Me.MyDGV.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Syncs the ribbon buttons and the default column, then writes the type into the info row and
    ''' saves the master data, so one call both applies and stores the choice.
    ''' </summary>
    Public Sub SwitchCatListType(ByVal catListType As CatListTypeEnum)

        Select Case catListType

            Case CatListTypeEnum.Radio

                'update the backstage ui

                With MainWindow.Ribbons

                    .tsbtnCatSingleChoice.Checked = True
                    .tsbtnCatMultipleChoice.Checked = False

                End With

                ' Radio lists hide the default checkbox column.
                CatItemIsDef.Visible = False

            Case CatListTypeEnum.Checklist

                'update the backstage ui

                With MainWindow.Ribbons

                    .tsbtnCatSingleChoice.Checked = False
                    .tsbtnCatMultipleChoice.Checked = True

                End With

                CatItemIsDef.Visible = True

        End Select

        'set the value in the table

        Me.MyCatListInfoRow("CatListType") = CType(catListType, Byte)

        TreeData.UpdateMasterData()

    End Sub

    ''' <summary>
    ''' Syncs the ribbon toggles and the color and icon columns with the style, then stores it in
    ''' the info row and saves the master data.
    ''' </summary>
    Public Sub SwitchCatListStyle(ByVal catListStyle As CatListStyleEnum)

        Select Case catListStyle

            Case CatListStyleEnum.None

                With MainWindow.Ribbons

                    .tsbtnCatColor.Checked = False
                    .tsbtnCatIcon.Checked = False

                End With

                CatItemColorImg.Visible = False
                CatItemImg.Visible = False

            Case CatListStyleEnum.Colors

                With MainWindow.Ribbons

                    .tsbtnCatColor.Checked = True
                    .tsbtnCatIcon.Checked = False

                End With

                CatItemColorImg.Visible = True
                CatItemImg.Visible = False

            Case CatListStyleEnum.Icons

                With MainWindow.Ribbons

                    .tsbtnCatColor.Checked = False
                    .tsbtnCatIcon.Checked = True

                End With

                CatItemColorImg.Visible = False
                CatItemImg.Visible = True

            Case CatListStyleEnum.ColorsAndIcons

                With MainWindow.Ribbons

                    .tsbtnCatColor.Checked = True
                    .tsbtnCatIcon.Checked = True

                End With

                CatItemColorImg.Visible = True
                CatItemImg.Visible = True

        End Select

        Me.MyCatListInfoRow("CatListStyle") = CType(catListStyle, Byte)

        TreeData.UpdateMasterData()

    End Sub

    ''' <summary>
    ''' Maps the two ribbon toggles to a style: both True gives ColorsAndIcons, neither gives None.
    ''' </summary>
    Public Sub SwitchCatListStyle(ByVal colorYN As Boolean, ByVal iconYN As Boolean)

        If colorYN Then
            If iconYN Then
                Me.SwitchCatListStyle(CatListStyleEnum.ColorsAndIcons)
            Else
                Me.SwitchCatListStyle(CatListStyleEnum.Colors)
            End If
        Else
            If iconYN Then
                Me.SwitchCatListStyle(CatListStyleEnum.Icons)
            Else
                Me.SwitchCatListStyle(CatListStyleEnum.None)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sorts by name, then rewrites each CatItemOrder from the new row positions so the order is
    ''' saved; for example, rows named B and A with orders 0 and 1, sorted ascending, become A with
    ''' 0 and B with 1.
    ''' </summary>
    Public Sub SortCatItems(ByVal sortDir As System.ComponentModel.ListSortDirection)

        Me.MyDGV.Sort(Me.CatItemName, sortDir)
        Me.UpdateOrderAll()

    End Sub

End Class
