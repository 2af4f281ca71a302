''' <summary>
''' Holds the user icons of the open database: the UserIcons table keyed by IconKey. Icons
''' imported in the icon picker and each database's tile image (keyed by its DbGuid) live here.
''' </summary>
Public Class IconData

    Private Shared thUserIcons As BizSqlHelpers.SqlCeTableHelper
    Public Shared dtUserIcons As DataTable

    ''' <summary>
    ''' Binds the shared table to the database and loads it, so each opened file gets a new
    ''' instance.
    ''' </summary>
    Public Sub New(connStr As String)
        thUserIcons = New BizSqlHelpers.SqlCeTableHelper(connStr, "UserIcons", False, Not AppVars.PowerMode)
        dtUserIcons = thUserIcons.DataTable
        ' Rows.Find and Rows.Contains look icons up by IconKey.
        thUserIcons.SetPrimaryKey(New String() {"IconKey"}, True)
        FeedUserIcons()
    End Sub

    ''' <summary>
    ''' Reloads the icons, dropping changes not yet saved.
    ''' </summary>
    Public Shared Sub FeedUserIcons()
        Try
            thUserIcons.Fill()
        Catch ex As Exception
            MsgBox("Loading data from database failed !", MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
    End Sub

    Public Shared Sub UpdateUserIcons()
        Try
            thUserIcons.Update()
        Catch ex As Exception
            MsgBox("Internal sql error:" & ex.ToString)
        End Try
    End Sub

End Class
