' Runs the formatting-rules page of a view's settings, where each rule has a name, bold and italic
' flags, font and row colors, and a filter expression. Initialize must be called first. It reads
' the view's stored rules into dtFmtInfo and the grid, and loads category and checklist items and
' the list's schema. The grid then serves as the working copy: buttons and cell clicks add,
' remove, reorder and recolor rules, and they keep FmtOrder equal to each row's position. Save
' writes the grid back by deleting the view's stored rows and inserting one row per grid row.
' Filters are stored with column and item GUIDs but edited with names, and are translated both
' ways through dtColInfo and dtCatItems.
Imports BizSqlHelpers

Public Class ViewSettingsPageFormatting
    ''' <summary>Assigned by caller.</summary>
    Public myViewGuid As Guid
    ''' <summary>Assigned by caller. Contains the view row from ViewInfo table.</summary>
    Public myViewInfoRow As DataRow
    ''' <summary>
    ''' Column definitions of the view's list, handed in by Initialize. Its table supplies
    ''' ColName/ColGuid pairs for filter translation and ColType/ColLinkedList for finding linked
    ''' lists.
    ''' </summary>
    Private thColInfo As SqlCeTableHelper
    Public dtColInfo As DataTable
    ''' <summary>
    ''' Holds the formatting rules. Initialize fills dtFmtInfo with the view's rows and Save
    ''' rebuilds it from the grid, so both methods share this one table.
    ''' </summary>
    Private thFmtInfo As New SqlCeTableHelper(DbManager.DbConnStr, "FormattingInfo", False, Not AppVars.PowerMode)
    Public dtFmtInfo As DataTable = thFmtInfo.DataTable
    ''' <summary>Set when the stored rules of the view could not be read.</summary>
    Private fmtLoadFailed As Boolean
    ''' <summary>
    ''' Built in Initialize from the view's ListGUID with only its schema loaded, so btnTest can
    ''' apply a RowFilter to that table's columns without reading any data.
    ''' </summary>
    Private thUserList As SqlCeTableHelper ' to test sql filter syntax
    ''' <summary>
    ''' Filled by Initialize with the items of categories or checklists linked to columns. Its item
    ''' names and GUIDs are swapped when filters are translated.
    ''' </summary>
    Private thCatItems As New SqlCeTableHelper(DbManager.DbConnStr, "CategoriesAndChecklists", False, Not AppVars.PowerMode)
    Private dtCatItems As DataTable = thCatItems.DataTable

    Private Sub ViewSettingsPageFormatting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The raw filter columns are shown only in power mode.
        FmtFilterChunks.Visible = AppVars.PowerMode
        FmtFilterSql.Visible = AppVars.PowerMode
        FmtAdvSqlYN.Visible = AppVars.PowerMode

        Dim dgv = Me.dgvFilters
    End Sub

    ''' <summary>Assigned by caller. Initializes dtFmtInfo and other data structures.</summary>
    Public Sub Initialize(ViewInfoRow As DataRow, thColInfo As SqlCeTableHelper)
        myViewInfoRow = ViewInfoRow
        myViewGuid = CType(ViewInfoRow("ViewGUID"), Guid)
        Me.thColInfo = thColInfo : dtColInfo = thColInfo.DataTable

        ' A False return and an exception both set fmtLoadFailed, which later makes Save do
        ' nothing rather than replace rules it never read.
        Try : fmtLoadFailed = Not thFmtInfo.FillByParam("ViewGuid", myViewGuid, True)
        Catch ex As Exception
            MsgBox("Loading data from database failed !", MsgBoxStyle.Critical, My.Application.Info.Title)
            fmtLoadFailed = True
        End Try

        ' populate the dgvFilters.
        For Each fmtInfo As DataRow In dtFmtInfo.Rows
            ' Rows.Add raises RowsAdded first, which puts a white palette and tag into the empty
            ' color cells; the stored values below then overwrite them.
            Dim rowIndex As Integer = dgvFilters.Rows.Add()
            If Not IsDBNull(fmtInfo("FmtOrder")) Then
                dgvFilters(FmtOrder.Name, rowIndex).Value = CInt(fmtInfo("FmtOrder"))
            End If
            If Not IsDBNull(fmtInfo("FmtName")) Then
                dgvFilters(FmtName.Name, rowIndex).Value = fmtInfo("FmtName").ToString
            End If
            If Not IsDBNull(fmtInfo("FmtBoldYN")) Then
                dgvFilters(FmtBoldYN.Name, rowIndex).Value = CBool(fmtInfo("FmtBoldYN"))
            End If
            If Not IsDBNull(fmtInfo("FmtItalicsYN")) Then
                dgvFilters(FmtItalicsYN.Name, rowIndex).Value = CBool(fmtInfo("FmtItalicsYN"))
            End If
            ' palette pictures need to be generated for this.
            ' simultaneously we shall set the backcolor of the cell correspondingly.
            ' also, we save color as colorargb in order to save it in our database.
            Dim fontColor As Color
            ' A null color falls back to white. The cell shows a 16x16 Bullets image, while its
            ' Tag keeps the ARGB integer that Save writes back.
            If IsDBNull(fmtInfo("FmtFontColor")) Then
                fontColor = Color.White
            Else
                fontColor = Color.FromArgb(CInt(fmtInfo("FmtFontColor")))
            End If
            Dim fontColorPaletteBitmap As New Bullets
            fontColorPaletteBitmap.Width = 16 : fontColorPaletteBitmap.Height = 16
            fontColorPaletteBitmap.BackColor = fontColor
            fontColorPaletteBitmap.BorderColor = Color.Gainsboro
            fontColorPaletteBitmap.Refresh()
            dgvFilters(FmtFontColor.Name, rowIndex).Value = fontColorPaletteBitmap.Image
            dgvFilters(FmtFontColor.Name, rowIndex).Tag = fontColor.ToArgb
            Dim rowColor As Color
            If IsDBNull(fmtInfo("FmtRowColor")) Then
                rowColor = Color.White
            Else
                rowColor = Color.FromArgb(CInt(fmtInfo("FmtRowColor")))
            End If
            Dim rowColorPaletteBitmap As New Bullets
            rowColorPaletteBitmap.Width = 16 : rowColorPaletteBitmap.Height = 16
            rowColorPaletteBitmap.BackColor = rowColor
            rowColorPaletteBitmap.BorderColor = Color.Gainsboro
            rowColorPaletteBitmap.Refresh()
            dgvFilters(FmtRowColor.Name, rowIndex).Value = rowColorPaletteBitmap.Image
            dgvFilters(FmtRowColor.Name, rowIndex).Tag = rowColor.ToArgb
            ' modify the forecolor of the texts in the cells.
            If Not IsDBNull(fmtInfo("FmtFontColor")) Then
                dgvFilters(FmtFontColor.Name, rowIndex).Style.ForeColor = Color.FromArgb(CInt(fmtInfo("FmtFontColor")))
            End If
            If Not IsDBNull(fmtInfo("FmtRowColor")) Then
                dgvFilters(FmtRowColor.Name, rowIndex).Style.ForeColor = Color.FromArgb(CInt(fmtInfo("FmtRowColor")))
            End If

            If Not IsDBNull(fmtInfo("FmtAdvSqlYN")) Then
                dgvFilters(FmtAdvSqlYN.Name, rowIndex).Value = CBool(fmtInfo("FmtAdvSqlYN"))
            End If
            If Not IsDBNull(fmtInfo("FmtFilterChunks")) Then
                dgvFilters(FmtFilterChunks.Name, rowIndex).Value = fmtInfo("FmtFilterChunks").ToString
            End If
            If Not IsDBNull(fmtInfo("FmtFilterSql")) Then
                dgvFilters(FmtFilterSql.Name, rowIndex).Value = fmtInfo("FmtFilterSql").ToString
            End If
        Next
        ' Shows the rules in their stored FmtOrder. Save renumbers them from the resulting
        ' positions.
        dgvFilters.Sort(FmtOrder, System.ComponentModel.ListSortDirection.Ascending)

        ' iterate the column info and deal with all the checklists/categories.
        For Each colInfo As DataRow In dtColInfo.Rows
            ' Only columns of type 8 with a linked list contribute items, and each list's items
            ' are fetched by its CatListGUID.
            If CInt(colInfo("ColType")) = 8 AndAlso _
                    Not IsDBNull(colInfo("ColLinkedList")) Then
                Dim catListGuid As Guid = CType(colInfo("ColLinkedList"), Guid)
                thCatItems.FillByParam("CatListGUID", catListGuid, False)
            End If
        Next

        ' namely to test sql filters.
        thUserList = New SqlCeTableHelper(DbManager.DbConnStr, myViewInfoRow("ListGUID").ToString, False, Not AppVars.PowerMode)
        thUserList.LoadDataTableSchema()
    End Sub

    ''' <summary>Assigned by caller. Saves all the data in the dgvfilters to the dtFmtInfo and saves
    ''' the dtFmtInfo to the database card.</summary>
    Public Sub Save()
        ' The stored rules were never read, so replacing them would lose them.
        If fmtLoadFailed Then Exit Sub
        ' unselect current dgv cell so that it commits its value to the db
        dgvFilters.CurrentCell = Nothing
        ' Rows are dropped from the in-memory table rather than marked deleted, and the view's
        ' stored rows are removed directly with DeleteDataRows, so the Update below only inserts
        ' the rows built from the grid.
        dtFmtInfo.Rows.Clear()
        Dim sqlHelper As New SqlCeHelper(DbManager.DbConnStr, Not AppVars.PowerMode)
        sqlHelper.DeleteDataRows(dtFmtInfo.TableName, "ViewGuid", myViewGuid)

        For Each row As DataGridViewRow In dgvFilters.Rows
            Dim fmtInfo As DataRow = dtFmtInfo.NewRow
            fmtInfo("ViewGuid") = myViewGuid
            fmtInfo("ListGuid") = myViewInfoRow("ListGUID")
            ' The stored order comes from grid position, so reordering with the arrow buttons
            ' persists without relying on the FmtOrder cells.
            fmtInfo("FmtOrder") = row.Index + 1
            If row.Cells(FmtName.Name).Value IsNot Nothing Then _
                fmtInfo("FmtName") = row.Cells(FmtName.Name).Value
            If row.Cells(FmtBoldYN.Name).Value IsNot Nothing Then _
                fmtInfo("FmtBoldYN") = row.Cells(FmtBoldYN.Name).Value
            If row.Cells(FmtItalicsYN.Name).Value IsNot Nothing Then _
                fmtInfo("FmtItalicsYN") = row.Cells(FmtItalicsYN.Name).Value
            ' The color is read from the Tag, not from the image Value. RowsAdded and the color
            ' picker always set the two together.
            If row.Cells(FmtFontColor.Name).Value IsNot Nothing Then _
                fmtInfo("FmtFontColor") = CInt(row.Cells(FmtFontColor.Name).Tag)
            If row.Cells(FmtRowColor.Name).Value IsNot Nothing Then _
                fmtInfo("FmtRowColor") = CInt(row.Cells(FmtRowColor.Name).Tag)
            If row.Cells(FmtAdvSqlYN.Name).Value IsNot Nothing Then _
                fmtInfo("FmtAdvSqlYN") = row.Cells(FmtAdvSqlYN.Name).Value
            If row.Cells(FmtFilterChunks.Name).Value IsNot Nothing Then _
                fmtInfo("FmtFilterChunks") = row.Cells(FmtFilterChunks.Name).Value
            If row.Cells(FmtFilterSql.Name).Value IsNot Nothing Then _
                fmtInfo("FmtFilterSql") = row.Cells(FmtFilterSql.Name).Value

            dtFmtInfo.Rows.Add(fmtInfo)
        Next
        thFmtInfo.Update()
    End Sub

    Private Sub btnAddCondition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddCondition.Click
        ' The new rule goes at the end with FmtOrder equal to the new count. For example, with 3
        ' rows the new row has index 3 and gets FmtOrder 4.
        Dim rowIndex As Integer = dgvFilters.Rows.Add()
        dgvFilters(FmtOrder.Name, rowIndex).Value = rowIndex + 1
        dgvFilters(FmtName.Name, rowIndex).Value = GetUniqueStrName("New rule")
        dgvFilters(FmtAdvSqlYN.Name, rowIndex).Value = True
    End Sub

    ''' <summary>
    ''' Tries defname, then "defname (1)", "defname (2)" and so on, scanning every grid row's name
    ''' on each try and jumping to nextPass at the first match. For example, with "New rule" and
    ''' "New rule (1)" present it returns "New rule (2)". The check is case sensitive and includes
    ''' the row being edited.
    ''' </summary>
    Private Function GetUniqueStrName(defname As String) As String
        Dim name As String
        Dim deffmt As String = defname & " ({0})"
        Dim ndx As Integer = -1
        Dim isNameUnique As Boolean = False
        Do
            ndx += 1
            If ndx = 0 Then
                name = defname
            Else
                name = String.Format(deffmt, ndx)
            End If
            Dim cnt = Me.dgvFilters.Rows.Count
            If cnt > 0 Then
                For i = 0 To cnt - 1
                    If Me.dgvFilters(FmtName.Name, i).Value IsNot Nothing AndAlso _
                            Me.dgvFilters(FmtName.Name, i).Value.ToString = name Then
                        GoTo nextPass
                    End If
                Next
            End If
            isNameUnique = True
nextPass:
        Loop Until isNameUnique
        Return name
    End Function

    Private Sub dgvFilters_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvFilters.CellClick
        ' RowIndex -1 is the column header, which is ignored.
        If e.RowIndex <> -1 Then
            Dim cell As DataGridViewCell = dgvFilters(e.ColumnIndex, e.RowIndex)
            Select Case e.ColumnIndex
                Case FilterDeleteCondition.Index
                    ' Renumbers the remaining rows so that FmtOrder stays 1 to n.
                    dgvFilters.Rows.RemoveAt(e.RowIndex)
                    UpdateOrder()
                Case FmtBoldYN.Index, FmtItalicsYN.Index ' rien faire, juste un validated event
                Case FmtFontColor.Index
                    ' popup a color picking dialog and set current cell and
                    ' save backcolor to cell.tag
                    Using colorDlg As New ColorDialog
                        ' The dialog starts from the cell's style back color. On OK the cell gets
                        ' a new palette image and the chosen ARGB in its Tag; on Cancel nothing
                        ' changes.
                        colorDlg.Color = cell.Style.BackColor
                        colorDlg.SolidColorOnly = False
                        If colorDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            Dim bp As New Bullets
                            bp.Width = 16 : bp.Height = 16
                            bp.BackColor = colorDlg.Color
                            bp.BorderColor = Color.Gainsboro
                            bp.Refresh()
                            cell.Value = bp.Image
                            cell.Tag = colorDlg.Color.ToArgb
                        End If
                    End Using
                Case FmtRowColor.Index
                    ' same as above
                    Using colorDlg As New ColorDialog
                        colorDlg.Color = cell.Style.BackColor
                        colorDlg.SolidColorOnly = False
                        If colorDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            Dim bp As New Bullets
                            bp.Width = 16 : bp.Height = 16
                            bp.BackColor = colorDlg.Color
                            bp.BorderColor = Color.Gainsboro
                            bp.Refresh()
                            cell.Value = bp.Image
                            cell.Tag = colorDlg.Color.ToArgb
                        End If
                    End Using
                Case FmtName.Index
                    ' A single click on the name starts editing at once.
                    If Me.dgvFilters.CurrentCell IsNot Nothing Then _
                        Me.dgvFilters.BeginEdit(False)
            End Select
        End If
    End Sub

    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        ' Only the first selected row moves, and the top row cannot move up.
        If dgvFilters.SelectedRows.Count > 0 Then
            Dim selRow As DataGridViewRow = dgvFilters.SelectedRows(0)
            Dim selRowIndex As Integer = selRow.Index
            If selRowIndex > 0 Then
                ' Removing and reinserting the same row object keeps its cell values and tags. For
                ' example, a row at index 2 lands at index 1 and is reselected, then UpdateOrder
                ' renumbers all rows.
                dgvFilters.Rows.Remove(selRow)
                dgvFilters.Rows.Insert(selRowIndex - 1, selRow)
                dgvFilters.Rows(selRowIndex - 1).Selected = True
                UpdateOrder()
            End If
        End If
    End Sub

    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        If dgvFilters.SelectedRows.Count > 0 Then
            Dim selRow As DataGridViewRow = dgvFilters.SelectedRows(0)
            Dim selRowIndex As Integer = selRow.Index
            ' The last row cannot move down.
            If selRowIndex < dgvFilters.Rows.Count - 1 Then
                dgvFilters.Rows.Remove(selRow)
                dgvFilters.Rows.Insert(selRowIndex + 1, selRow)
                dgvFilters.Rows(selRowIndex + 1).Selected = True
                UpdateOrder()
            End If
        End If
    End Sub

    Private Sub UpdateOrder()
        For Each row As DataGridViewRow In dgvFilters.Rows
            ' FmtOrder is 1-based, matching what Save stores.
            row.Cells(FmtOrder.Name).Value = row.Index + 1
        Next
    End Sub

    Private Sub dgvFilters_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles dgvFilters.RowsAdded
        ' Fires for rows added by the button, by Initialize and by Insert in the move handlers.
        ' Only empty color cells get a white palette, so moved rows keep their colors.
        If Me.dgvFilters(FmtFontColor.Name, e.RowIndex).Value Is Nothing Then
            Dim bp As New Bullets
            bp.Width = 16 : bp.Height = 16
            bp.BackColor = Color.White
            bp.BorderColor = Color.Gainsboro
            bp.Refresh()
            Me.dgvFilters(FmtFontColor.Name, e.RowIndex).Value = bp.Image
            Me.dgvFilters(FmtFontColor.Name, e.RowIndex).Tag = Color.White.ToArgb
        End If
        If Me.dgvFilters(FmtRowColor.Name, e.RowIndex).Value Is Nothing Then
            Dim bp As New Bullets
            bp.Width = 16 : bp.Height = 16
            bp.BackColor = Color.White
            bp.BorderColor = Color.Gainsboro
            bp.Refresh()
            Me.dgvFilters(FmtRowColor.Name, e.RowIndex).Value = bp.Image
            Me.dgvFilters(FmtRowColor.Name, e.RowIndex).Tag = Color.White.ToArgb
        End If
    End Sub

    Private Sub dgvFilters_SelectionChanged(sender As Object, e As System.EventArgs) Handles dgvFilters.SelectionChanged
        ' The filter textbox mirrors the first selected row's stored filter, converted to names.
        ' With no selection it is cleared and disabled.
        If dgvFilters.SelectedRows.Count = 0 Then
            tbSqlFilter.Text = ""
            tbSqlFilter.Enabled = False
        Else
            Dim row As DataGridViewRow = dgvFilters.SelectedRows(0)
            If row.Cells(FmtFilterSql.Name).Value Is Nothing Then
                tbSqlFilter.Text = ""
            Else
                tbSqlFilter.Text = GetLegibleSqlFilterExpr(row.Cells(FmtFilterSql.Name).Value.ToString)
            End If
            tbSqlFilter.Enabled = True
        End If
    End Sub

    Private Sub tbSqlFilter_Validated(sender As Object, e As System.EventArgs) Handles tbSqlFilter.Validated
        ' Writes back only when exactly one row is selected, converting names back to GUIDs.
        If dgvFilters.SelectedRows.Count = 1 Then _
            dgvFilters.SelectedRows(0).Cells(FmtFilterSql.Name).Value = GetMachineSqlFilterExpr(tbSqlFilter.Text)
    End Sub

    Private Sub btnTest_Click(sender As Object, e As System.EventArgs) Handles btnTest.Click
        ' Setting RowFilter parses the machine form of the text against thUserList's table and
        ' throws if the expression is invalid. Finally clears the filter again whatever the
        ' outcome.
        Try : thUserList.DataTable.DefaultView.RowFilter = GetMachineSqlFilterExpr(tbSqlFilter.Text)
            MsgBox("The Filter Syntax is OK.")
        Catch ex As Exception
            MsgBox("The Filter Syntax is incorrect.")
        Finally : thUserList.DataTable.DefaultView.RowFilter = ""
        End Try
    End Sub

    Private Function GetMachineSqlFilterExpr(legibleSqlExpr As String) As String
        ' Uses plain text replacement. First each quoted item name, such as 'Done', becomes its
        ' quoted item GUID, then each bracketed column name becomes its bracketed column GUID.
        ' Names not in the lists, or not quoted or bracketed exactly, pass through unchanged.
        For Each catItem As DataRow In dtCatItems.Rows
            legibleSqlExpr = legibleSqlExpr.Replace(String.Format("'{0}'", catItem("CatItemName").ToString), _
                                                    String.Format("'{0}'", catItem("CatItemGUID").ToString))
        Next
        For Each colRow As DataRow In dtColInfo.Rows
            legibleSqlExpr = legibleSqlExpr.Replace(String.Format("[{0}]", colRow("ColName").ToString), _
                                                    String.Format("[{0}]", colRow("ColGuid").ToString))
        Next
        Return legibleSqlExpr
    End Function

    Private Function GetLegibleSqlFilterExpr(machineSqlExpr As String) As String
        ' Reverses GetMachineSqlFilterExpr to display stored filters. GUIDs with no matching row
        ' stay as GUIDs.
        For Each catItem As DataRow In dtCatItems.Rows
            machineSqlExpr = machineSqlExpr.Replace(String.Format("'{0}'", catItem("CatItemGUID").ToString), _
                                                    String.Format("'{0}'", catItem("CatItemName").ToString))
        Next
        For Each colRow As DataRow In dtColInfo.Rows
            machineSqlExpr = machineSqlExpr.Replace(String.Format("[{0}]", colRow("ColGuid").ToString), _
                                                    String.Format("[{0}]", colRow("ColName").ToString))
        Next
        Return machineSqlExpr
    End Function

    Private Sub dgvFilters_CellValidating(sender As Object, e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgvFilters.CellValidating
    End Sub

    Private Sub dgvFilters_CellValidated(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvFilters.CellValidated
        ' Only the name column is checked. Blank names get a fresh "New Rule" variant, and names
        ' longer than 99 characters are cut to 99. A name equal to another row's gets a numbered
        ' suffix, so "Bold red" becomes "Bold red (1)".
        If e.ColumnIndex = FmtName.Index Then
            Dim cell As DataGridViewCell = dgvFilters(e.ColumnIndex, e.RowIndex)
            If cell.Value Is Nothing OrElse cell.Value.ToString.Trim = "" Then
                cell.Value = GetUniqueStrName("New Rule")
            ElseIf cell.Value.ToString.Length > 99 Then
                cell.Value = Strings.Left(cell.Value.ToString, 99)
            End If
            If Not CellValueIsUnique(cell) Then cell.Value = GetUniqueStrName(cell.Value.ToString)
        End If
    End Sub

    Private Function CellValueIsUnique(cell As DataGridViewCell) As Boolean
        ' Compares string forms against every other row in the same column. A null value counts as
        ' not unique.
        If cell.Value Is Nothing Then Return False
        Dim dgv As DataGridView = cell.DataGridView
        For i = 0 To dgv.Rows.Count - 1
            Dim cellValue = dgv(cell.ColumnIndex, i).Value
            If cellValue IsNot Nothing AndAlso _
                    cellValue.ToString = cell.Value.ToString AndAlso _
                    i <> cell.RowIndex Then Return False
        Next
        Return True
    End Function

    Private Sub tbSqlFilter_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tbSqlFilter.KeyDown
        ' Ctrl+A selects all of the filter text.
        If e.Control AndAlso e.KeyCode = Keys.A Then Me.tbSqlFilter.SelectAll()
    End Sub
End Class
