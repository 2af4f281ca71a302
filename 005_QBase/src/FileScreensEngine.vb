' Keeps two lists in one RecentDbFiles table of a local settings database: recently opened
' database files, and templates. FeedRecent and FeedTemplates each build a shared helper and
' DataTable, split by the IsRecent flag. SaveRecent adds or refreshes the row for the open
' database. UpdateRecent and UpdateTemplates write changes back. Each Feed method must run before
' its matching Update, and FeedRecent before SaveRecent, because the shared helpers and tables
' start as Nothing.
Imports BizSqlHelpers

Public Class FileScreensEngine

    Public Const TileSize As Integer = 200
    Private Shared thRecent As SqlCeTableHelper
    Public Shared dtRecent As DataTable

    Private Shared thTemplates As SqlCeTableHelper
    Public Shared dtTemplates As DataTable

    ''' <summary>
    ''' Chooses where the settings file lives. With a debugger attached or under ClickOnce, it
    ''' resolves under |DataDirectory|. Otherwise it goes under the user's local application data
    ''' folder, and DoNotVerify returns that path even if the folder does not exist yet.
    ''' </summary>
    Public Shared Function GetDbSettingsConnectionString() As String
        If (System.Diagnostics.Debugger.IsAttached OrElse System.Deployment.Application.ApplicationDeployment.IsNetworkDeployed) Then
            ' Running inside Visual Studio or with ClickOnce, so use regular location
            Return "Data Source=|DataDirectory|\DbSettings\AppSettings.sdf"
        Else
            ' Running from an MSI, so store in "Application Data" instead
            Dim dir As String = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData, System.Environment.SpecialFolderOption.DoNotVerify), "QBase", "DbSettings", "AppSettings.sdf")
            Return "Data Source=" & dir
        End If
    End Function

    Public Shared Sub FeedRecent()
        thRecent = New SqlCeTableHelper(GetDbSettingsConnectionString, "RecentDbFiles", False, Not AppVars.PowerMode)
        dtRecent = thRecent.DataTable
        ' Path is the key so that SaveRecent can look up the open database by its full path with
        ' Rows.Find.
        thRecent.SetPrimaryKey({"Path"}, True)
        Try
            thRecent.ExecuteSelectSql("SELECT * FROM RecentDbFiles WHERE [IsRecent] = 1 ORDER BY [Pinned] DESC, [Modified] DESC", True)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Public Shared Sub FeedTemplates()
        ' Same table as FeedRecent, with its own helper and DataTable; templates are its rows that
        ' are not recent files.
        thTemplates = New SqlCeTableHelper(GetDbSettingsConnectionString, "RecentDbFiles", False, Not AppVars.PowerMode)
        dtTemplates = thTemplates.DataTable
        thTemplates.SetPrimaryKey({"Path"}, True)
        Try
            thTemplates.ExecuteSelectSql("SELECT * FROM RecentDbFiles WHERE [IsRecent] = 0 ORDER BY [Pinned] DESC, [Modified] DESC", True)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Public Shared Sub UpdateRecent()
        Try
            thRecent.Update()
        Catch ex As Exception
            MsgBox("Internal sql error:" & ex.ToString)
        End Try
    End Sub

    Public Shared Sub UpdateTemplates()
        Try
            thTemplates.Update()
        Catch ex As Exception
            MsgBox("Internal sql error:" & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds or refreshes the row for the open database, matched by full path. With no open
    ''' connection no row changes, but persist still writes any pending edits.
    ''' </summary>
    Public Shared Sub SaveRecent(ByVal persist As Boolean)

        If DbManager.DbConnStr <> "" Then
            Dim dr As DataRow = dtRecent.Rows.Find(DbManager.DbFullPath)
            If dr Is Nothing Then
                dr = dtRecent.NewRow()
                dr("GUID") = System.Guid.NewGuid()
                ' Drops the last four characters, so "Notes.sdf" becomes "Notes".
                dr("Name") = Strings.Left(DbManager.DbFileName, DbManager.DbFileName.Length - 4)
                dr("Created") = DateTime.Now
                dr("Path") = DbManager.DbFullPath
                dr("RecentOrder") = -1
                dr("IsRecent") = True
            End If
            dr("Modified") = DateTime.Now


            Dim dbGuid As String = TreeData.GetDbParamAsString(TreeData.DbParamsEnum.DbGuid)
            Dim thIcon As DataRow = IconData.dtUserIcons.Rows.Find(dbGuid)
            ' With no icon row for this database GUID, the existing Image is kept; an icon row
            ' with null content clears it.
            If thIcon IsNot Nothing Then
                If IsDBNull(thIcon("IconContent")) Then
                    dr("Image") = DBNull.Value
                Else
                    dr("Image") = thIcon("IconContent")
                End If
            End If


            Dim ColorString As String = TreeData.GetDbParamAsString(TreeData.DbParamsEnum.DbColor)
            ' Color is only overwritten when the stored parameter parses as a number.
            If IsNumeric(ColorString) Then
                dr("Color") = CInt(ColorString)
            End If


            ' Only a freshly created row is still Detached; a row found by Find is already in the
            ' table.
            If dr.RowState = DataRowState.Detached Then dtRecent.Rows.Add(dr)

        End If

        If persist Then UpdateRecent()
    End Sub

End Class
