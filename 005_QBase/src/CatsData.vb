' Loads and saves rows of the CategoriesAndChecklists table in two ways. The shared members hold
' every row in one table for the whole application. Each instance holds only the rows of one
' CatListGUID. Both sides build a table helper, take its DataTable and key it on CatItemGUID, so
' an initialize call must come before any feed or update. Failures are shown in a message box and
' never reach the caller.
Imports BizSqlHelpers

Public Class CatsData

    Public Shared MyConnStr As String

    '----------------------------------------------------------------------------
    '                       All categories and checklists

    Private Shared thAllCategoriesAndChecklists As SqlCeTableHelper
    Public Shared dtAllCategoriesAndChecklists As DataTable


    ''' <summary>
    ''' With feed False, only the empty keyed table is built and the database is not read;
    ''' FeedAllCategoriesAndChecklists can load it later.
    ''' </summary>
    Public Shared Sub InitializeAll(ByVal constr As String, feed As Boolean)
        MyConnStr = constr
        thAllCategoriesAndChecklists = New SqlCeTableHelper(constr, "CategoriesAndChecklists", False, Not AppVars.PowerMode)
        dtAllCategoriesAndChecklists = thAllCategoriesAndChecklists.DataTable
        thAllCategoriesAndChecklists.SetPrimaryKey(New String() {"CatItemGUID"}, True)
        If feed Then
            FeedAllCategoriesAndChecklists()
        End If
    End Sub

    Public Shared Sub FeedAllCategoriesAndChecklists()
        Try
            ' If InitializeAll has not run, the helper is Nothing, and the resulting exception
            ' lands in this Catch and is shown as a load failure.
            thAllCategoriesAndChecklists.Fill()
        Catch e As Exception
            MsgBox("Loading data from database failed !", MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Public Shared Sub UpdateAllCategoriesAndChecklists()
        Try
            thAllCategoriesAndChecklists.Update()
        Catch e As Exception
            MsgBox("Internal sql error:" + e.ToString)
        End Try
    End Sub

    '----------------------------------------------------------------------------
    '                       Specific categories and checklists

    Private thCategoriesAndChecklists As SqlCeTableHelper
    Public dtCategoriesAndChecklists As DataTable

    Public Sub Initialize(ByVal constr As String)
        ' MyConnStr is Shared, so this call also replaces the value set by InitializeAll or by any
        ' other instance.
        MyConnStr = constr
        thCategoriesAndChecklists = New SqlCeTableHelper(constr, "CategoriesAndChecklists", False, Not AppVars.PowerMode)
        dtCategoriesAndChecklists = thCategoriesAndChecklists.DataTable
        thCategoriesAndChecklists.SetPrimaryKey(New String() {"CatItemGUID"}, True)
    End Sub

    Public Sub FeedCategoriesAndChecklists(ByVal CatListGuid As Guid)
        Try
            ' Loads into this instance's table only the rows whose CatListGUID matches the given
            ' value.
            thCategoriesAndChecklists.FillByParam("CatListGUID", CatListGuid, True)
        Catch e As Exception
            MsgBox("Loading data from database failed !", MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Public Sub UpdateCategoriesAndChecklists()
        Try
            thCategoriesAndChecklists.Update()
        Catch e As Exception
            MsgBox("Internal sql error:" + e.ToString)
        End Try
    End Sub

End Class
