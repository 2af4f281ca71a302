' Applies edits to a list's column definitions in the SQL CE database. The constructor loads the
' list's own ColInfo rows, all ColInfo rows, and the column names of the list's data table.
' ImplementSchemaChanges compares an earlier copy of the list's ColInfo with the current one: it
' drops removed columns along with their dependent rows and adds physical columns for new ones by
' type. Only if every step succeeds does it go on to update the reverse LinkedList columns and
' write both ColInfo tables.
Imports System.Data
Public Class ListSchemaHelper
    Implements IDisposable


    ''' <summary>
    ''' Name given to a reverse link column when its list cannot be found in TreeData.dtListInfo.
    ''' </summary>
    Public Const ListNotSetTxt As String = "<not set>"

    Public myConnStr As String
    Private sqlHelper As BizSqlHelpers.SqlCeHelper
    Public myListGuid As Guid

    Private thColInfo As BizSqlHelpers.SqlCeTableHelper
    Public dtColInfo As DataTable

    Private thAllColInfo As BizSqlHelpers.SqlCeTableHelper
    Public dtAllColInfo As DataTable

    Private thSchema As BizSqlHelpers.SqlCeTableHelper
    Private dtSchema As DataTable

    Private sqlFieldHelper As BizSqlHelpers.SqlCeHelper

    Public Sub New(ByVal connStr As String, ByVal listGuid As Guid)

        myConnStr = connStr
        myListGuid = listGuid
        sqlHelper = New BizSqlHelpers.SqlCeHelper(connStr, Not AppVars.PowerMode)

        ' The data table is named by the list guid, and dtSchema gets one row per physical column
        ' name, keyed by that name so that Rows.Contains can test a column guid string.
        thSchema = New BizSqlHelpers.SqlCeTableHelper(connStr, listGuid.ToString, False, Not AppVars.PowerMode)
        dtSchema = thSchema.DataTable
        thSchema.GetColumnNames(myListGuid.ToString)

        thColInfo = New BizSqlHelpers.SqlCeTableHelper(connStr, "ColInfo", False, Not AppVars.PowerMode)
        dtColInfo = thColInfo.DataTable

        ' A second ColInfo helper holds the rows of every list, so reverse link columns in other
        ' lists can be found, added and deleted.
        thAllColInfo = New BizSqlHelpers.SqlCeTableHelper(connStr, "ColInfo", False, Not AppVars.PowerMode)
        dtAllColInfo = thAllColInfo.DataTable

        sqlFieldHelper = New BizSqlHelpers.SqlCeHelper(connStr, Not AppVars.PowerMode)

        ' ColGuid must be the primary key before the fill, because Rows.Contains and Rows.Find
        ' look rows up by it.
        thColInfo.SetPrimaryKey(New String() {"ColGuid"}, True)
        thColInfo.FillByParam("ColListGuid", listGuid, True)

        thAllColInfo.SetPrimaryKey(New String() {"ColGuid"}, True)
        thAllColInfo.Fill()
    End Sub

    ''' <summary>
    ''' A column counts as removed when its guid is in the earlier copy but not in dtColInfo.
    ''' Failures are collected rather than stopping the loop, so every removal and addition is still
    ''' tried, and false is returned if any of them failed.
    ''' </summary>
    Public Function ImplementSchemaChanges(ByVal dtColInfoOriginal As DataTable) As Boolean

        Dim success As Boolean = True
        For Each oldRow As DataRow In dtColInfoOriginal.Rows
            Dim colGuid As Guid = CType(oldRow("ColGuid"), Guid)
            Dim colType As ColTypesEnum = CType(oldRow("ColType"), ColTypesEnum)

            If Not dtColInfo.Rows.Contains(colGuid) Then

                If Not DeleteDataColumn(myListGuid, colGuid, colType) Then success = False

            End If

        Next

        If Not AddPhysicalColumns() Then success = False
        If success Then
            ProcessLinkedColumns()
        End If

        Return success
    End Function

    Private Function AddPhysicalColumns() As Boolean
        Dim success As Boolean = True

        For Each row As DataRow In dtColInfo.Rows
            Dim colGuidString As String = row("ColGuid").ToString

            ' Only columns missing from the data table are added; an existing column keeps its
            ' type even if ColType has changed.
            If Not dtSchema.Rows.Contains(colGuidString) Then

                Dim opSuccess As Boolean = True

                Select Case CType(row("ColType"), ColTypesEnum)

                    Case ColTypesEnum.Id
                        opSuccess = sqlHelper.AddColumn(myListGuid.ToString, colGuidString, SqlDbType.BigInt, -1, -1)

                    ' Calculation, LinkedList, LinkToEntry and Attachments columns have no
                    ' physical column, so they count as a success; LinkToEntries is stored as
                    ' NVarChar.
                    Case ColTypesEnum.Calculation
                        opSuccess = True    'No physical column

                    Case ColTypesEnum.Category
                        opSuccess = sqlHelper.AddColumn(myListGuid.ToString, colGuidString, SqlDbType.UniqueIdentifier, -1, -1)

                    Case ColTypesEnum.CheckBox
                        opSuccess = sqlHelper.AddColumn(myListGuid.ToString, colGuidString, SqlDbType.Bit, -1, -1)

                    Case ColTypesEnum.DateTime
                        opSuccess = sqlHelper.AddColumn(myListGuid.ToString, colGuidString, SqlDbType.DateTime, -1, -1)

                    Case ColTypesEnum.Image
                        opSuccess = sqlHelper.AddColumn(myListGuid.ToString, colGuidString, SqlDbType.Image, -1, -1)

                    Case ColTypesEnum.Int4
                        opSuccess = sqlHelper.AddColumn(myListGuid.ToString, colGuidString, SqlDbType.Int, -1, -1)

                    Case ColTypesEnum.LinkedList
                        opSuccess = True    'No physical column

                    Case ColTypesEnum.LinkToEntries
                        opSuccess = sqlHelper.AddColumn(myListGuid.ToString, colGuidString, SqlDbType.NVarChar, -1, -1)

                    Case ColTypesEnum.LinkToEntry
                        opSuccess = True    'No physical column

                    Case ColTypesEnum.Money
                        opSuccess = sqlHelper.AddColumn(myListGuid.ToString, colGuidString, SqlDbType.Money, -1, -1)

                    Case ColTypesEnum.Text, _
                    ColTypesEnum.Note, _
                    ColTypesEnum.Categories
                        opSuccess = sqlHelper.AddColumn(myListGuid.ToString, colGuidString, SqlDbType.NVarChar, -1, -1)

                    Case ColTypesEnum.Attachments
                        opSuccess = True    'No physical column

                    ' Any other type fails the whole run after a message box, so
                    ' ProcessLinkedColumns is skipped.
                    Case Else
                        opSuccess = False
                        MsgBox("Schema changes not supported for column type: " & row("ColType").ToString)
                End Select

                If Not opSuccess Then success = False
            End If
        Next

        Return success
    End Function

    'Add To TableColumns Linked Columns
    'Delete Unlinked linked columns
    Public Sub ProcessLinkedColumns()
        'Delete linked columns which do not have a linked in ColInfo parent column
        'Add Linked Columns which link to them

        'SqlCE does not like Delete on Enumerators
        'Also Delete statement will mark Deleted bit and RowState = Changed  contrary to documnetation.
        'To delete immediately we delete in reverse order:
        Dim i As Integer
        ' First pass: a LinkedList column in any list is removed, together with its FieldViewInfo
        ' rows, when its ColLinkedColumn is null or names no existing ColInfo row.
        For i = dtAllColInfo.Rows.Count - 1 To 0 Step -1
            Dim adRow As DataRow = dtAllColInfo.AsEnumerable.ElementAtOrDefault(i)
            If adRow.RowState <> DataRowState.Deleted Then
                If CInt(adRow("ColType")) = ColTypesEnum.LinkedList Then
                    If IsDBNull(adRow("ColLinkedColumn")) OrElse Not dtAllColInfo.Rows.Contains(adRow("ColLinkedColumn")) Then
                        sqlFieldHelper.DeleteDataRows("FieldViewInfo", "ColGuid", adRow("ColGuid"))
                        adRow.Delete()
                    End If
                End If
            End If
        Next

        ' Second pass: each LinkToEntries column of this list gets a reverse LinkedList column
        ' that points back through ColLinkedColumn; a new guid is made when none is set yet.
        For Each colRow As DataRow In dtColInfo.Rows
            If colRow.RowState <> DataRowState.Deleted Then
                If CInt(colRow("ColType")) = ColTypesEnum.LinkToEntries Then

                    If IsDBNull(colRow("ColLinkedColumn")) Then
                        colRow("ColLinkedColumn") = Guid.NewGuid
                    End If

                    Dim aColRow As DataRow = dtAllColInfo.Rows.Find(colRow("ColLinkedColumn"))

                    If aColRow Is Nothing Then
                        aColRow = dtAllColInfo.NewRow
                        aColRow("ColGuid") = colRow("ColLinkedColumn")
                        aColRow("ColName") = "Link to " & GetListName(myListGuid)
                        aColRow("ColType") = CInt(ColTypesEnum.LinkedList)
                        aColRow("ColParentList") = myListGuid
                        aColRow("ColLinkedList") = myListGuid
                        aColRow("ColLinkedColumn") = colRow("ColGuid")
                        dtAllColInfo.Rows.Add(aColRow)
                    End If

                    ' The reverse column belongs to the list that the link targets, and when no
                    ' target is set its ColListGuid becomes DBNull.
                    If IsDBNull(colRow("ColLinkedList")) Then
                        aColRow("ColListGuid") = DBNull.Value
                    Else
                        aColRow("ColListGuid") = colRow("ColLinkedList")
                    End If

                End If
            End If
        Next

        ' Saves every ColInfo row first, then this list's rows, which include any ColLinkedColumn
        ' guid created above.
        thAllColInfo.Update()
        thColInfo.Update()
    End Sub

    Private Function GetListName(ByVal listGuid As Guid) As String
        Dim row As DataRow = TreeData.dtListInfo.Rows.Find(listGuid)
        If row Is Nothing Then
            Return ListNotSetTxt
        Else
            Return row("ListName").ToString
        End If
    End Function

    'Used in schema adjusting/resolving 
    Public Function DeleteDataColumn(ByVal listGuid As Guid, ByVal colGuid As Guid, ByVal colType As ColTypesEnum) As Boolean

        Dim success As Boolean = True
        'Delete (drop) the physical data colunm & deletes all associated data rows
        'Delete reference to column in Schema (ColInfo)

        If dtSchema.Rows.Contains(colGuid.ToString) Then
            If Not sqlHelper.DeleteColumn(listGuid.ToString, colGuid.ToString) Then
                success = False
            End If
        End If

        If Not sqlHelper.DeleteDataRows("ColInfo", "ColGuid", colGuid) Then
            success = False
        End If

        If Not sqlHelper.DeleteDataRows("ColViewInfo", "ColGuid", colGuid) Then
            success = False
        End If


        If Not sqlHelper.DeleteDataRows("FieldViewInfo", "ColGuid", colGuid) Then
            success = False
        End If

        If {ColTypesEnum.LinkToEntries, ColTypesEnum.LinkedList}.Contains(colType) Then
            If Not sqlHelper.DeleteDataRows("CellLinks", "ColGUID", colGuid) Then
                success = False
            End If
            If Not sqlHelper.DeleteDataRows("CellLinks", "LinkedColGuid", colGuid) Then
                success = False
            End If
        End If

        If {ColTypesEnum.Attachments, ColTypesEnum.Image, ColTypesEnum.Note}.Contains(colType) Then
            If Not sqlHelper.DeleteDataRows("Attachments", "AttColGuid", colGuid) Then
                success = False
            End If
        End If

        Return success
    End Function

#Region "IDisposable Support"
    Private disposed As Boolean = False ' To detect redundant calls

    ' IDisposable
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The flag makes repeated calls do nothing, because the table helpers are set to Nothing
        ' after they are disposed.
        If disposed Then Exit Sub
        dtAllColInfo = Nothing
        thAllColInfo.Dispose()
        thAllColInfo = Nothing
        dtColInfo = Nothing
        thColInfo.Dispose()
        thColInfo = Nothing
        dtSchema = Nothing
        thSchema.Dispose()
        thSchema = Nothing
        sqlHelper = Nothing
        disposed = True
    End Sub

#End Region

End Class
