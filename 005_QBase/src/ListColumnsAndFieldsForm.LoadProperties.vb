Imports System.Data.SqlClient
Imports GemBox.Spreadsheet
Imports System.Globalization
Imports BizImpExpLib

Partial Public Class ListColumnsAndFieldsForm
    Inherits Form

#Region " Standard Methods "

    Private Sub LoadProperties(ByVal colGuid As Guid)

        Dim colTypeEnum As ColTypesEnum
        Dim foundDr As DataRow
        Dim foundViewInfoDr As DataRow
        Dim foundFieldInfoDr As DataRow
        Dim legibleValue As String

        ' Rows.Find needs a primary key on the column guid. Without one it throws instead of
        ' returning Nothing.
        foundDr = dtColInfo.Rows.Find(colGuid)
        'if column does not exist or ColType is NULL, exit
        If foundDr Is Nothing OrElse IsDBNull(foundDr("ColType")) Then
            ' Leaving here, before SuspendLayout, keeps the suspend and resume calls paired.
            Exit Sub
        Else
            colTypeEnum = CType(foundDr("ColType"), ColTypesEnum)
        End If

        ' Cases that read these two rows need a row with this column guid in each table.
        foundViewInfoDr = dtColViewInfo.Rows.Find(colGuid)
        foundFieldInfoDr = dtFieldViewInfo.Rows.Find(colGuid)

        Me.dgvFieldProperties.SuspendLayout()

        'fill the property values from the current row
        For Each dgvr As DataGridViewRow In Me.dgvFieldProperties.Rows

            ' The key, style and source cells must all hold values, because ToString on an empty
            ' cell throws.
            Dim propName As String = dgvr.Cells(Me.PropertyKey.Name).Value.ToString
            Dim propInStyle As String = dgvr.Cells(Me.PropertyInStyle.Name).Value.ToString
            Dim propSource As String = dgvr.Cells(Me.PropertySource.Name).Value.ToString

            Dim inStyle As String = ""

            ' If more than one button is checked, the later test wins, so F beats C and C beats G.
            ' With none checked, only rows with an empty style, or "H" rows in power mode, can
            ' match.
            If Me.tsbtnStyleGeneral.Checked = True Then
                inStyle = "G"
            End If
            If Me.tsbtnStyleForListColumns.Checked = True Then
                inStyle = "C"
            End If
            If Me.tsbtnStyleForEntryFields.Checked = True Then
                inStyle = "F"
            End If

            If propSource <> "X" Then

                ' "H" rows show in every style mode, but only in power mode.
                If inStyle = propInStyle OrElse (propInStyle = "H" AndAlso AppVars.PowerMode = True) Then

                    If IsPropertyRequired(propName, colTypeEnum) = True Then

                        dgvr.Visible = True

                        Dim propValueCell As DataGridViewCell = dgvr.Cells(Me.PropertyValue.Name)

                        Select Case propName
                            Case "ColName"
                                propValueCell.Value = foundDr(propName)

                            Case "ColGuid"
                                propValueCell.Value = foundDr(propName)

                            Case "ColType"

                                propValueCell.Value = GetLegibleFieldTypeName(colTypeEnum)

                            Case "ColOrder"
                                ' Orders are stored zero-based and shown one-based, so a stored 0
                                ' shows as 1. Integer.MaxValue marks an unordered column and shows
                                ' blank.
                                If IsDBNull(foundDr(propName)) OrElse CInt(foundDr(propName)) = Integer.MaxValue Then
                                    propValueCell.Value = ""
                                Else
                                    propValueCell.Value = CInt(foundDr(propName)) + 1
                                End If

                            Case "ColDecimalPlaces"
                                If IsDBNull(foundDr(propName)) Then
                                    ' Null decimal places show as 10.
                                    propValueCell.Value = 10
                                Else
                                    propValueCell.Value = foundDr(propName)
                                End If

                            Case "ColIdSeed", "ColIdIncrement", "ColIdLastVal"
                                If IsDBNull(foundDr(propName)) Then
                                    ' Null identity settings show as -1.
                                    propValueCell.Value = -1
                                Else
                                    propValueCell.Value = foundDr(propName)
                                End If

                            Case "ColViewOrder"
                                If IsDBNull(foundViewInfoDr(propName)) OrElse CInt(foundViewInfoDr(propName)) = Integer.MaxValue Then
                                    propValueCell.Value = ""
                                Else
                                    propValueCell.Value = CInt(foundViewInfoDr(propName)) + 1
                                End If

                            Case "FieldViewOrder"
                                If IsDBNull(foundFieldInfoDr(propName)) OrElse CInt(foundFieldInfoDr(propName)) = Integer.MaxValue Then
                                    propValueCell.Value = ""
                                Else
                                    propValueCell.Value = CInt(foundFieldInfoDr(propName)) + 1
                                End If

                            Case "FieldViewOnCardGuid"
                                'ViewOnGuid is a combobox

                                Dim propValueComboBoxCell As DataGridViewComboBoxCell = propValueCell

                                If IsDBNull(foundFieldInfoDr(propName)) Then
                                    propValueCell.Value = Nothing
                                Else
                                    propValueCell.Value = foundFieldInfoDr(propName)
                                    propValueCell.Tag = foundFieldInfoDr(propName)
                                End If

                            Case "ColViewWidth"

                                If IsDBNull(foundViewInfoDr(propName)) Then
                                    ' A null width shows as 0.
                                    propValueCell.Value = 0
                                Else
                                    propValueCell.Value = foundViewInfoDr(propName)
                                End If

                            Case "FieldViewWidth", "FieldViewHeight"
                                If IsDBNull(foundFieldInfoDr(propName)) Then
                                    propValueCell.Value = 0
                                Else
                                    propValueCell.Value = foundFieldInfoDr(propName)
                                End If

                            Case "FieldViewWidthPer", "FieldViewHeightPer"
                                ' A null value or anything over 100 shows as "100%". A stored 40
                                ' shows as "40%".
                                If IsDBNull(foundFieldInfoDr(propName)) OrElse CInt(foundFieldInfoDr(propName)) > 100 Then
                                    propValueCell.Value = "100%"
                                Else
                                    propValueCell.Value = foundFieldInfoDr(propName).ToString & "%"
                                End If

                            Case "ColHint"
                                If IsDBNull(foundDr(propName)) Then
                                    propValueCell.Value = ""
                                Else
                                    propValueCell.Value = foundDr(propName).ToString
                                End If

                            Case "ColFormat"
                                If IsDBNull(foundDr(propName)) Then
                                    ' A null format shows as "G".
                                    propValueCell.Value = "G"
                                Else
                                    propValueCell.Value = foundDr(propName).ToString
                                End If

                            Case "ColCurrency"
                                If IsDBNull(foundDr(propName)) Then
                                    ' A null currency shows as "$".
                                    propValueCell.Value = "$"
                                Else
                                    propValueCell.Value = foundDr(propName).ToString
                                End If

                            Case "ColDateTimeFormat"
                                'datetime format is a combobox

                                Dim propValueComboBoxCell As DataGridViewComboBoxCell = propValueCell

                                If IsDBNull(foundDr(propName)) Then
                                    ' Null falls back to the first item.
                                    propValueCell.Value = propValueComboBoxCell.Items(0)
                                Else
                                    propValueCell.Value = foundDr(propName).ToString
                                End If

                            Case "ColAggregateFunction", "ColLinkRelation"
                                'aggregate function & link relation are comboboxes

                                Dim propValueComboBoxCell As DataGridViewComboBoxCell = propValueCell

                                If IsDBNull(foundDr(propName)) Then
                                    propValueCell.Value = propValueComboBoxCell.Items(0)
                                Else
                                    ' The stored value is an index into the combo's items, so the
                                    ' item order must match the stored numbers. An index past the
                                    ' last item throws.
                                    propValueCell.Value = propValueComboBoxCell.Items(CInt(foundDr(propName)))
                                End If

                            Case "ColThousandsSep"
                                'ThousandsSep is a combobox

                                Dim propValueComboBoxCell As DataGridViewComboBoxCell = propValueCell

                                If IsDBNull(foundDr(propName)) Then
                                    propValueCell.Value = propValueComboBoxCell.Items(0)
                                Else
                                    ' Space, comma and dot map to items 1 to 3. Any other
                                    ' separator falls back to item 0, the same as null.
                                    Select Case foundDr(propName).ToString
                                        Case " "
                                            propValueCell.Value = propValueComboBoxCell.Items(1)
                                        Case ","
                                            propValueCell.Value = propValueComboBoxCell.Items(2)
                                        Case "."
                                            propValueCell.Value = propValueComboBoxCell.Items(3)
                                        Case Else
                                            propValueCell.Value = propValueComboBoxCell.Items(0)
                                    End Select
                                End If

                            Case "ColDefValue", "ColMinValue", "ColMaxValue"
                                ' Null and empty text both show blank without any parsing.
                                If IsDBNull(foundDr(propName)) OrElse foundDr(propName).ToString = "" Then
                                    propValueCell.Value = ""
                                Else
                                    'formatting here is required to show line with the correct format
                                    Select Case colTypeEnum
                                        Case ColTypesEnum.Text
                                            propValueCell.Value = foundDr(propName)

                                        Case ColTypesEnum.Int4
                                            Dim df As New System.Globalization.NumberFormatInfo
                                            Dim nf As New System.Globalization.NumberFormatInfo

                                            Dim fmtstring As String = "N0"
                                            nf.NumberDecimalSeparator = DecPointStr
                                            ' The column's own separator and format drive the
                                            ' display. Without them the group separator keeps the
                                            ' NumberFormatInfo default and the format stays "N0".
                                            If Not IsDBNull(foundDr("ColThousandsSep")) Then
                                                nf.NumberGroupSeparator = foundDr("ColThousandsSep").ToString
                                            End If
                                            If Not IsDBNull(foundDr("ColFormat")) Then
                                                fmtstring = foundDr("ColFormat").ToString
                                            End If

                                            If foundDr(propName).ToString.Contains("%") = True Then
                                                ' Percent defaults are stored as whole percentages
                                                ' and shown as fractions. For example, "200%" parses
                                                ' to 200, divides to 2 and is then formatted with
                                                ' the column format. VB "/" gives a Double here.
                                                ' Stored text is parsed with a fresh
                                                ' NumberFormatInfo and shown with DecPointStr and
                                                ' the column's thousands separator.
                                                propValueCell.Value = (Integer.Parse(foundDr(propName).ToString.Trim({"%"c, " "c}), df) / 100).ToString(fmtstring, nf)
                                            Else
                                                propValueCell.Value = Integer.Parse(foundDr(propName).ToString.Trim({" "c}), df).ToString(fmtstring, nf)
                                            End If

                                        Case ColTypesEnum.Money
                                            Dim df As New System.Globalization.NumberFormatInfo
                                            Dim nf As New System.Globalization.NumberFormatInfo

                                            Dim fmtstring As String = "G"
                                            nf.NumberDecimalSeparator = DecPointStr
                                            ' As for integers, except the fallback format here is
                                            ' "G".
                                            If Not IsDBNull(foundDr("ColThousandsSep")) Then
                                                nf.NumberGroupSeparator = foundDr("ColThousandsSep").ToString
                                            End If
                                            If Not IsDBNull(foundDr("ColFormat")) Then
                                                fmtstring = foundDr("ColFormat").ToString
                                            End If

                                            If foundDr(propName).ToString.Contains("%") = True Then
                                                ' This works the same as the integer case but in
                                                ' Decimal. For example, "12.5%" becomes 0.125
                                                ' exactly.
                                                propValueCell.Value = (Decimal.Parse(foundDr(propName).ToString.Trim({"%"c, " "c}), df) / 100D).ToString(fmtstring, nf)
                                            Else
                                                propValueCell.Value = Decimal.Parse(foundDr(propName).ToString.Trim({" "c}), df).ToString(fmtstring, nf)
                                            End If

                                        Case ColTypesEnum.CheckBox
                                            ' "true" in any letter case or "1" gives 1. Every
                                            ' other value gives 0.
                                            If foundDr(propName).ToString.ToUpper = "TRUE" OrElse foundDr(propName).ToString = "1" Then
                                                propValueCell.Value = 1
                                            Else
                                                propValueCell.Value = 0
                                            End If

                                        Case ColTypesEnum.DateTime
                                            Dim df As New System.Globalization.DateTimeFormatInfo
                                            Dim fmtstring As String = "yyyy/MM/dd"

                                            Dim dtFormat As String = fmtstring
                                            If Not IsDBNull(foundDr("ColDateTimeFormat")) Then
                                                dtFormat = foundDr("ColDateTimeFormat").ToString.Trim({" "c})
                                            End If

                                            ' Stored dates must be in the fixed "yyyy/MM/dd" form,
                                            ' or ParseExact throws. ColDateTimeFormat only affects
                                            ' how the value is shown.
                                            propValueCell.Value = DateTime.ParseExact(foundDr(propName).ToString.Trim({" "c}), fmtstring, df).ToString(dtFormat)

                                    End Select
                                End If

                            Case "ColRequiredYN", "ColFieldHiddenYN", "ColWordWrapYN", "ColFieldNameAboveYN", "ColDisplayFieldNameYN", "ColAutocompleteYN", "ColCheckBoxVisibleWhenOffYN", "ColFieldSeparatorYN", "ColHiddenYN", "ColIsKeyYN", "ColShowCalcButtonYN", "ColShowOnSnippetYN", "ColValueIsUniqueYN", "ColUsedForRowColorYN", "ColUsedForRowIconYN"
                                If IsDBNull(foundDr(propName)) Then
                                    propValueCell.Value = False
                                Else
                                    propValueCell.Value = foundDr(propName)
                                End If

                            Case "ColViewWordWrapYN"
                                If IsDBNull(foundViewInfoDr(propName)) Then
                                    propValueCell.Value = False
                                Else
                                    propValueCell.Value = foundViewInfoDr(propName)
                                End If

                            Case "FieldViewFlowBreakYN", "FieldViewWordWrapYN"
                                If IsDBNull(foundFieldInfoDr(propName)) Then
                                    propValueCell.Value = False
                                Else
                                    propValueCell.Value = foundFieldInfoDr(propName)
                                End If

                            Case "FieldViewLinkedListView"
                                'LinkedListView is a combobox

                                propValueCell.Value = Nothing

                                Dim propValueComboBoxCell As DataGridViewComboBoxCell = propValueCell

                                'get the id of the list from which to display the views
                                Dim FieldViewListGuid As Guid = Guid.Empty
                                ' Without a linked list, the filter uses Guid.Empty.
                                If Not IsDBNull(foundDr("ColLinkedList")) Then
                                    FieldViewListGuid = foundDr("ColLinkedList")
                                End If

                                dvListViewInfoCb.Sort = "ViewName ASC"
                                dvListViewInfoCb.RowFilter = String.Format("ListGUID = '{0}'", FieldViewListGuid)

                                'do this so the combo will be correctly updated
                                propValueComboBoxCell.DataSource = Nothing   ' do not delete! 
                                propValueComboBoxCell.DataSource = dvListViewInfoCb
                                propValueComboBoxCell.DisplayMember = "ViewName"
                                propValueComboBoxCell.ValueMember = "ViewGUID"

                                If IsDBNull(foundFieldInfoDr(propName)) Then
                                    propValueCell.Value = Nothing
                                Else
                                    propValueCell.Value = foundFieldInfoDr(propName)
                                End If
                                ' Tag keeps the stored value as it is, DBNull included, even when
                                ' Value is set to Nothing.
                                propValueCell.Tag = foundFieldInfoDr(propName)

                            Case "ColLinkedList"
                                'is a combobox
                                Dim propValueComboBoxCell As DataGridViewComboBoxCell = propValueCell

                                propValueCell.Value = Nothing

                                ' cannot add a link to this list (genlists only)
                                If colTypeEnum = ColTypesEnum.LinkToEntries OrElse colTypeEnum = ColTypesEnum.LinkToEntry Then
                                    dvListInfoCb.Sort = "ListName ASC"
                                    dvListInfoCb.RowFilter = String.Format("ListGUID <> '{0}'", myListGuid)

                                    'do this so the combo will be correctly updated
                                    propValueComboBoxCell.DataSource = Nothing  ' do not delete! 
                                    propValueComboBoxCell.DataSource = dvListInfoCb
                                    propValueComboBoxCell.DisplayMember = "ListName"
                                    propValueComboBoxCell.ValueMember = "ListGUID"

                                ElseIf colTypeEnum = ColTypesEnum.Category OrElse colTypeEnum = ColTypesEnum.Categories Then
                                    dvCatListInfoCb.Sort = "CatListName ASC"
                                    ' An empty filter offers every category list.
                                    dvCatListInfoCb.RowFilter = ""

                                    'do this so the combo will be correctly updated
                                    propValueComboBoxCell.DataSource = Nothing  ' do not delete! 
                                    propValueComboBoxCell.DataSource = dvCatListInfoCb
                                    propValueComboBoxCell.DisplayMember = "CatListName"
                                    propValueComboBoxCell.ValueMember = "CatListGUID"

                                End If

                                If IsDBNull(foundDr(propName)) Then
                                    propValueCell.Value = Nothing
                                Else
                                    propValueCell.Value = foundDr(propName)
                                End If
                                propValueCell.Tag = foundDr(propName)

                            Case "ColParentList"
                                'is a combobox
                                propValueCell.Value = GetListName(foundDr(propName).ToString)
                                propValueCell.Tag = foundDr(propName)

                            Case "ColFont"
                                If IsDBNull(foundDr(propName)) Then
                                    propValueCell.Value = ""
                                Else
                                    propValueCell.Value = foundDr(propName)
                                End If

                            Case "ColBackColor"
                                If IsDBNull(foundDr(propName)) Then
                                    ' Value holds an icon image, so the colour itself is kept in
                                    ' Tag as an ARGB integer. Null falls back to white.
                                    propValueCell.Value = CreateColorIcon(System.Drawing.Color.White)
                                    propValueCell.Tag = System.Drawing.Color.White.ToArgb
                                Else
                                    ' The stored value is an ARGB integer.
                                    propValueCell.Value = CreateColorIcon(System.Drawing.Color.FromArgb(CInt(foundDr(propName))))
                                    propValueCell.Tag = foundDr(propName)
                                End If

                            Case "ColFormula"
                                If IsDBNull(foundDr(propName)) Then
                                    propValueCell.Value = ""
                                Else
                                    ' The stored formula is converted to readable text for display
                                    ' only.
                                    legibleValue = GetLegibleFormula(foundDr(propName).ToString)
                                    propValueCell.Value = legibleValue
                                End If

                            Case "ColValidationStr"
                                If IsDBNull(foundDr(propName)) Then
                                    propValueCell.Value = ""
                                Else
                                    ' The whole column row is passed so the readable form can use
                                    ' the column's other settings.
                                    legibleValue = CommonFunctionsHelper.GetLegibleValidationStr(foundDr(propName).ToString, foundDr)
                                    propValueCell.Value = legibleValue
                                End If

                            Case Else
                                ' Unknown property names stay visible with a placeholder instead
                                ' of being hidden.
                                propValueCell.Value = "(not supported)"

                        End Select

                        ' Only rows that pass the source, style and type checks reach here and
                        ' stay visible. Every other row falls through and is hidden below.
                        Continue For

                    End If
                End If
            End If

            ' Reached when the source is "X", the style does not match, or the property does not
            ' apply to this column type.
            dgvr.Visible = False

        Next

        Me.dgvFieldProperties.ResumeLayout()

    End Sub

#End Region

End Class
