' Drives the property grid of the columns and fields form, where each row pairs a property key
' with a value cell for the tree node that is selected. Clicks on the value column either open a
' dialog (font, back colour, formula, validation string) whose result is written back and saved
' through SavePropertyCellChange, or start in-place editing. Check box and combo edits are
' committed at once, and combo values that match no item get error text, which the formatting
' handler shows as a pink row. The live editing controls are captured when they appear, so that
' typing a name renames the tree node and choosing another card moves the field node there and
' saves the order. EventLock makes the font and selection handlers do nothing while the grid is
' being filled.
Imports System.Windows.Forms
Imports BizSqlHelpers.SqlCeHelper
Imports System.Collections.Generic
Imports BizSqlHelpers

Partial Public Class ListColumnsAndFieldsForm
    Inherits System.Windows.Forms.Form

    'Schema info

#Region "PropertiesDataGrid"

    ''' <summary>
    ''' Matches on each item's ToString text rather than on the value, and returns the first match;
    ''' for example, a value of "Text" with items {"Id", "Text"} gives 1. A null value or no match
    ''' gives -1. The cell must be a combo box cell, because it is cast directly.
    ''' </summary>
    Private Function GetCellDropDownSelectedIndex(ByVal cell As DataGridViewCell) As Integer
        Dim foundIndex As Integer

        If cell.Value Is Nothing Then
            Return -1
        End If

        'Search value based on TEXT (Type), as we can have dublicates values, Names vs DB:
        Dim valStr As String = cell.Value.ToString
        Dim cbCell As DataGridViewComboBoxCell = CType(cell, DataGridViewComboBoxCell)
        For i As Integer = 0 To cbCell.Items.Count - 1
            If cbCell.Items(i).ToString = valStr Then
                foundIndex = i
                Return foundIndex
            End If
        Next
        Return -1
    End Function

    Private Sub dgvFieldProperties_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvFieldProperties.CellClick

        ' Header clicks have a RowIndex of -1, so only data rows in the value column react.
        If e.ColumnIndex = PropertyValue.Index AndAlso e.RowIndex >= 0 Then   'cell clicked in Value
            Dim cell As DataGridViewCell = dgvFieldProperties(e.ColumnIndex, e.RowIndex)
            If TreeViewExtColumns.SelectedNode Is Nothing Then Exit Sub

            'Uniform way to get colInfo Rows - will work - colInfo will exist even in FieldMode:
            Dim ciRow As DataRow = dtColInfo.Rows.Find(CurNodeGuid)
            ' we probably don't need these:
            Dim crRow As DataRow = dtCardInfo.Rows.Find(CurNodeGuid)
            Dim cvRow As DataRow = dtColViewInfo.Rows.Find(CurNodeGuid)
            Dim fvRow As DataRow = dtFieldViewInfo.Rows.Find(CurNodeGuid)

            Dim prKey As String
            ' The key column of the clicked row decides which editor opens below.
            prKey = dgvFieldProperties(Me.PropertyKey.Name, cell.RowIndex).Value.ToString
            Dim prStyle As String 'Not used yet
            prStyle = dgvFieldProperties(Me.PropertyInStyle.Name, cell.RowIndex).Value.ToString

            ' Rows whose source column holds "X" go on even without a typed ColInfo row; every
            ' other row needs a ColInfo row for CurNodeGuid that has a ColType.
            If Not dgvFieldProperties(Me.PropertySource.Name, cell.RowIndex).Value.ToString = "X" Then
                If ciRow Is Nothing OrElse IsDBNull(ciRow("ColType")) Then Exit Sub
            End If

            Select Case prKey    '= PropertyValue.Value

                ' These combo rows only enter edit mode here; the choice itself is committed by
                ' the dirty-state handler.
                Case "FieldViewOnCardGuid"
                    dgvFieldProperties.BeginEdit(False)
                    Exit Sub

                Case "ColLinkedList"
                    dgvFieldProperties.BeginEdit(False)
                    Exit Sub

                Case "ColFont"
                    ' The stored text is parsed back into a font to preset the dialog, and on OK
                    ' it is written in the ToDescription format, so ToFont can read it again
                    ' later.
                    Using fDialog As New FontDialog
                        If cell.Value IsNot Nothing Then
                            fDialog.Font = ToFont(cell.Value.ToString)
                        End If

                        If fDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            cell.Value = ToDescription(fDialog.Font)
                            SavePropertyCellChange(cell)
                        End If
                    End Using

                Case "ColBackColor"
                    Using cDialog As New ColorDialog()
                        ' The colour lives in the cell's Tag as an ARGB integer while the Value
                        ' holds a swatch image, so the Tag must be updated whenever the colour
                        ' changes.
                        cDialog.Color = System.Drawing.Color.FromArgb(CInt(cell.Tag))
                        cDialog.SolidColorOnly = False
                        If cDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            ' A 16 by 16 Bullets control with a white border draws the swatch, and
                            ' its Image becomes the cell value.
                            Dim cb As Bullets = New Bullets
                            cb.Width = 16
                            cb.Height = 16
                            cb.BackColor = cDialog.Color
                            cb.BorderColor = System.Drawing.Color.White
                            cb.Refresh()

                            cell.Value = cb.Image
                            cell.Tag = cDialog.Color.ToArgb
                            SavePropertyCellChange(cell)
                        End If
                    End Using

                Case "ColFormula"
                    Using formulaForm As New FormulaEditorForm()
                        If cell.Value Is Nothing Then cell.Value = "" 'editor does not clear the old value
                        ' The editor gets the whole column table, the current node's guid and the
                        ' current formula text; myFormula is stored and saved only on OK.
                        If formulaForm.ShowDialog(dtColInfo, CurNodeGuid, cell.Value.ToString) = Windows.Forms.DialogResult.OK Then
                            cell.Value = formulaForm.myFormula
                            SavePropertyCellChange(cell)
                        End If
                    End Using

                Case "ColValidationStr"
                    Using form As New ValidationStrEditorForm
                        If cell.Value Is Nothing Then cell.Value = "" 'editor does not clear the old value
                        ' ciRow can be Nothing here for rows whose source is "X", since the check
                        ' above is skipped for them.
                        form.CIR = ciRow
                        form.ValidationStr = cell.Value.ToString
                        If form.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                            cell.Value = form.ValidationStr
                            SavePropertyCellChange(cell)
                        End If
                    End Using

                Case Else
                    ' dgvFieldProperties.BeginEdit(False) will not work for Commit of CheckBox and ComboBox values
                    dgvFieldProperties.BeginEdit(False)

            End Select
        End If
    End Sub
    Public Enum StartPageEnum
        General
        TableColumns
        EntryFields
    End Enum
    ''' <summary>
    ''' Reads text such as "Arial, 9pt, Bold". The first part is the family, and Val reads the
    ''' leading number of the second part (" 9pt" gives 9). Style words found anywhere in the string
    ''' are OR'ed in, so the example gives Arial 9 Bold. Any failure, such as a string without a
    ''' comma, returns the form's DefaultFont.
    ''' </summary>
    Public Function ToFont(ByVal fontTxt As String) As Font
        Try
            Dim pfontTxt() As String = fontTxt.Split(","c)
            Dim fnt As New Font(pfontTxt(0), CSng(Val(pfontTxt(1))))
            If fontTxt.Contains("Bold") Then : fnt = New Font(fnt, fnt.Style Or FontStyle.Bold) : End If
            If fontTxt.Contains("Italic") Then : fnt = New Font(fnt, fnt.Style Or FontStyle.Italic) : End If
            If fontTxt.Contains("Underline") Then : fnt = New Font(fnt, fnt.Style Or FontStyle.Underline) : End If
            If fontTxt.Contains("Strikeout") Then : fnt = New Font(fnt, fnt.Style Or FontStyle.Strikeout) : End If
            Return fnt
        Catch ex As Exception
            Return DefaultFont
        End Try

    End Function
    ''' <summary>
    ''' The inverse of ToFont: Arial 9.75 Bold Italic becomes "Arial, 9.75pt, Bold, Italic". The
    ''' invariant culture keeps a dot as the decimal sign, which Val needs to read the size back.
    ''' </summary>
    Public Function ToDescription(ByVal fnt As Font) As String
        Return fnt.Name & ", " & fnt.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) & "pt, " & fnt.Style.ToString
    End Function
    Private Sub dgvFieldProperties_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvFieldProperties.CellFormatting
        CommonFunctionsHelper.ComboCellShowItemText(dgvFieldProperties(e.ColumnIndex, e.RowIndex), e)
        ' The whole row turns pink whenever the value cell of that row carries error text, and
        ' goes back to the default colour once the text is cleared.
        If dgvFieldProperties(Me.PropertyValue.Name, e.RowIndex).ErrorText = "" Then
            dgvFieldProperties.Rows(e.RowIndex).DefaultCellStyle.BackColor = Nothing
        Else
            dgvFieldProperties.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.LightPink
        End If
    End Sub
    Private Sub MyDGVFieldProperties_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvFieldProperties.CurrentCellDirtyStateChanged
        ' Check box and combo values are committed as soon as the cell becomes dirty, so their
        ' change is saved without leaving the cell; text cells wait for the normal end of the
        ' edit.
        If dgvFieldProperties.CurrentCell.ColumnIndex = PropertyValue.Index Then
            If TypeOf dgvFieldProperties.CurrentCell Is DataGridViewCheckBoxCell _
            OrElse TypeOf dgvFieldProperties.CurrentCell Is DataGridViewComboBoxCell Then
                dgvFieldProperties.CommitEdit(DataGridViewDataErrorContexts.Commit)
                dgvFieldProperties.EndEdit()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fires when a combo value matches none of its items. An empty guid means nothing has been
    ''' chosen yet, and any other value means the card or list it named was deleted. The value is
    ''' then reset to DBNull, and e.Cancel stops the default error dialog. This needs a selected
    ''' tree node whose Name parses as a guid, and it returns before setting error text when the
    ''' ColInfo row is missing or untyped.
    ''' </summary>
    Private Sub MyDGVFieldProperties_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgvFieldProperties.DataError
        ' in the combo box has wrong data select
        Dim cell As DataGridViewComboBoxCell = TryCast(dgvFieldProperties(e.ColumnIndex, e.RowIndex), DataGridViewComboBoxCell)
        If cell Is Nothing Then Return
        Dim sCurColInfo As DataRow = dtColInfo.Rows.Find(Guid.Parse(TreeViewExtColumns.SelectedNode.Name))
        If sCurColInfo Is Nothing OrElse IsDBNull(sCurColInfo("ColType")) Then Exit Sub
        Dim sCurColType As Integer = CInt(sCurColInfo("ColType"))
        Select Case dgvFieldProperties(Me.PropertyKey.Name, e.RowIndex).Value.ToString
            Case "FieldViewOnCardGuid"    'Card is Deleted
                If cell.Value IsNot Nothing AndAlso Not IsDBNull(cell.Value) _
                AndAlso cell.Value.ToString = Guid.Empty.ToString Then
                    cell.ErrorText = "Choose Card."
                Else
                    cell.ErrorText = "This Card has been deleted."
                End If
            Case "ColLinkedList"    'List is deleted
                If cell.Value IsNot Nothing AndAlso Not IsDBNull(cell.Value) _
                AndAlso cell.Value.ToString = Guid.Empty.ToString Then
                    cell.ErrorText = "Choose a new list."
                Else
                    cell.ErrorText = "This list has been deleted."
                End If
            Case Else
        End Select
        cell.Value = DBNull.Value
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Holding the editing controls in these fields is what lets their TextChanged and
    ''' SelectionChangeCommitted handlers below run. The name text box is kept only for ColName and
    ''' CardName rows and is cleared for every other text row, so editing other text never renames
    ''' the tree node.
    ''' </summary>
    Private Sub MyDGVFieldProperties_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgvFieldProperties.EditingControlShowing
        'Get a reference to the ComboBox column on the current row.
        If TypeOf e.Control Is ComboBox Then
            If GetPropertyKeyOfPropertyRow(dgvFieldProperties.CurrentCell.RowIndex) = "FieldViewOnCardGuid" Then
                dgvCbOnCardEditingControl = CType(dgvFieldProperties.EditingControl, DataGridViewComboBoxEditingControl)
            End If
        ElseIf TypeOf e.Control Is TextBox Then
            If GetPropertyKeyOfPropertyRow(dgvFieldProperties.CurrentCell.RowIndex) = "ColName" OrElse GetPropertyKeyOfPropertyRow(dgvFieldProperties.CurrentCell.RowIndex) = "CardName" Then
                dgvTbFieldNameEditingControl = CType(dgvFieldProperties.EditingControl, DataGridViewTextBoxEditingControl)
            Else
                dgvTbFieldNameEditingControl = Nothing
            End If
        End If
    End Sub
#End Region

#Region "FieldNameTextBoxSyncToTreeView"
    Private Sub dgvTbFieldNameEditingControl_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvTbFieldNameEditingControl.TextChanged
        ' Each keystroke is copied to the selected node, so the tree shows the new name before the
        ' cell is committed.
        If TreeViewExtColumns.SelectedNode Is Nothing Then Exit Sub
        TreeViewExtColumns.SelectedNode.Text = dgvTbFieldNameEditingControl.Text
    End Sub
#End Region

#Region "OnCardComboMovesTheField"
    ''' <summary>
    ''' Choosing another card in the On Card combo moves the selected field to the end of that card;
    ''' the order state saves its card and order, as the arrow buttons do.
    ''' </summary>
    Private Sub dgvCbOnCardEditingControl_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvCbOnCardEditingControl.SelectionChangeCommitted
        Dim fieldNode As TreeNode = TreeViewExtColumns.SelectedNode
        ' A level 0 node is a card, so only field nodes are moved.
        If fieldNode Is Nothing OrElse fieldNode.Level = 0 OrElse dgvCbOnCardEditingControl.SelectedValue Is Nothing Then Exit Sub
        ' The combo's selected value is looked up as the key of a top-level node, so card nodes
        ' must be named by that value.
        Dim cardNode As TreeNode = TreeViewExtColumns.Nodes(dgvCbOnCardEditingControl.SelectedValue.ToString)
        If cardNode Is Nothing OrElse cardNode Is fieldNode.Parent Then Exit Sub
        ' The node is removed before it is added because a TreeNode can belong to only one
        ' collection; Add places it last under the new card. The order is saved before the node is
        ' reselected.
        fieldNode.Remove()
        cardNode.Nodes.Add(fieldNode)
        SaveFieldAndCardOrderState()
        TreeViewExtColumns.SelectedNode = fieldNode
    End Sub
#End Region


#Region "FontChanged"

    Private Sub MyDGVFieldProperties_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvFieldProperties.FontChanged
        If EventLock Then Exit Sub
        Dim dgv As DataGridView = dgvFieldProperties
        ' Row height follows the font; for example, a font height of 15 gives CInt(15 * 1.3 + 6) =
        ' CInt(25.5) = 26. The height is set on the template for new rows and copied to every
        ' existing row.
        dgv.RowTemplate.Height = CInt(dgv.Font.Height * 1.3 + 6)
        'bold the field (column) name:
        Dim nameCell As DataGridViewCell = GetPropertyValueCell("ColName")
        If nameCell IsNot Nothing Then nameCell.Style.Font = New Font(dgv.Font, FontStyle.Bold)
        For Each r As DataGridViewRow In dgv.Rows
            r.Height = dgv.RowTemplate.Height
        Next
    End Sub

    Private Function GetPropertyValueCell(ByVal propKey As String) As DataGridViewCell
        ' Linear search on the key column that returns the value cell of the first matching row,
        ' or Nothing.
        For Each r As DataGridViewRow In dgvFieldProperties.Rows
            If r.Cells(Me.PropertyKey.Name).Value.ToString = propKey Then
                Return r.Cells(Me.PropertyValue.Name)
            End If
        Next
        Return Nothing
    End Function

#End Region


#Region "LayoutAndSchemaChngOnDelete"


    Private Sub MyDGVFieldProperties_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles dgvFieldProperties.MouseEnter
        ' Outside edit mode, the grid takes focus whenever the mouse enters it.
        If AppVars.AppInEditMode Then Exit Sub
        dgvFieldProperties.Focus()
    End Sub

#End Region


#Region "HelpSplitter"

    Private Sub TreeViewExtColumns_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeViewExtColumns.BeforeSelect
        ' Ends any pending edit while the old node is still the selected one, before the selection
        ' moves.
        dgvFieldProperties.EndEdit()
    End Sub
    Private Sub btnCloseHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseHelp.Click
        ' Hides the help panel by collapsing the second panel of the right splitter.
        SplitContainerRight.Panel2Collapsed = True

    End Sub

    Private Sub dgvFieldProperties_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvFieldProperties.SelectionChanged
        ' Mono's Rows.Add selects the new row before it sets its values, so the rows are read only
        ' once PreparePropertiesGrid is done and EventLock cleared.
        If EventLock Then Exit Sub
        ' Help text is shown only when exactly one row is selected; any other selection clears it.
        If dgvFieldProperties.SelectedRows.Count = 1 Then
            Dim dr As DataGridViewRow = dgvFieldProperties.SelectedRows(0)
            Dim pKey As String = dgvFieldProperties(Me.PropertyKey.Name, dr.Index).Value.ToString
            LabelHelp.Text = GetPropertyHelp(pKey)
        Else
            LabelHelp.Text = ""
        End If
    End Sub
#End Region


    Private Sub TreeViewExtColumns_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeViewExtColumns.GotFocus
    End Sub

    Private Class CellProperties


    End Class
End Class
