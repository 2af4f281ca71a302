' Fills one column of a list's DataTable with a text summary of the sub-entries linked to each
' row. The constructor reads the column's ColInfo and FieldViewInfo rows and follows them to the
' linked list and the linked view. It then loads that list's table, its column definitions and the
' view's column order, and keeps any problem it finds in ErrorTxt. Load reads CellLinks for the
' column and counts each target row's links. It then writes the first sub-entry's summary, an
' entry count or the error text into the cell, and GetSummaryOfSubEntry builds each summary from
' the visible view columns of the source row.
Imports BizSqlHelpers

Public Class SubListColumnHelper
    Dim LVC As ListViewControl
    Dim dtTarget As DataTable  '=DT of form itself
    Dim thSource As SqlCeTableHelper
    Dim dtSource As DataTable  ' th-s on columnholder form
    Public SubFormColGuid As Guid

    Dim thListViewInfo As SqlCeTableHelper
    Dim dtListViewInfo As DataTable

    Dim thColInfoSource As SqlCeTableHelper
    Public dtColInfoSource As DataTable
    Dim thColInfoTarget As SqlCeTableHelper
    Public dtColInfoTarget As DataTable
    Dim cirTarget As DataRow  ' cells only, not SubEntries
    Dim thColViewInfoTarget As SqlCeTableHelper
    Public dtColViewInfoTarget As DataTable
    Dim cvirTarget As DataRow
    Dim thFieldViewInfoTarget As SqlCeTableHelper
    Public dtFieldViewInfoTarget As DataTable
    Dim fvirTarget As DataRow
    Dim thColViewInfoSource As SqlCeTableHelper
    Public dtColViewInfoSource As DataTable
    Dim thCellLinks As SqlCeTableHelper
    Public dtCellLinks As DataTable
    ''' <summary>
    ''' An empty value means no problem was found; any other text stops the lookups in Load, and
    ''' Load() writes it into every cell instead.
    ''' </summary>
    Public ErrorTxt As String = ""
    Dim myConnStr As String
    Dim myViewGuid, myColGuid As Guid
    ''' <summary>
    ''' Set only at the end of the constructor, so it stays False after an early exit on a missing
    ''' or wrong ColInfo row or a missing FieldViewInfo row.
    ''' </summary>
    Dim IsInitialized As Boolean
    ''' <summary>
    ''' Expects dt to have a column named after colGuid, and a primary key on the row guid for
    ''' Load(rowGuid); each lookup below depends on the row found by the one before it.
    ''' </summary>
    Public Sub New(ByVal connStr As String, ByVal dt As DataTable, ByVal viewGuid As Guid, ByVal colGuid As Guid)
        myConnStr = connStr
        myViewGuid = viewGuid
        myColGuid = colGuid
        dtTarget = dt

        ' Only created here; each Load call fills it with the links of this column.
        thCellLinks = New SqlCeTableHelper(connStr, "CellLinks", False, Not AppVars.PowerMode)
        dtCellLinks = thCellLinks.DataTable

        thColInfoTarget = New SqlCeTableHelper(connStr, "ColInfo", False, Not AppVars.PowerMode)
        dtColInfoTarget = thColInfoTarget.DataTable
        thColInfoTarget.SetPrimaryKey({"ColGuid"}, True)
        thColInfoTarget.FillByParam("ColGuid", colGuid, True)

        ' The column must resolve to exactly one ColInfo row of ColType 5; anything else shows a
        ' message box and returns early while leaving ErrorTxt empty.
        If dtColInfoTarget.Rows.Count = 1 Then
            cirTarget = dtColInfoTarget(0)
            If CType(cirTarget("ColType"), Integer) <> 5 Then
                MsgBox("SubListHelper internal error 1")
                Exit Sub
            End If
        Else
            MsgBox("related cir not found")
            Exit Sub
        End If

        thFieldViewInfoTarget = New SqlCeTableHelper(connStr, "FieldViewInfo", False, Not AppVars.PowerMode)
        dtFieldViewInfoTarget = thFieldViewInfoTarget.DataTable
        thFieldViewInfoTarget.SetPrimaryKey({"ColGuid"}, True)
        ' FieldViewInfo must give exactly one row for this column in this view, because that row
        ' holds the link to the view used for the linked list.
        thFieldViewInfoTarget.FillBy2ParamsAndOrder("ColGuid", colGuid, "ViewGuid", viewGuid, "FieldViewOrder", False, True)
        If dtFieldViewInfoTarget.Rows.Count = 1 Then
            fvirTarget = dtFieldViewInfoTarget(0)
        Else
            ErrorTxt = "(fvir not set)"
            Exit Sub
        End If

        Dim LisGuid As Guid
        Dim fvirViewGuid As Guid

        ' Both link checks run and a later message replaces an earlier one, so when both links
        ' fail the view message is the one reported.
        If IsDBNull(cirTarget("ColLinkedList")) Then
            LisGuid = Nothing
            ErrorTxt = "No Link!"
        Else
            LisGuid = CType(cirTarget("ColLinkedList"), Guid)
            If Not TreeData.dtListInfo.Rows.Contains(LisGuid) Then
                ErrorTxt = "Linked list deleted!"
            End If
        End If

        If IsDBNull(fvirTarget("FieldViewLinkedListView")) Then
            fvirViewGuid = Nothing
            ErrorTxt = "No Link to View!"
        Else
            fvirViewGuid = CType(fvirTarget("FieldViewLinkedListView"), Guid)
            If Not TreeData.dtViewInfo.Rows.Contains(fvirViewGuid) Then
                ErrorTxt = "Linked view deleted!"
            End If
        End If


        ' Source tables are built only when both links resolve, and Load relies on ErrorTxt
        ' staying empty to know that thSource exists.
        If ErrorTxt = "" Then
            ' The linked list's rows live in a table named after its guid; only the key is set
            ' here, and the rows come from thSource.Fill in Load.
            thSource = New SqlCeTableHelper(connStr, LisGuid.ToString, False, Not AppVars.PowerMode)
            dtSource = thSource.DataTable
            thSource.SetPrimaryKey({"RowGuid"}, True)

            thColInfoSource = New SqlCeTableHelper(connStr, "ColInfo", False, Not AppVars.PowerMode)
            dtColInfoSource = thColInfoSource.DataTable
            thColInfoSource.SetPrimaryKey({"ColGuid"}, True)
            ' Holds every column definition of the linked list, keyed by ColGuid so that
            ' GetSummaryOfSubEntry can look each one up.
            thColInfoSource.FillByParam("ColListGuid", LisGuid, True)

            thColViewInfoSource = New SqlCeTableHelper(connStr, "ColViewInfo", False, Not AppVars.PowerMode)
            dtColViewInfoSource = thColViewInfoSource.DataTable
            thColViewInfoSource.SetPrimaryKey({"ColGuid"}, True)
            ' Holds the linked view's columns in ColViewOrder, which sets the order of the values
            ' in each summary.
            thColViewInfoSource.FillByParamAndOrder("ViewGuid", fvirViewGuid, "ColViewOrder", False, True)
        End If

        IsInitialized = True
    End Sub
    ''' <summary>
    ''' Rebuilds the column for every row of dtTarget, reading CellLinks and the source list afresh
    ''' on each call.
    ''' </summary>
    Public Sub Load()
        If Not IsInitialized Then
            ' An early exit from the constructor leaves ErrorTxt empty, so "(unknown)" sends the
            ' code to the error branch instead of the tables that were never built.
            If ErrorTxt = "" Then ErrorTxt = "(unknown)"
        End If

        Dim subEntryGuid, nEntryGuid As Guid

        ' When the target column is missing nothing is written, not even the error text.
        If Not dtTarget.Columns.Contains(myColGuid.ToString) Then
            ErrorTxt = "(Col missing 1)"
            Exit Sub
        End If
        If ErrorTxt = "" Then
            thCellLinks.FillByParam("ColGUID", myColGuid, True)
            thSource.Fill()

            For Each dr As DataRow In dtTarget.Rows
                nEntryGuid = CType(dr("RowGuid"), Guid)
                Dim i As Integer = 0
                ' Each cell-link row is checked against each target row, and a link with an empty
                ' LinkedRowGuid is not counted.
                For Each clr As DataRow In dtCellLinks.Rows
                    If CType(clr("RowGUID"), Guid) = nEntryGuid Then
                        If CType(clr("LinkedRowGuid"), Guid) <> Nothing Then
                            i += 1
                            If i = 1 Then
                                subEntryGuid = CType(clr("LinkedRowGuid"), Guid)
                                dr(myColGuid.ToString) = GetSummaryOfSubEntry(subEntryGuid)
                            End If
                        End If
                    End If
                Next
                ' Example: three links for a row first write the summary of the first link, then i
                ' = 3 replaces it with "(3 entries)".
                If i = 0 Then
                    dr(myColGuid.ToString) = "(No entries)"
                ElseIf i = 1 Then
                    '' this is done above at i = 1
                ElseIf i > 1 Then
                    dr(myColGuid.ToString) = String.Format("({0} entries)", i)
                End If
            Next
        Else
            ' With an error every cell shows ErrorTxt, e.g. "No Link!".
            For Each dr As DataRow In dtTarget.Rows
                dr(myColGuid.ToString) = ErrorTxt
            Next
        End If


    End Sub
    ''' <summary>
    ''' Refreshes a single row; unlike Load(), an error leaves the cell unchanged, and a missing
    ''' column gets its own message.
    ''' </summary>
    Public Sub Load(ByVal rowGuid As Guid)
        If Not IsInitialized Then
            If ErrorTxt = "" Then ErrorTxt = "(unknown)"
        End If

        If Not dtTarget.Columns.Contains(myColGuid.ToString) Then
            ErrorTxt = "(Col missing 2)"
            Exit Sub
        End If
        If ErrorTxt = "" Then
            thCellLinks.FillByParam("ColGUID", myColGuid, True)
            thSource.Fill()

            ' Rows.Find needs dtTarget's primary key to be the row guid.
            Dim dr As DataRow = dtTarget.Rows.Find(rowGuid)
            Dim SubEntryGuid As Guid
            Dim i As Integer = 0
            For Each clr As DataRow In dtCellLinks.Rows
                If CType(clr("RowGUID"), Guid) = rowGuid Then
                    If CType(clr("LinkedRowGuid"), Guid) <> Nothing Then
                        i += 1
                        If i = 1 Then
                            SubEntryGuid = CType(clr("LinkedRowGuid"), Guid)
                            dr(myColGuid.ToString) = GetSummaryOfSubEntry(SubEntryGuid)
                        End If
                    End If
                End If
            Next
            If i = 0 Then
                dr(myColGuid.ToString) = "(No entries)"
            ElseIf i = 1 Then
                '' this is done above at i = 1
            ElseIf i > 1 Then
                dr(myColGuid.ToString) = String.Format("({0} entries)", i)
            End If
        End If


    End Sub
    ''' <summary>
    ''' Joins the sub-entry's visible values in view column order, e.g. a Text value "Smith" and an
    ''' Int4 value 1250 with ColThousandsSep "," give "Smith, 1,250".
    ''' </summary>
    Private Function GetSummaryOfSubEntry(ByVal subEntryGuid As Guid) As String
        Dim SubEntryDR As DataRow = dtSource.Rows.Find(subEntryGuid)
        If SubEntryDR Is Nothing Then
            ' A link to a row that is no longer in the source list yields this text instead of a
            ' summary.
            Return "(error: entry not found)"
        Else
            Dim s As New System.Text.StringBuilder
            For Each cvir As DataRow In dtColViewInfoSource.Rows
                Dim cir As DataRow = dtColInfoSource.Rows.Find(cvir("ColGuid"))

                ' Null values and hidden columns add nothing. Column types other than the four
                ' below are left out of the summary, those without a table column (Calculation,
                ' links, attachments) before their value is read.
                If dtSource.Columns.Contains(cir("ColGuid").ToString) AndAlso Not IsDBNull(SubEntryDR(cir("ColGuid").ToString)) Then
                    If Not IsDBNull(cvir("ColViewVisibleYN")) Then
                        If CType(cvir("ColViewVisibleYN"), Boolean) Then
                            Select Case CType(cir("ColType"), ColTypesEnum)
                                Case ColTypesEnum.Text
                                    s.Append(SubEntryDR(cir("ColGuid").ToString))
                                    s.Append(", ")

                                Case ColTypesEnum.DateTime
                                    Dim dateFmt As String
                                    ' Without a stored format, dates show as day, month and year;
                                    ' the en-US culture sets the separators and month names
                                    ' whatever the user's locale is.
                                    If IsDBNull(cir("ColDateTimeFormat")) Then
                                        dateFmt = "dd/MM/yyyy"
                                    Else
                                        dateFmt = cir("ColDateTimeFormat").ToString
                                    End If
                                    ' A new CultureInfo is created on each call, and its format
                                    ' objects can be changed without touching any shared culture.
                                    Dim dfi As System.Globalization.DateTimeFormatInfo = New System.Globalization.CultureInfo("en-US", False).DateTimeFormat

                                    s.Append(CType(SubEntryDR(cir("ColGuid").ToString), DateTime).ToString(dateFmt, dfi))
                                    s.Append(", ")
                                Case ColTypesEnum.Int4
                                    Dim numFmt As String
                                    numFmt = "#,##0"
                                    Dim dsep As System.Globalization.NumberFormatInfo =
                                               New System.Globalization.CultureInfo("en-US", False).NumberFormat
                                    ' Int4 values always use "#,##0" and only the group character
                                    ' varies; a null separator turns grouping off, so 1234567
                                    ' gives "1234567", while "." gives "1.234.567".
                                    If IsDBNull(cir("ColThousandsSep")) Then
                                        dsep.NumberGroupSeparator = ""
                                    Else
                                        dsep.NumberGroupSeparator = cir("ColThousandsSep").ToString
                                    End If
                                    s.Append(CType(SubEntryDR(cir("ColGuid").ToString), Integer).ToString(numFmt, dsep))
                                    s.Append(", ")



                                Case ColTypesEnum.Money
                                    Dim numFmt As String
                                    numFmt = "#,##0"
                                    Dim dsep As System.Globalization.NumberFormatInfo =
                                               New System.Globalization.CultureInfo("en-US", False).NumberFormat
                                    If IsDBNull(cir("ColThousandsSep")) Then
                                        dsep.NumberGroupSeparator = ""
                                    Else
                                        dsep.NumberGroupSeparator = cir("ColThousandsSep").ToString
                                    End If
                                    ' The "#,##0" format rounds to a whole number, e.g. 12.40 becomes
                                    ' "12".
                                    s.Append(CType(SubEntryDR(cir("ColGuid").ToString), Decimal).ToString(numFmt, dsep))
                                    s.Append(", ")

                            End Select
                        End If
                    End If
                End If
            Next
            ' Trim removes the comma and space characters at both ends, which drops the ", " after
            ' the last value; an empty builder gives an empty summary.
            Return s.ToString.Trim(", ".ToCharArray)
        End If
    End Function
End Class
