' Writes edits made in the property grid back into the form's card, column, column-view and
' field-view data rows, all keyed by CurNodeGuid. SavePropertyCellChange reads the property name,
' style flag and source from the edited grid row. It then converts the new value according to the
' property and, for typed default, minimum and maximum values, according to the column type. Often
' it writes the converted value back into the cell, so the grid shows what was stored. Renames go
' through the two Normalize functions, which share one uniqueness search, and also update the
' selected tree node's text.
Imports System.Globalization

Partial Public Class ListColumnsAndFieldsForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves one edited value cell. Each of the four rows can be Nothing when its table has no row
    ''' for CurNodeGuid, so the Case that runs needs the row it writes to.
    ''' </summary>
    Private Sub SavePropertyCellChange(ByVal cell As DataGridViewCell)
        If cell.Value Is Nothing Then Exit Sub
        Dim selTreeNode As TreeNode = TreeViewExtColumns.SelectedNode
        ' The design is flagged as changed before any later check, so the early exits below still
        ' leave the flag set.
        MyDesignChanged = True

        ' Rows.Find looks up each table by its primary key and returns Nothing when no row
        ' matches.
        Dim curCardData As DataRow = dtCardInfo.Rows.Find(CurNodeGuid)
        Dim curColData As DataRow = dtColInfo.Rows.Find(CurNodeGuid)
        Dim curColViewData As DataRow = dtColViewInfo.Rows.Find(CurNodeGuid)
        Dim curFieldViewData As DataRow = dtFieldViewInfo.Rows.Find(CurNodeGuid)

        ' Name, style flag and source are read from the other columns of the row that holds the
        ' edited cell.
        Dim propertyName As String = dgvFieldProperties.Item(PropertyKey.Name, cell.RowIndex).Value.ToString()
        Dim propInStyle As String = dgvFieldProperties.Item(PropertyInStyle.Name, cell.RowIndex).Value.ToString()
        Dim propSource As String = dgvFieldProperties.Item(PropertySource.Name, cell.RowIndex).Value.ToString()
        Dim colT As ColTypesEnum = ColTypesEnum.NotSet
        ' Properties from any source other than "X" need the column's type, and nothing is saved
        ' when there is no column row or its ColType is null. For "X" properties colT stays
        ' NotSet.
        If propSource <> "X" Then
            If curColData Is Nothing OrElse IsDBNull(curColData("ColType")) Then Exit Sub
            colT = CInt(curColData("ColType"))
        End If
        Select Case propertyName
            Case "CardName"
                ' Cleaned and made unique first, so the grid, the data row and the tree node all
                ' show the same final name.
                cell.Value = NormalizeCardName(CurNodeGuid, cell.Value)
                curCardData(propertyName) = cell.Value.ToString
                If Not selTreeNode Is Nothing Then selTreeNode.Text = cell.Value.ToString
            Case "ColName"
                cell.Value = NormalizeColName(CurNodeGuid, colT, cell.Value)
                curColData(propertyName) = cell.Value.ToString
                If Not selTreeNode Is Nothing Then selTreeNode.Text = cell.Value.ToString
            Case "ColDecimalPlaces"
                Dim tmp As Byte
                ' A failed parse leaves tmp at 0, so "300" or "-2" (outside Byte) is stored and
                ' shown as 0.
                Byte.TryParse(cell.Value.ToString, tmp)
                curColData(propertyName) = tmp
                cell.Value = tmp.ToString()
            Case "ColIdSeed", "ColIdIncrement", "ColIdLastVal"
                Dim tmp As Long
                Long.TryParse(cell.Value.ToString, tmp)
                ' Negative input is stored as its absolute value: "-5" becomes 5. Text that does
                ' not parse becomes 0.
                curColData(propertyName) = Math.Abs(tmp)
                cell.Value = Math.Abs(tmp).ToString
            Case "FieldViewOnCardGuid"

            Case "ColViewWidth"
                ' Val reads only the leading number, so "120px" gives 120. Math.Abs removes a
                ' sign.
                curColViewData(propertyName) = Math.Abs(CInt(Val(cell.Value.ToString)))
                cell.Value = CInt(curColViewData(propertyName))
            Case "FieldViewWidthPer", "FieldViewHeightPer"
                ' The value is made positive before it is clamped to 0..100, so "150" gives 100
                ' and "-30" gives 30. The cell then shows it with a percent sign, as "30%".
                curFieldViewData(propertyName) = CByte(Math.Max(Math.Min(Math.Abs( _
                                                    Int(Val(cell.Value.ToString))), 100), 0))
                cell.Value = curFieldViewData(propertyName).ToString() & "%"
            Case "FieldViewWidth", "FieldViewHeight"
                curFieldViewData(propertyName) = Math.Abs(CInt(Val(cell.Value.ToString)))
                cell.Value = CInt(curFieldViewData(propertyName))
            Case "ColDefValue", "ColMinValue", "ColMaxValue"
                ' Clearing the cell clears the stored value and skips the type-specific conversion
                ' below.
                If cell.Value Is Nothing OrElse cell.Value.ToString = "" Then
                    curColData(propertyName) = ""
                    Exit Sub
                End If
                Select Case colT
                    Case ColTypesEnum.Text
                        ' Text defaults are cut to 4000 characters, and the cut value is shown
                        ' back.
                        curColData(propertyName) = Strings.Left(cell.Value.ToString, 4000)
                        cell.Value = curColData(propertyName).ToString
                    Case ColTypesEnum.Int4
                        ' Input is parsed with the app's decimal separator and the column's own
                        ' thousands separator. A fresh NumberFormatInfo is used for output, so
                        ' stored text does not depend on the machine culture.
                        Dim nfiWork As New NumberFormatInfo
                        Dim nfiWorkForParse As New NumberFormatInfo
                        nfiWorkForParse.NumberDecimalSeparator = DecPointStr
                        If Not IsDBNull(curColData("ColThousandsSep")) Then
                            nfiWorkForParse.NumberGroupSeparator = curColData("ColThousandsSep").ToString()
                        End If
                        If Not IsDBNull(curColData("ColFormat")) Then
                            Dim tmp As String = curColData("ColFormat").ToString()

                        End If
                        Try
                            If cell.Value.ToString().Contains("%") Then
                                ' A trailing "%" means a fraction: "50%" parses to 50, and "/" is
                                ' floating division, so it becomes 0.5 (not 0) and is stored in P0
                                ' percent format.
                                curColData(propertyName) = (Int32.Parse(cell.Value.ToString().Trim("%"c), NumberStyles.Integer Or NumberStyles.AllowThousands, nfiWorkForParse) / 100).ToString("P0", nfiWork)
                            Else
                                curColData(propertyName) = Int32.Parse(cell.Value.ToString(), NumberStyles.Integer Or NumberStyles.AllowThousands, nfiWorkForParse).ToString(nfiWork)
                            End If
                        Catch ex As Exception
                            curColData(propertyName) = ""
                            cell.Value = ""
                        End Try
                    Case ColTypesEnum.Money
                        Dim nfiWork As New NumberFormatInfo
                        Dim nfiWorkForParse As New NumberFormatInfo
                        nfiWorkForParse.NumberDecimalSeparator = DecPointStr
                        If Not IsDBNull(curColData("ColThousandsSep")) Then
                            nfiWorkForParse.NumberGroupSeparator = curColData("ColThousandsSep").ToString()
                        End If
                        If Not IsDBNull(curColData("ColFormat")) Then
                            Dim tmp As String = curColData("ColFormat").ToString()

                        End If
                        Try
                            If cell.Value.ToString().Contains("%") Then
                                ' Decimal.Parse with its default number style accepts a sign,
                                ' group separators and a decimal point. Percent input keeps four
                                ' decimals through P4.
                                curColData(propertyName) = (Decimal.Parse(cell.Value.ToString().Trim("%"c), nfiWorkForParse) / 100).ToString("P4", nfiWork)
                            Else
                                curColData(propertyName) = Decimal.Parse(cell.Value.ToString(), nfiWorkForParse).ToString(nfiWork)
                            End If
                        Catch ex As Exception
                            curColData(propertyName) = ""
                            cell.Value = ""
                        End Try
                    Case ColTypesEnum.CheckBox
                        ' "true" and "y" match in any letter case, and "1" matches exactly. Any
                        ' other text is stored as "0". The cell itself is left as typed.
                        If cell.Value.ToString().ToUpper() = "TRUE" _
                        OrElse cell.Value.ToString().ToUpper() = "Y" _
                        OrElse cell.Value.ToString() = "1" Then
                            curColData(propertyName) = "1"
                        Else
                            curColData(propertyName) = "0"
                        End If
                    Case ColTypesEnum.DateTime
                        Dim info As New DateTimeFormatInfo
                        ' Dates are typed in the column's ColDateTimeFormat (yyyy/MM/dd when null)
                        ' and always stored as yyyy/MM/dd with the invariant culture. For example,
                        ' input in dd.MM.yyyy form is rewritten year first.
                        Dim SaveFormat As String = "yyyy/MM/dd"
                        Dim ParseFormat As String = SaveFormat
                        If Not IsDBNull(curColData("ColDateTimeFormat")) Then
                            ParseFormat = curColData("ColDateTimeFormat").ToString()
                        End If
                        Try
                            curColData(propertyName) = _
                                System.DateTime.ParseExact(cell.Value.ToString(), ParseFormat, info).ToString(SaveFormat, CultureInfo.InvariantCulture)
                        Catch ex As Exception
                            curColData(propertyName) = ""
                            cell.Value = ""
                        End Try
                End Select
            ' Yes/No flags are stored as Booleans taken straight from the check box cell's value.
            Case "ColRequiredYN", "ColFieldHiddenYN", "ColWordWrapYN", "ColFieldNameAboveYN", _
                "ColDisplayFieldNameYN", "ColAutocompleteYN", "ColCheckBoxVisibleWhenOffYN", _
                "ColFieldSeparatorYN", "ColHiddenYN", "ColIsKeyYN", "ColShowCalcButtonYN", _
                "ColShowOnSnippetYN", "ColValueIsUniqueYN", "ColUsedForRowColorYN", "ColUsedForRowIconYN"
                If cell.Value Is Nothing Then
                    curColData(propertyName) = False
                Else
                    curColData(propertyName) = CBool(cell.Value)
                End If
            Case "ColViewWordWrapYN"
                If cell.Value Is Nothing Then
                    curColViewData(propertyName) = False
                Else
                    curColViewData(propertyName) = CBool(cell.Value)
                End If
            Case "FieldViewFlowBreakYN", "FieldViewWordWrapYN"
                If cell.Value Is Nothing Then
                    curFieldViewData(propertyName) = False
                Else
                    curFieldViewData(propertyName) = CBool(cell.Value)
                End If
            ' Only the first three characters of the currency are kept, and the cut value is shown
            ' back in the cell.
            Case "ColCurrency"
                If cell.Value Is Nothing Then
                    curColData(propertyName) = ""
                Else
                    curColData(propertyName) = Strings.Left(cell.Value.ToString(), 3)
                End If
                cell.Value = curColData(propertyName)
            Case "ColFormat", "ColHint"
                If cell.Value Is Nothing Then
                    curColData(propertyName) = ""
                Else
                    curColData(propertyName) = cell.Value.ToString()
                End If
            Case "ColDateTimeFormat"
                ' With no selection, the first item in the drop-down list is stored.
                Dim combo As DataGridViewComboBoxCell = CType(cell, DataGridViewComboBoxCell)
                If cell.Value Is Nothing Then
                    curColData(propertyName) = combo.Items(0).ToString
                Else
                    curColData(propertyName) = cell.Value.ToString
                End If
            ' The text is stored as the position of the matching item among the first three items.
            ' Text that matches none of them leaves the stored value unchanged.
            Case "ColAggregateFunction", "ColLinkRelation"
                Dim combo As DataGridViewComboBoxCell = CType(cell, DataGridViewComboBoxCell)
                If cell.Value Is Nothing Then
                    curColData(propertyName) = 0
                ElseIf cell.Value.ToString = combo.Items(0).ToString Then
                    curColData(propertyName) = 0
                ElseIf cell.Value.ToString = combo.Items(1).ToString Then
                    curColData(propertyName) = 1
                ElseIf cell.Value.ToString = combo.Items(2).ToString Then
                    curColData(propertyName) = 2
                End If
            ' Item 0, or any unmatched text, stores "" (no separator). Items 1 to 3 store a space,
            ' a comma or a period. The Int4 and Money branches above read this value as the group
            ' separator for parsing.
            Case "ColThousandsSep"
                Dim combo As DataGridViewComboBoxCell = CType(cell, DataGridViewComboBoxCell)
                If cell.Value Is Nothing Then
                    curColData(propertyName) = ""
                Else
                    Select Case cell.Value.ToString
                        Case combo.Items(1).ToString
                            curColData(propertyName) = " "
                        Case combo.Items(2).ToString
                            curColData(propertyName) = ","
                        Case combo.Items(3).ToString
                            curColData(propertyName) = "."
                        Case Else
                            curColData(propertyName) = ""
                    End Select
                End If
            Case "ColCase", "ColUsedInCalendar", "ColStyle" 'combobox
                If cell.Value Is Nothing Then

                    curColData(propertyName) = 0

                Else
                    ' These drop-downs are stored as the index GetCellDropDownSelectedIndex
                    ' returns, not as the displayed text.
                    curColData(propertyName) = GetCellDropDownSelectedIndex(cell)
                End If
            Case "ColFont"
                If cell.Value Is Nothing Then
                    curColData(propertyName) = ""
                Else
                    curColData(propertyName) = cell.Value.ToString()
                End If
            Case "ColBackColor"
                ' The color is taken from the cell's Tag as an Integer, not from its displayed
                ' value. A cell without a Tag stores 0.
                If Not cell.Tag Is Nothing Then
                    curColData(propertyName) = CType(cell.Tag, Integer)
                Else
                    curColData(propertyName) = 0
                End If
            Case "FieldViewLinkedListView"
                curFieldViewData(propertyName) = cell.Value
            Case "ColLinkedList"
                curColData(propertyName) = cell.Value
            Case "ColFormula"
                If cell.Value Is Nothing Then Exit Sub
                ' The formula is stored in the form GetMachineFormula returns, not as typed.
                curColData(propertyName) = GetMachineFormula(cell.Value.ToString)
            Case "ColValidationStr"
                If cell.Value Is Nothing Then Exit Sub
                ' The column row is passed along with the text, so the conversion can use the
                ' column's other settings.
                curColData(propertyName) = CommonFunctionsHelper.GetMachineValidationStr(cell.Value.ToString, curColData)
            Case Else
                ' An unknown property only shows a message. Nothing is stored, but MyDesignChanged
                ' is already set.
                MsgBox("Property not supported")

        End Select

    End Sub

    ''' <summary>
    ''' An empty name becomes "New &lt;type&gt; Column". Otherwise the name is cut to 200
    ''' characters, then trimmed and stripped of symbols, so the result can be shorter. For example,
    ''' "  Price$ " becomes "Price", and if another column already has that name it becomes "Price
    ''' (1)".
    ''' </summary>
    Private Function NormalizeColName(ByVal colGuid As Guid, ByVal colType As ColTypesEnum, ByVal value As Object) As String

        If value Is Nothing OrElse value.ToString.Trim() = "" Then
            value = GetUniqueStrNameFromDataTable("New " & colType.ToString & " Column", colGuid, _
                                                   dtColInfo, "ColName", "ColGuid")
        Else
            If value.ToString.Length() > 200 Then
                value = Strings.Left(value.ToString, 200)
            End If
        End If
        value = value.ToString().Trim()
        ' Each character of this string is removed wherever it appears in the name.
        Dim invalidSymbols As String = "!@#$%^&*,.?;:'[]{}|\/<>"
        For n As Integer = 0 To invalidSymbols.Length() - 1
            value = value.ToString().Replace(invalidSymbols.Chars(n), "")
        Next
        Return GetUniqueStrNameFromDataTable(value.ToString(), colGuid, dtColInfo, "ColName", "ColGuid")

    End Function
    ''' <summary>
    ''' Works like NormalizeColName, but on the card table, with a 99-character cut and "New Card"
    ''' as the name for empty input.
    ''' </summary>
    Private Function NormalizeCardName(ByVal cardGuid As Guid, ByVal value As Object) As String
        If value Is Nothing OrElse value.ToString.Trim() = "" Then
            value = GetUniqueStrNameFromDataTable("New Card", cardGuid, dtCardInfo, "CardName", "CardGUID")
        Else
            If value.ToString.Length() > 99 Then
                value = Strings.Left(value.ToString, 99)
            End If
        End If
        value = value.ToString().Trim()
        Dim invalidSymbols As String = "!@#$%^&*,.?;:'[]{}|\/<>"
        For n As Integer = 0 To invalidSymbols.Length() - 1
            value = value.ToString().Replace(invalidSymbols.Chars(n), "")
        Next
        Return GetUniqueStrNameFromDataTable(value.ToString(), cardGuid, dtCardInfo, "CardName", "CardGUID")
    End Function
    ''' <summary>
    ''' Tries value itself, then "value (1)", "value (2)" and so on, and returns the first candidate
    ''' that no other row uses. A row whose g column equals g does not count, so a node can keep its
    ''' own name. For example, "Card" with other rows named "Card" and "Card (1)" returns "Card
    ''' (2)".
    ''' </summary>
    Private Shared Function GetUniqueStrNameFromDataTable( _
                    ByVal value As String, _
                    ByVal g As Guid, _
                    ByVal dt As DataTable, _
                    ByVal VcolName As String, _
                    ByVal GcolName As String) As String
        Dim tmpValue As String = value & " ({0})"
        Dim Value2 As String
        Dim numN As Integer = -1
        Dim tmpFl As Boolean = False
        Do
            numN += 1
            If numN = 0 Then
                Value2 = value
            Else
                Value2 = String.Format(tmpValue, numN)
            End If
            For Each r As DataRow In dt.Rows
                ' Fields of deleted rows cannot be read, so those rows are skipped. So are rows
                ' with a null name.
                If r.RowState = DataRowState.Deleted Then Continue For
                If IsDBNull(r(VcolName)) Then Continue For
                ' Continue Do jumps to the loop test while tmpFl is still False, so the next
                ' numbered candidate is tried.
                If r(VcolName).ToString = Value2 AndAlso CType(r(GcolName), Guid) <> g Then Continue Do
            Next
            ' Reached only when a full scan finds no clash, which ends the loop.
            tmpFl = True
        Loop While Not tmpFl
        Return Value2

    End Function

    ''' <summary>
    ''' Returns the GUID of the first list whose name matches exactly, or Guid.Empty when none
    ''' matches.
    ''' </summary>
    Private Function GetListGuid(ByVal listName As String) As Guid
        For Each r As DataRow In TreeData.dtListInfo.Rows
            If r("ListName").ToString() = listName Then
                Return CType(r("ListGUID"), Guid)
            End If
        Next
        Return System.Guid.Empty
    End Function

    ''' <summary>
    ''' Same lookup as GetListGuid, but in the category-list table. Guid.Empty means no match.
    ''' </summary>
    Private Function GetCatListGuid(ByVal catlistName As String) As Guid
        For Each r As DataRow In TreeData.dtCatListInfo.Rows
            If r("CatListName").ToString() = catlistName Then
                Return CType(r("CatListGUID"), Guid)
            End If
        Next
        Return System.Guid.Empty
    End Function
End Class
