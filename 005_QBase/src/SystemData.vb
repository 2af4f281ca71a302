' Shared application state. AppVars properties update MainWindow toolbar controls when set, and
' some also write database parameters. LoggedUserGuid looks users up in UsersData.dtUserAccounts,
' so UsersData must be initialized and fed before a user is set. That setter also recomputes
' LoggedAsAdmin, which the DesignLock setter reads, so the user should be set before DesignLock.
' UsersData wraps the account and permission tables through SqlCeTableHelper with primary keys so
' rows can be found by key.
Imports BizSqlHelpers
Imports System.Deployment.Application
Class AppVars
    Friend Shared CatsDataChanged As Boolean

    Shared b_LoggedUserGuid As Guid = Nothing
    ''' <summary>
    ''' Assigning the current value does nothing. Guid.Empty shows "OFF". A GUID with no matching
    ''' row leaves the button text as it was and clears admin, yet is still saved as the last user.
    ''' </summary>
    Friend Shared Property LoggedUserGuid As Guid
        Get
            Return b_LoggedUserGuid
        End Get
        Set(value As Guid)
            If b_LoggedUserGuid = value Then Exit Property
            If value = Nothing Then value = Guid.Empty
            b_LoggedUserGuid = value

            ' Admin is cleared first and raised again only when the found row has UserIsAdminYN
            ' true. A DBNull flag counts as non-admin.
            LoggedAsAdmin = False
            If value = Guid.Empty Then
                MainWindow.tsddbtnAccounts.Text = "OFF"
                MainWindow.tsddbtnAccounts.Image = My.Resources.acct_white_x18
            Else
                ' Find relies on the UserGuid primary key set in UsersData.Initialize.
                Dim row As DataRow = UsersData.dtUserAccounts.Rows.Find(value)
                If row IsNot Nothing Then
                    MainWindow.tsddbtnAccounts.Text = row("UserName").ToString
                    MainWindow.tsddbtnAccounts.Image = My.Resources.acct_white_x18
                    If Not IsDBNull(row("UserIsAdminYN")) AndAlso CBool(row("UserIsAdminYN")) = True Then
                        LoggedAsAdmin = True
                        MainWindow.tsddbtnAccounts.Image = My.Resources.acct_red_x18
                    End If
                End If
            End If
            TreeData.SetDbParam(TreeData.DbParamsEnum.LastUser, value.ToString, True)
            TreeData.SetDbParam("LastUser", value.ToString, True)

        End Set
    End Property

    'User editable settings
    Shared b_DesignLock As Boolean
    ''' <summary>
    ''' While a non-admin user is logged in, any assignment forces the lock on, hides both lock
    ''' buttons and saves nothing. With an admin or with no user, the value is applied and saved as
    ''' "True" or "False".
    ''' </summary>
    Public Shared Property DesignLock As Boolean
        Get
            Return b_DesignLock
        End Get
        Set(value As Boolean)
            If Not LoggedAsAdmin AndAlso LoggedUserGuid <> Nothing Then
                'If it is locked out, and admin is not logged ON, then lock it!
                'And no unclock either
                b_DesignLock = True
                MainWindow.tsbtnLocked.Visible = False
                MainWindow.tsbtnUnlocked.Visible = False
            Else
                b_DesignLock = value
                If b_DesignLock Then
                    MainWindow.tsbtnLocked.Visible = True
                    MainWindow.tsbtnUnlocked.Visible = False
                    MainWindow.SplitContainerLeft.Panel2Collapsed = True
                    MainWindow.tsbtnDesign.Visible = False
                    MainWindow.tsbtnTools.Visible = False
                    MainWindow.tsbtnSettings.Visible = False
                    ' When locking while the design or tools view is active, each visible home
                    ' button is clicked in turn to leave that view.
                    If MainWindow.tsbtnDesign.Checked OrElse MainWindow.tsbtnTools.Checked Then
                        If MainWindow.tsbtnHomeCats.Visible Then CommonFunctionsHelper.PerformItemClick(MainWindow.tsbtnHomeCats)
                        If MainWindow.tsbtnHomeFolder.Visible Then CommonFunctionsHelper.PerformItemClick(MainWindow.tsbtnHomeFolder)
                        If MainWindow.tsbtnHomeList.Visible Then CommonFunctionsHelper.PerformItemClick(MainWindow.tsbtnHomeList)
                        If MainWindow.tsbtnHomeView.Visible Then CommonFunctionsHelper.PerformItemClick(MainWindow.tsbtnHomeView)
                    End If
                Else
                    MainWindow.tsbtnLocked.Visible = False
                    MainWindow.tsbtnUnlocked.Visible = True
                    MainWindow.SplitContainerLeft.Panel2Collapsed = False
                    MainWindow.tsbtnDesign.Visible = True
                    MainWindow.tsbtnTools.Visible = True
                    MainWindow.tsbtnSettings.Visible = True
                End If
                TreeData.SetDbParam("DesignLock", b_DesignLock.ToString, True)
            End If

            MainWindow.SplitContainerLeft.Panel2Collapsed = b_DesignLock

            'This is added to reload stuff after lock-unlock
            If Not DbManager.DbIsLoading Then
                MainTreeEngine.LoadTreeState()
            End If
        End Set
    End Property
    Shared b_AppInEditMode As Boolean

    Public Shared Property AppInEditMode As Boolean
        Get
            Return b_AppInEditMode
        End Get
        Set(value As Boolean)
            ' The status text changes only on a real transition.
            If b_AppInEditMode = value Then Exit Property
            b_AppInEditMode = value
            If value Then
                MainWindow.tsslStatus.Text = "Editing..."
            Else
                MainWindow.tsslStatus.Text = "Ready"
            End If
        End Set
    End Property

    Shared b_powerMode As Boolean = False
    Public Shared Property PowerMode As Boolean
        Get
            Return b_powerMode
        End Get
        Set(value As Boolean)
            ' The new value is also written to user settings and shown on the power-mode label.
            If b_powerMode = value Then Exit Property
            b_powerMode = value
            My.Settings.AppPowerMode = value
            MainWindow.MyCategoriesCtrl.SetPowerMode(value)
            MainWindow.tsslblPowerMode.Visible = value
        End Set
    End Property

    Friend Enum AppEditionEnum
        Free
        Pro
        Standard
        Basic
    End Enum

    ''' <summary>
    ''' Defaults to Free. The setter only stores the value and touches no UI.
    ''' </summary>
    Shared b_AppEdition As AppEditionEnum = AppEditionEnum.Free
    Friend Shared Property AppEdition As AppEditionEnum
        Get
            Return b_AppEdition
        End Get
        Set(value As AppEditionEnum)
            If value = b_AppEdition Then Exit Property
            b_AppEdition = value
        End Set
    End Property

    ''' <summary>
    ''' Written only by the LoggedUserGuid setter.
    ''' </summary>
    Friend Shared LoggedAsAdmin As Boolean
    Friend Shared AppRestarting As Boolean
End Class


Class UsersData

    Friend Shared MyConnStr As String
    Shared thUserAccounts As SqlCeTableHelper

    Friend Shared dtUserAccounts As DataTable
    Shared thUserPermissions As SqlCeTableHelper

    Friend Shared dtUserPermissions As DataTable

    Public Enum UIElementsEnum
        NotSet

    End Enum

    ''' <summary>
    ''' Both tables get primary keys: a single UserGuid key, and a composite UserGuid, ElementGuid
    ''' and ElementID key for permissions. With feed False the tables stay unloaded until
    ''' FeedUserAccounts runs.
    ''' </summary>
    Friend Shared Sub Initialize(connStr As String, feed As Boolean)
        MyConnStr = connStr
        thUserAccounts = New SqlCeTableHelper(connStr, "UserAccounts", False, Not AppVars.PowerMode)
        dtUserAccounts = thUserAccounts.DataTable
        thUserAccounts.SetPrimaryKey(New String() {"UserGuid"}, True)

        thUserPermissions = New SqlCeTableHelper(connStr, "UserPermissions", False, Not AppVars.PowerMode)
        dtUserPermissions = thUserPermissions.DataTable
        thUserPermissions.SetPrimaryKey(New String() {"UserGuid", "ElementGuid", "ElementID"}, True)

        If feed Then FeedUserAccounts()
    End Sub

    Friend Shared Sub FeedUserAccounts()
        Try
            ' Admins load first, then users by name. A failure shows a message and returns before
            ' permissions are loaded.
            thUserAccounts.ExecuteSelectSql("SELECT * FROM UserAccounts ORDER BY [UserIsAdminYN] DESC, [UserName] ASC", True)
        Catch ex As Exception
            MsgBox("Loading data from database failed !", MsgBoxStyle.Critical, My.Application.Info.Title)
            Exit Sub
        End Try

        Try
            thUserPermissions.Fill()
        Catch ex As Exception
            MsgBox("Loading data from database failed !", MsgBoxStyle.Critical, My.Application.Info.Title)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Accounts are saved before permissions. If the account update fails, the permissions update
    ''' is skipped and the full exception text is shown.
    ''' </summary>
    Friend Shared Sub UpdateUserAccounts()
        Try
            thUserAccounts.Update()
        Catch ex As Exception
            MsgBox("Internal sql error:" & ex.ToString)
            Exit Sub
        End Try

        Try
            thUserPermissions.Update()
        Catch ex As Exception
            MsgBox("Internal sql error:" & ex.ToString)
            Exit Sub
        End Try
    End Sub


End Class
