' Lets the user create, pick and open the encrypted SQL Server Compact database files the
' application works on, and rebuilds the main window around whichever file is open. CreateDbFile
' and OpenDbFile only produce a path. LoadDatabase takes that path, upgrades the schema,
' initialises the shared data objects and tree engines, logs the user in and restores the last
' selection. The shared fields here hold the open file's name, folder, full path and connection
' string for the rest of the program. LoadDatabase("") serves as a reset: it clears that state and
' the interface, then returns False.
Imports System.IO
Imports BizSqlHelpers.SqlCeEngine
Imports qbinteraction
Imports System.Windows.Forms
Imports System.Drawing
Imports BizSqlHelpers

''' <summary>
''' Provides methods used for managing entities database.
''' </summary>
Friend Class DbManager
    ''' <summary>
    ''' Database connection string template
    ''' </summary>
    Friend Const ConnStrTemplate As String = "Data Source='{0}'; Max Database Size=4091; Password={1}; Persist Security Info=False;"
    Public Const TemplatesSubfolder As String = "\DbTemplates"

    ' entity database files
    Friend Shared DbFileName, DbFolder, DbConnStr As String
    ''' <summary>
    ''' Raised only after the chosen file is confirmed to exist, and cleared again on every return
    ''' from LoadDatabase, so other code can tell a load is in progress.
    ''' </summary>
    Friend Shared DbIsLoading As Boolean

#Region "DbFileManagement"

    ''' <summary>
    ''' Lets user specify a new entity database file
    ''' </summary>
    Public Shared Function CreateDbFile(TemplateName As String, fromScript As Boolean) As String
        ' Asks for a target path; the template or script is only applied after the user confirms
        ' with OK.
        Dim sfd As New SaveFileDialog

        With sfd
            .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            .Filter = "Qbase Database Files (*.qbd)|*.qbd|All Files (*.*)|*.*"
            .CheckPathExists = True
            .OverwritePrompt = True
            .FileName = "New Database"
            .DefaultExt = "qbd"
            .AddExtension = True
            .ValidateNames = True
            .Title = "Create New Database File"
        End With

        ' user initiated new database,
        ' get new database path and copy template

        If sfd.ShowDialog(MainWindow) = DialogResult.OK Then

            ' The script branch builds a fresh database at the chosen path, using the same
            ' password that LoadDatabase later puts into its connection string. The other branch
            ' copies a ready-made file.
            If fromScript Then
                ' Build from script, use language reources
                Dim sqlHelper As BizSqlHelpers.SqlCeHelper
                ' Also stores the new file's connection string in the shared DbConnStr, replacing
                ' the one for any database that is currently open.
                DbConnStr = String.Format(ConnStrTemplate, sfd.FileName, EncryptionClass.getPswd())
                sqlHelper = New SqlCeHelper(DbConnStr, Not AppVars.PowerMode)
                sqlHelper.CreateDatabase(sfd.FileName, EncryptionClass.getPswd())
                ' The tables and other objects come from the same Empty_Database resource script
                ' that LoadDatabase uses as its schema reference.
                sqlHelper.CreateDatabaseObjects(My.Resources.Empty_Database)
            Else

                ' Get SDF file from template folder
                Dim tplFN As String = Path.Combine(AppDataHelper.AppDataFolderPath(), "DbTemplates", TemplateName)
                Try
                    ' Overwrite is allowed because the dialog's OverwritePrompt has already asked
                    ' the user to confirm replacing an existing file.
                    File.Copy(tplFN, sfd.FileName, True)
                Catch ex As Exception
                    MsgBox("Could not create database")
                    Return String.Empty
                End Try
            End If
            ' The caller gets the new path (or String.Empty on cancel or copy failure) and decides
            ' whether to load it.
            Return sfd.FileName
        Else
            Return String.Empty
        End If

    End Function

    ''' <summary>
    ''' Creates new entity project.
    ''' </summary>
    ''' <param name="ProjectFolder">Folder where new project will be created</param>
    ''' <param name="ProjectName">Prospective project file name</param>
    Public Function NewEntityDb(ByVal ProjectFolder As String, ByVal ProjectName As String) As Boolean
        Dim AppPath As String
        ' Under ClickOnce deployment the source files sit in the deployment's data directory,
        ' otherwise next to the executable, in a "Databases" subfolder in both cases.
        If System.Deployment.Application.ApplicationDeployment.IsNetworkDeployed Then
            AppPath = System.Deployment.Application.ApplicationDeployment.CurrentDeployment.DataDirectory & "\Databases"
        Else
            AppPath = My.Application.Info.DirectoryPath & "\Databases"
        End If
        Dim NewMeasuresFN As String = AppPath & "\MainStorage.sdf"
        Dim NewLibraryFN As String = AppPath & "\Library.sdf"
        ' Both source files must exist; otherwise nothing is copied, so a project never gets only
        ' one of its two files.
        If File.Exists(NewMeasuresFN) And File.Exists(NewLibraryFN) Then
            Try
                ' The two sources become ProjectName.bcd and ProjectName.bcl in ProjectFolder,
                ' replacing any files already there.
                File.Copy(NewMeasuresFN, ProjectFolder & "\" & ProjectName & ".bcd", True)
                File.Copy(NewLibraryFN, ProjectFolder & "\" & ProjectName & ".bcl", True)
                Return True
            Catch ex As Exception
                MsgBox("Could not create Project files. Access to target folder location has been denied.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Return False
            End Try
        Else
            MsgBox("Could not create Project files. Application data files are missing or access is denied.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Presents user with Open File Dialog.
    ''' </summary>
    ''' <returns>Returns selected database file fullname, or String.Empty if cancel.</returns>
    Public Shared Function OpenDbFile() As String
        ' ask for file and open it
        Dim ofd As New OpenFileDialog
        With ofd
            .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            .Filter = "Qbase Database Files (*.qbd)|*.qbd|All Files (*.*)|*.*"
            .CheckPathExists = True
            .CheckFileExists = True
            .DefaultExt = "qbd"
            .ValidateNames = True
            .Title = "Open Existing Database File"
        End With

        ' Cancelling yields String.Empty, which callers test before calling LoadDatabase.
        If ofd.ShowDialog(MainWindow) = DialogResult.OK Then
            Return ofd.FileName
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Loads specified database file.
    ''' </summary>
    ''' <param name="DbPath">Database file fullname</param>
    ''' <returns>Returns false on error, otherwise true.</returns>
    Public Shared Function LoadDatabase(DbPath As String) As Boolean

        Dim DbInfo As FileInfo

        ' In locked mode the current interface and login are left as they are, and later steps
        ' skip the login dialog and the fallback node selection.
        Dim LockedMode As Boolean = PasswordHelper.AskLockMode
        ' close existing database
        If LockedMode Then
        Else
            ' clear everything, reset interface
            AppVars.LoggedUserGuid = Guid.Empty
            ' Clearing the path fields and the remembered last path means a failed or cancelled
            ' load leaves no stale database behind.
            DbFileName = ""
            DbFolder = ""
            DbFullPath = ""
            DbConnStr = ""

            With MainWindow
                .Text = My.Application.Info.Title
                .tslblCaptionText.Text = My.Application.Info.Title

                ' select home and set visible elements
                CommonFunctionsHelper.PerformItemClick(.tsbtnFile)

                .tsbtnDesign.Visible = False
                .tsbtnTools.Visible = False
                .tsbtnHomeFolder.Visible = False
                .tsbtnHomeList.Visible = False
                .tsbtnHomeView.Visible = False
                .tsbtnHomeCats.Visible = False
                .SplitContainerRight.BringToFront()
                ' clear info screen
                .PanelInfo1.BringToFront()
                .PanelInfo2.BringToFront()
                .CurNodeGuid = Guid.Empty
            End With

            My.Settings.AppLastDbFullPath = ""
        End If

        ' An empty path stops here after the reset, which is why the error branches call
        ' LoadDatabase("") to close everything down.
        If DbPath = "" Then
            DbIsLoading = False
            Return False
        End If

        ' attempt to read the entity database file
        Try
            ' The FileInfo constructor throws on malformed paths, so this catch covers bad input
            ' rather than a missing file.
            DbInfo = New FileInfo(DbPath)
        Catch ex As Exception
            MsgBox("Could not read the file!")
            DbIsLoading = False
            Return False
        End Try

        ' check if file exists, should exist,
        ' we have checked before.
        ' but User could have deleted it in the meantime

        If DbInfo.Exists Then
            ' seems like we are on
            DbIsLoading = True

            DbFileName = DbInfo.Name
            DbFolder = DbInfo.DirectoryName
            DbFullPath = DbPath

            My.Settings.AppLastDbFullPath = DbPath
            ' From here on DbConnStr is the connection every data object below is initialised
            ' with.
            DbConnStr = String.Format(ConnStrTemplate, DbPath, EncryptionClass.getPswd())

            ' Update database schema
            Dim pdb As SqlCeUpdateHelper = New SqlCeUpdateHelper(DbConnStr, My.Resources.Empty_Database, SqlCeHelper.DbInitOptions.ReplaceOnVersionChange, Not AppVars.PowerMode)

            ' The resource holds a comma-separated table list. Each entry is stripped of spaces,
            ' line breaks and brackets, so "[Users]" followed by CR LF becomes "Users".
            Dim tables As String() = My.Resources.sql_tables_update_list.Split(","c)
            For i As Integer = 0 To tables.Length - 1
                tables(i) = tables(i).Trim(New Char() {" "c, ControlChars.Cr, ControlChars.Cr, ControlChars.Lf, "["c, "]"c})
            Next
            ' With ReplaceOnVersionChange the helper compares the file against the Empty_Database
            ' script; in power mode its log is shown afterwards.
            Dim res As Boolean = pdb.UpdateSchema(tables)
            If AppVars.PowerMode Then
                MsgBox(pdb.Log.ToString)
            End If
            pdb = Nothing
            If Not res Then
                MsgBox("Failed to update database. The selected database cannot be opened.")
                ' Resets the interface and state before reporting failure, so the half-loaded file
                ' is not left as the current database.
                LoadDatabase("")
                DbIsLoading = False
                Return False
            End If

            IconPicker = Nothing
            ' Recreated for each load so icons come from the newly opened file.
            IconPicker = New IconData(DbConnStr)
            ' INITIALIZE DATA OBJECTS

            UsersData.Initialize(DbConnStr, True)

            ' set design lock mode
            TreeData.Initialize(DbConnStr, True)

            ' Must run after TreeData.Initialize, because the parameter reads below go through
            ' TreeData.
            ParamsDefaultsHelper.InitializeDbParams()

            Dim DesignLock As String = TreeData.GetDbParamAsString("DesignLock")
            ' The stored flag only matters when design lock is already on. For example, "False"
            ' turns it off, and an empty or unparsable value also leaves it False because TryParse
            ' returns False on failure.
            If AppVars.DesignLock Then
                Boolean.TryParse(DesignLock, AppVars.DesignLock)
            End If

            ' Generate Guid for this database file
            ' and set color
            If TreeData.GetDbParamAsString(TreeData.DbParamsEnum.DbGuid) = "" Then
                ' Runs only the first time a file is opened. The file gets a permanent Guid and a
                ' random colour, stored as its ARGB integer in text.
                TreeData.SetDbParam(TreeData.DbParamsEnum.DbGuid, Guid.NewGuid.ToString, False)
                TreeData.SetDbParam(TreeData.DbParamsEnum.DbColor, ColorsHelper.GetRandomColor.ToArgb.ToString, True)
            End If


            ' preload recent list for OpenDbScr screen
            FileScreensEngine.SaveRecent(True)
            ' The recent list is saved first so the open screen shows this file in it.
            MainWindow.OpenDbScr.LoadRecent()

            ' A database with no user accounts is opened anonymously (Guid.Empty), which the
            ' checks below treat like an administrator.
            If UsersData.dtUserAccounts.Rows.Count = 0 Then
                AppVars.LoggedUserGuid = Guid.Empty
            Else
                ' ask user to log in, only if not locked
                If LockedMode Then
                ElseIf UserLoginDialog.ShowDialog(MainWindow, False, True) <> DialogResult.Yes Then
                    ' Cancelling the login aborts the load, but the path and connection fields set
                    ' above stay as they are.
                    DbIsLoading = False
                    Return False
                End If
            End If

            ' set database left panel width
            Dim NaviW As Integer
            ' A missing or non-numeric value leaves NaviW at 0, which falls back to 200. A stored
            ' "350" gives a 350-pixel panel.
            Integer.TryParse(TreeData.GetDbParamAsString("NaviWidth"), NaviW)
            If NaviW = 0 Then
                ' default
                NaviW = 200
            End If
            ' SplitterDistance throws when the value does not fit the current window size, so a
            ' bad stored width is ignored.
            Try
                MainWindow.SplitContainerMain.SplitterDistance = NaviW
            Catch ex As Exception
                ' ignore any errors here
            End Try

            ' create treevview and

            TreeEng = Nothing
            ' Builds the main tree from the database just initialised; it must exist before the
            ' empty-tree check and the node restore below.
            TreeEng = New MainTreeEngine(MainWindow.TreeViewExtMain, MainWindow.MainTreeContextMenuStrip)

            ' Administrators and anonymous users get the design panel; other users only see the
            ' navigation tree, and the load fails if that tree is empty.
            If AppVars.LoggedAsAdmin OrElse
                AppVars.LoggedUserGuid = Guid.Empty Then

                With MainWindow
                    .SplitContainerLeft.Panel2Collapsed = False
                    .tsbtnDesign.Visible = True
                End With
            Else
                With MainWindow
                    .SplitContainerLeft.Panel2Collapsed = True
                    .tsbtnDesign.Visible = False
                    ' check if trees are not empty
                    If MainTreeEngine.MyTree.Nodes.Count = 0 Then
                        MessageBox.Show("The User Navigation Menu does not contain any items. Log in as Administrator and add some views or shortcuts", "QBase", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        DbIsLoading = False
                        Return False
                    End If
                End With
            End If

            ' The object tree is built after the main tree because the node restore below searches
            ' both.
            ObjTreeEng = Nothing
            ObjTreeEng = New ObjectTreeEngine(MainWindow.TreeViewExtObjects, MainWindow.ObjectTreeContextMenuStrip)

            ' initialize all categories for design panel
            CatsData.InitializeAll(DbConnStr, True)

            ' set main window caption

            With MainWindow
                .Text = My.Application.Info.Title & " - " & DbPath
                .tslblCaptionText.Text = .Text
            End With

            ' try to restore last node
            Dim LastNodeGuid As String = TreeData.GetDbParamAsString(TreeData.DbParamsEnum.LastNode)
            ' Nodes are keyed by Guid text, so Find searches every level of both trees for the
            ' last selected node.
            Dim LastNodes() As TreeNode = MainWindow.TreeViewExtMain.Nodes.Find(LastNodeGuid, True)
            Dim LastObjNodes() As TreeNode = MainWindow.TreeViewExtObjects.Nodes.Find(LastNodeGuid, True)

            With MainWindow
                .SplitContainerMain.BringToFront()
                .SplitContainerRight.BringToFront()
                .PanelInfo1.BringToFront()
                .PanelInfo2.BringToFront()
                .TreeViewExtMain.SelectedNode = Nothing
                .TreeViewExtObjects.SelectedNode = Nothing

                ' Restores in priority order: the last main-tree node, then the last object node,
                ' then the first list, then the first main node; if all of these are unavailable,
                ' the Design view is opened. Object-tree choices need admin or anonymous login,
                ' and the fallbacks are skipped in locked mode.
                If LastNodes.Length > 0 Then
                    .TreeViewExtMain.SelectedNode = LastNodes(0)
                Else
                    If LastObjNodes.Length > 0 AndAlso
                        (AppVars.LoggedAsAdmin OrElse
                            AppVars.LoggedUserGuid = Guid.Empty) Then
                        .TreeViewExtObjects.SelectedNode = LastObjNodes(0)
                    Else
                        If Not LockedMode AndAlso
                           MainWindow.TreeViewExtObjects.Nodes.Item("Lists").Nodes.Count > 0 AndAlso
                           (AppVars.LoggedAsAdmin OrElse
                            AppVars.LoggedUserGuid = Guid.Empty) Then
                            .TreeViewExtObjects.SelectedNode = .TreeViewExtObjects.Nodes("Lists").Nodes(0)
                        Else
                            If LockedMode Then

                            ElseIf MainWindow.TreeViewExtMain.Nodes.Count > 0 Then
                                ' select first main node
                                .TreeViewExtMain.SelectedNode = .TreeViewExtMain.Nodes(0)
                            Else
                                CommonFunctionsHelper.PerformItemClick(.tsbtnDesign)
                            End If
                        End If
                    End If

                End If

            End With


            ' Hotkeys are registered again on every successful load.
            LoadHotKeys()

            ' Success is the only path that reaches the end with the database fully wired into the
            ' window.
            DbIsLoading = False
            Return True
        Else
            MsgBox("File has been moved or deleted!")
            LoadDatabase("")
            DbIsLoading = False
            Return False
        End If


    End Function

    ''' <summary>
    ''' Builds the two global hotkeys from user settings and writes any missing defaults back into
    ''' My.Settings before registering them.
    ''' </summary>
    Public Shared Sub LoadHotKeys()
        Const SELECTION_KEY As String = "selection"
        Const SCREENCAPTURE_KEY As String = "screenCapture"
        Const SELECTION_SCREENCAPTURE As String = "S"
        Const SELECTION_KEYCODE As String = "Insert"

        Dim kc As KeysConverter = New KeysConverter()
        With HotKeysHelper.HotKey1
            .HotKeyName = SELECTION_KEY
            ' Modifiers are stored as letters, S, C and A for Shift, Ctrl and Alt, so "CS" means
            ' Ctrl+Shift.
            .KeyModShift = My.Settings.HotKey1Modifiers.Contains("S")
            .KeyModCtrl = My.Settings.HotKey1Modifiers.Contains("C")
            .KeyModAlt = My.Settings.HotKey1Modifiers.Contains("A")
            If My.Settings.HotKey1KeyCode = "" Then
                My.Settings.HotKey1KeyCode = kc.ConvertToInvariantString(Keys.Insert)
            End If
            ' An empty key code defaults to Insert, in the converter's invariant text form, so the
            ' conversion back always has something to parse.
            .Key = CType(kc.ConvertFromInvariantString(My.Settings.HotKey1KeyCode), Keys)
        End With

        With HotKeysHelper.HotKey2
            .HotKeyName = SCREENCAPTURE_KEY
            ' Only when both parts are unset does the screen-capture key get the Shift default,
            ' which together with the Insert default below gives Shift+Insert.
            If My.Settings.HotKey2KeyCode = "" AndAlso
               My.Settings.HotKey2Modifiers = "" Then
                My.Settings.HotKey2Modifiers = SELECTION_SCREENCAPTURE
            End If
            .KeyModShift = My.Settings.HotKey2Modifiers.Contains("S")
            .KeyModCtrl = My.Settings.HotKey2Modifiers.Contains("C")
            .KeyModAlt = My.Settings.HotKey2Modifiers.Contains("A")
            If My.Settings.HotKey2KeyCode = "" Then
                My.Settings.HotKey2KeyCode = kc.ConvertToInvariantString(Keys.Insert)
            End If
            .Key = CType(kc.ConvertFromInvariantString(My.Settings.HotKey2KeyCode), Keys)
        End With

        ' Registration happens only after both hotkey definitions are filled in.
        HotKeysHelper.RegisterHotKeys()
    End Sub

#End Region

    ''' <summary>
    ''' Backing field for DbFullPath, which LoadDatabase sets to the opened file's full path and
    ''' clears on reset.
    ''' </summary>
    Private Shared b_DbFullPath As String
    Public Shared Property DbFullPath As String
        Get
            Return b_DbFullPath
        End Get
        Set(value As String)
            b_DbFullPath = value
        End Set
    End Property

    ''' <summary>
    ''' Treeview data engine
    ''' </summary>
    Public Shared TreeDat As TreeData

    ''' <summary>
    ''' Main Tree engine
    ''' </summary>
    Public Shared TreeEng As MainTreeEngine
    ''' <summary>
    ''' ObjectTreeEngine
    ''' </summary>
    Public Shared ObjTreeEng As ObjectTreeEngine

    ''' <summary>
    ''' Replaced by LoadDatabase with a new instance bound to each opened database.
    ''' </summary>
    Public Shared IconPicker As IconData
End Class
