Imports BizSqlHelpers

''' <summary>
''' Holds the column, column-view and card tables of one list, each loaded and saved through its own
''' table helper.
''' </summary>
Public Class ListData
    ''' <summary>
    ''' Connection string handed to every helper; it is set only when the list guid is not empty.
    ''' </summary>
    Public MyConnStr As String
    Public MyListGuid As Guid
    Public MyListInfoRow As DataRow
    Private thColInfo As SqlCeTableHelper
    Public dtColInfo As DataTable
    Private thColViewInfo As SqlCeTableHelper
    Public dtColViewInfo As DataTable
    Private thCardInfo As SqlCeTableHelper
    Public dtCardInfo As DataTable
    Private sqlCehelper As SqlCeHelper
    ''' <summary>
    ''' Passed to each filtered fill. The constructor overwrites the default True with its argument,
    ''' except when it exits early on an empty guid.
    ''' </summary>
    Private myClearBeforeFill As Boolean = True
    ''' <summary>
    ''' Result of the last FeedCardInfo call: the helper's return value, or False after an
    ''' exception. It stays False until cards are first fed.
    ''' </summary>
    Private cardFeedOk As Boolean

    ''' <summary>
    ''' Builds one table helper per table, plus a plain helper used for deletes. When feedAllYN is
    ''' True it loads columns and cards at once, so the caller can read dtColInfo and dtCardInfo
    ''' right after construction.
    ''' </summary>
    Public Sub New(constr As String, listGuid As Guid, feedAllYN As Boolean, clearBeforeFill As Boolean)
        ' An empty guid leaves every helper unset, so any later Feed, Update or Delete call on
        ' this instance fails.
        If listGuid = Guid.Empty Then Exit Sub

        MyConnStr = constr
        MyListGuid = listGuid
        myClearBeforeFill = clearBeforeFill
        ' Nothing when the list guid is not in TreeData.dtListInfo.
        MyListInfoRow = TreeData.dtListInfo.Rows.Find(listGuid)

        ' PowerMode is read only here, so switching it later does not affect helpers of an
        ' instance already built.
        thColInfo = New SqlCeTableHelper(constr, "ColInfo", False, Not AppVars.PowerMode)
        dtColInfo = thColInfo.DataTable
        thColInfo.SetPrimaryKey(New String() {"ColGuid"}, True)

        thColViewInfo = New SqlCeTableHelper(constr, "ColViewInfo", False, Not AppVars.PowerMode)
        dtColViewInfo = thColViewInfo.DataTable
        ' The composite key allows one row per column per view.
        thColViewInfo.SetPrimaryKey(New String() {"ColGuid", "ViewGuid"}, True)

        thCardInfo = New SqlCeTableHelper(constr, "CardInfo", False, Not AppVars.PowerMode)
        dtCardInfo = thCardInfo.DataTable
        thCardInfo.SetPrimaryKey(New String() {"CardGUID"}, True)

        sqlCehelper = New SqlCeHelper(constr, Not AppVars.PowerMode)

        If feedAllYN Then FeedAll()
    End Sub

    ''' <summary>
    ''' Loads only the column and card tables of this list; column-view rows need
    ''' FeedColViewInfoByView or FeedColViewInfoByColumn.
    ''' </summary>
    Public Sub FeedAll()
        ' Columns come unordered here; FeedColInfo(True) sorts them by ColOrder.
        FeedColInfo(False)
        FeedCardInfo()
    End Sub

    ''' <summary>
    ''' Unlike FeedAll, this reports whether the card load succeeded, through the cardFeedOk flag
    ''' that FeedCardInfo sets.
    ''' </summary>
    Public Function FeedMasterData() As Boolean
        FeedCardInfo()
        Return cardFeedOk
    End Function

    Public Function FeedValues() As Boolean
        Return True
    End Function
    Public Function FeedSingleRowValuesIncrementally(rowGuid As Guid) As Boolean
        Return True
    End Function

    Public Function FeedValues(rowGuids() As Guid) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Loads every ColInfo row with no list filter and without passing myClearBeforeFill. A failure
    ''' shows a message and returns normally, so callers cannot tell a failed load from an empty
    ''' one.
    ''' </summary>
    Public Sub FeedAllColInfo()
        Try
            thColInfo.Fill()
        Catch ex As Exception
            MsgBox("Loading data from database failed !", MsgBoxStyle.Critical, My.Application.Info.Title)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Filters on ColListGuid equal to MyListGuid. Passing True adds ordering by ColOrder; passing
    ''' False fills without an order.
    ''' </summary>
    Public Sub FeedColInfo(orderByFieldOrder As Boolean)
        Try
            If orderByFieldOrder Then
                thColInfo.FillByParamAndOrder("ColListGuid", MyListGuid, "ColOrder", False, myClearBeforeFill)
            Else
                thColInfo.FillByParam("ColListGuid", MyListGuid, myClearBeforeFill)
            End If
        Catch ex As Exception
            MsgBox("Loading data from database failed !", MsgBoxStyle.Critical, My.Application.Info.Title)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Saves pending changes of dtColInfo through the same helper that filled it. An error shows
    ''' the full exception text and the method returns normally.
    ''' </summary>
    Public Sub UpdateColInfo()
        Try
            thColInfo.Update()
        Catch ex As Exception
            MsgBox("Internal sql error:" & ex.ToString)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Removes every ColInfo row in the database whose ColListGuid matches this list.
    ''' </summary>
    Public Sub DeleteColInfo()
        Try
            ' Deletes through a separate helper in the database; rows already loaded in dtColInfo
            ' stay until the table is filled again.
            sqlCehelper.DeleteDataRows("ColInfo", "ColListGuid", MyListGuid)
        Catch ex As Exception
            MsgBox("Loading data from database failed !", MsgBoxStyle.Critical, My.Application.Info.Title)
            Exit Sub
        End Try

    End Sub

    Public Sub FeedAllColViewInfo()
        Try
            thColViewInfo.Fill()
        Catch ex As Exception
            MsgBox("Loading data from database failed !", MsgBoxStyle.Critical, My.Application.Info.Title)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Loads the column settings of one view for all its columns, filtered only by ViewGuid and not
    ''' by MyListGuid.
    ''' </summary>
    Public Sub FeedColViewInfoByView(viewGuid As Guid)
        Try
            thColViewInfo.FillByParam("ViewGuid", viewGuid, myClearBeforeFill)
        Catch ex As Exception
            MsgBox("Loading data from database failed !", MsgBoxStyle.Critical, My.Application.Info.Title)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Loads the settings of one column across every view that has a row for it.
    ''' </summary>
    Public Sub FeedColViewInfoByColumn(colGuid As Guid)
        Try
            thColViewInfo.FillByParam("ColGuid", colGuid, myClearBeforeFill)
        Catch ex As Exception
            MsgBox("Loading data from database failed !", MsgBoxStyle.Critical, My.Application.Info.Title)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Writes dtColViewInfo changes back through thColViewInfo, showing any error and returning
    ''' normally.
    ''' </summary>
    Public Sub UpdateColViewInfo()
        Try
            thColViewInfo.Update()
        Catch ex As Exception
            MsgBox("Internal sql error:" & ex.ToString)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Deletes database rows only, like DeleteColInfo, so dtColViewInfo keeps the rows it has
    ''' already loaded.
    ''' </summary>
    Public Sub DeleteColViewInfoByView(viewGuid As Guid)
        Try
            sqlCehelper.DeleteDataRows("ColViewInfo", "ViewGuid", viewGuid)
        Catch ex As Exception
            MsgBox("Loading data from database failed !", MsgBoxStyle.Critical, My.Application.Info.Title)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Removes the rows of one column for every view in the database; loaded rows in dtColViewInfo
    ''' are not touched.
    ''' </summary>
    Public Sub DeleteColViewInfoByColumn(colGuid As Guid)
        Try
            sqlCehelper.DeleteDataRows("ColViewInfo", "ColGuid", colGuid)
        Catch ex As Exception
            MsgBox("Loading data from database failed !", MsgBoxStyle.Critical, My.Application.Info.Title)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Sets cardFeedOk on both the success and the exception path, so FeedMasterData can report the
    ''' outcome.
    ''' </summary>
    Public Sub FeedCardInfo()
        Try
            ' Cards of this list only, sorted by CardOrder.
            cardFeedOk = thCardInfo.FillByParamAndOrder("ListGUID", MyListGuid, "CardOrder", False, myClearBeforeFill)

        Catch ex As Exception
            cardFeedOk = False
            MsgBox("Loading data from database failed !", MsgBoxStyle.Critical, My.Application.Info.Title)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Writes dtCardInfo changes back through thCardInfo. Like the other Update methods, it shows
    ''' the error and returns without telling the caller.
    ''' </summary>
    Public Sub UpdateCardInfo()
        Try
            thCardInfo.Update()
        Catch ex As Exception
            MsgBox("Internal sql error:" & ex.ToString)
            Exit Sub
        End Try
    End Sub

End Class
