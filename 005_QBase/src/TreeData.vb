''' <summary>
''' Holds shared, application-wide DataTables for six master tables, each loaded and saved through
''' its own SqlCeTableHelper on one connection string. Initialize must run first: it builds the
''' helpers, sets each table's primary key and, if asked, loads the data. FeedTreeInfo loads the
''' tables and UpdateMasterData writes them back, both in the same fixed order. A failure on
''' DbParams propagates to the caller; a failure on any other table is shown in a message box and
''' the next table is still handled. The parameter accessors read and write DbParams by string key
''' and DBInfo by the number of a DbParamsEnum value.
''' </summary>
Public Class TreeData
    Public Shared MyConnStr As String

    Private Shared thDBParams As BizSqlHelpers.SqlCeTableHelper
    Public Shared dtDBParams As DataTable
    Private Shared thDBInfo As BizSqlHelpers.SqlCeTableHelper
    Public Shared dtDBInfo As DataTable
    Private Shared thTreeInfo As BizSqlHelpers.SqlCeTableHelper
    Public Shared dtTreeInfo As DataTable
    Private Shared thListInfo As BizSqlHelpers.SqlCeTableHelper
    Public Shared dtListInfo As DataTable
    Private Shared thViewInfo As BizSqlHelpers.SqlCeTableHelper
    Public Shared dtViewInfo As DataTable
    Private Shared thCatListInfo As BizSqlHelpers.SqlCeTableHelper
    Public Shared dtCatListInfo As DataTable
    ''' <summary>
    ''' The numbers are stored as integers in DBInfo's DbParam key column, so changing a value
    ''' breaks the lookup of rows already saved.
    ''' </summary>
    Public Enum DbParamsEnum
        NotSet = 0
        DbVersion = 1
        PasswordAdmin = 2
        PasswordUser = 3
        LastNode = 4
        AccountsActive = 5
        LastUser = 6
        DbGuid = 7
        DbColor = 8
        'Space zapr. Hot Key
        HotKey1OnOff = 9
        HotKey1ListGuid = 10
        HotKey1ColGuid = 11
        HotKey2OnOff = 12
        HotKey2ListGuid = 13
        HotKey2ColGuid = 14
    End Enum

    Public Shared Sub Initialize(connStr As String, feed As Boolean)
        MyConnStr = connStr
        thDBParams = New BizSqlHelpers.SqlCeTableHelper(connStr, "DbParams", False, Not AppVars.PowerMode)
        dtDBParams = thDBParams.DataTable
        ' The primary keys make Rows.Find work in the accessors below; DbParams is keyed by the
        ' DbKey string.
        thDBParams.SetPrimaryKey(New String() {"DbKey"}, True)
        thDBInfo = New BizSqlHelpers.SqlCeTableHelper(connStr, "DBInfo", False, Not AppVars.PowerMode)
        dtDBInfo = thDBInfo.DataTable
        thDBInfo.SetPrimaryKey(New String() {"DbParam"}, True)
        thTreeInfo = New BizSqlHelpers.SqlCeTableHelper(connStr, "TreeInfo", False, Not AppVars.PowerMode)
        dtTreeInfo = thTreeInfo.DataTable
        thTreeInfo.SetPrimaryKey(New String() {"NodeGUID"}, True)
        thListInfo = New BizSqlHelpers.SqlCeTableHelper(connStr, "ListInfo", False, Not AppVars.PowerMode)
        dtListInfo = thListInfo.DataTable
        thListInfo.SetPrimaryKey(New String() {"ListGUID"}, True)
        thViewInfo = New BizSqlHelpers.SqlCeTableHelper(connStr, "ListViewInfo", False, Not AppVars.PowerMode)
        dtViewInfo = thViewInfo.DataTable
        thViewInfo.SetPrimaryKey(New String() {"ViewGUID"}, True)
        thCatListInfo = New BizSqlHelpers.SqlCeTableHelper(connStr, "CatListInfo", False, Not AppVars.PowerMode)
        dtCatListInfo = thCatListInfo.DataTable
        thCatListInfo.SetPrimaryKey(New String() {"CatListGUID"}, True)
        ' With feed False the tables stay empty until FeedTreeInfo is called.
        If feed Then FeedTreeInfo()
    End Sub

    Public Shared Sub FeedTreeInfo()
        ' Outside any Try: if this fails, the exception propagates and the later tables are not
        ' loaded.
        thDBParams.Fill()
        Try
            thDBInfo.Fill()
        Catch ex As Exception
            MsgBox("Loading data from database failed !", MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
        Try
            thTreeInfo.Fill()
        Catch ex As Exception
            MsgBox("Loading data from database failed !", MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
        Try
            thListInfo.Fill()
        Catch ex As Exception
            MsgBox("Loading data from database failed !", MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
        Try
            thViewInfo.Fill()
        Catch ex As Exception
            MsgBox("Loading data from database failed !", MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
        Try
            thCatListInfo.Fill()
        Catch ex As Exception
            MsgBox("Loading data from database failed !", MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Public Shared Sub UpdateMasterData()
        'Update database
        thDBParams.Update()
        Try
            thDBInfo.Update()
        Catch ex As Exception
            MsgBox("Internal sql error:" & ex.ToString)
        End Try
        Try
            thTreeInfo.Update()
        Catch ex As Exception
            MsgBox("Internal sql error:" & ex.ToString)
        End Try
        Try
            thListInfo.Update()
        Catch ex As Exception
            MsgBox("Internal sql error:" & ex.ToString)
        End Try
        Try
            thViewInfo.Update()
        Catch ex As Exception
            MsgBox("Internal sql error:" & ex.ToString)
        End Try
        Try
            thCatListInfo.Update()
        Catch ex As Exception
            MsgBox("Internal sql error:" & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A missing row and a DBNull value both return String.Empty, so an unset key looks the same as
    ''' a stored empty value.
    ''' </summary>
    Public Shared Function GetDbParamAsString(key As String) As String
        Dim dr As DataRow = TreeData.dtDBParams.Rows.Find(key)
        If dr Is Nothing Then
            Return String.Empty
        ElseIf IsDBNull(dr("DbValue")) Then
            Return String.Empty
        Else
            Return dr("DbValue").ToString
        End If
    End Function
    Public Shared Function GetDbParamAsString(param As DbParamsEnum) As String
        ' The enum is converted to its Integer value to match the DbParam key; DbColor, for
        ' example, looks up 8.
        Dim pvalue As Integer = param
        Dim dr As DataRow = TreeData.dtDBInfo.Rows.Find(pvalue)
        If dr Is Nothing Then
            Return String.Empty
        ElseIf IsDBNull(dr("DbValue")) Then
            Return String.Empty
        Else
            Return dr("DbValue").ToString
        End If
    End Function

    ''' <summary>
    ''' Updates the row or adds it if the key is missing; persist True saves all six tables, not
    ''' only DbParams.
    ''' </summary>
    Public Shared Sub SetDbParam(key As String, v As String, persist As Boolean)
        Dim dr As DataRow = TreeData.dtDBParams.Rows.Find(key)
        If dr Is Nothing Then
            dr = TreeData.dtDBParams.NewRow
            dr("DbKey") = key
            TreeData.dtDBParams.Rows.Add(dr)
        End If
        dr("DbValue") = v
        If persist Then UpdateMasterData()
    End Sub
    Public Shared Sub SetDbParam(param As DbParamsEnum, v As String, persist As Boolean)
        Dim pvalue As Integer = param
        Dim dr As DataRow = TreeData.dtDBInfo.Rows.Find(pvalue)
        If dr Is Nothing Then
            dr = TreeData.dtDBInfo.NewRow
            ' New rows are keyed by the enum's number, as in the matching getter.
            dr("DbParam") = pvalue
            TreeData.dtDBInfo.Rows.Add(dr)
        End If
        dr("DbValue") = v
        If persist Then UpdateMasterData()
    End Sub

End Class
