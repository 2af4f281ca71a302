''' <summary>
''' User accounts, each test on a new database made through the Create path, with a
''' list in a folder of the navigation, and closed at its end. The dialogs are answered as a person
''' would: a button that opens further dialogs is pressed after the answerer's turn (BeginInvoke),
''' so the answerer is free to answer those too.
''' </summary>
Public Class AccountTests
    Implements IDisposable

    Private ReadOnly w As MainWindow
    Private ReadOnly dbPath As String
    Private ReadOnly listGuid As Guid

    Public Sub New()
        ' TestSupport.MainWindow supplies the window whose menus and trees the tests drive.
        w = TestSupport.MainWindow()
        dbPath = Path.Combine(NewFolder(), "Accounts.qbd")
        ' Each test gets a new file, so accounts made in one test never reach another.
        CreateDatabase(dbPath)
        Assert.True(DbManager.LoadDatabase(dbPath))
        ' Adding a list selects its new node in label edit; EndEdit(True) cancels the edit, so the
        ' list keeps its default name.
        ClickItem(w.Ribbons.tsmiAddList)
        Dim listNode As TreeNode = w.TreeViewExtObjects.SelectedNode
        listNode.EndEdit(True)
        ' The list's GUID names both its data table and its node in the main tree, which
        ' EntriesInFile and ListNode rely on.
        listGuid = CType(listNode.Tag, ObjectTreeEngine.ObjectNodeInfo).ObjectGUID
        ' The new folder is selected, and its node's Name is the folder's GUID.
        MainTreeEngine.AddFolder(False)
        Dim folderGuid As Guid = Guid.Parse(w.TreeViewExtMain.SelectedNode.Name)
        ' The list node is selected again before AddNaviItem, which is given the folder's GUID to
        ' place the list under it.
        w.TreeViewExtObjects.SelectedNode = listNode
        MainTreeEngine.AddNaviItem(folderGuid)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' An empty path closes the database, as the tests also do partway through before reopening
        ' the file.
        DbManager.LoadDatabase("")
    End Sub

#Region "Helpers"

    Private Shared Sub Later(d As Form, act As Action)
        ' BeginInvoke queues the action on the dialog's message loop, so it runs after the
        ' answerer's callback returns. A button press that opens another dialog then blocks only
        ' the queued action.
        d.BeginInvoke(act)
    End Sub

    Private Shared Sub Fill(d As Form, ParamArray nameAndText() As String)
        ' The arguments come in name and text pairs; an odd count fails on the last name, which
        ' has no text.
        For i As Integer = 0 To nameAndText.Length - 1 Step 2
            AllControls(d).First(Function(c) c.Name = nameAndText(i)).Text = nameAndText(i + 1)
        Next
    End Sub

    ''' <summary>Answers the registration dialog with a name and a password typed twice.</summary>
    Private Shared Function Register(name As String, pswd As String) As Action(Of Form)
        Return Sub(d)
                   Fill(d, "tbUserName", name, "tbPassword", pswd, "tbRepeatPassword", pswd)
                   ' OK is pressed later, so any message box it raises can be answered by the next
                   ' reply.
                   Later(d, Sub() PressButton(d, "OK"))
               End Sub
    End Function

    ''' <summary>Answers the login dialog as the given user with the given password.</summary>
    Private Shared Function Login(name As String, pswd As String) As Action(Of Form)
        Return Sub(d)
                   ' The user is chosen by selecting the name in the combo box.
                   CType(d, UserLoginDialog).ComboBoxUsers.SelectedItem = name
                   Fill(d, "tbPassword", pswd)
                   Later(d, Sub() PressButton(d, "OK"))
               End Sub
    End Function

    ''' <summary>The texts of the message boxes answered, in order.</summary>
    Private ReadOnly said As New List(Of String)

    ''' <summary>
    ''' Presses a button of the dialog. A message box's text is kept in said first: Mono's message
    ''' box draws it itself, from its msgbox_text field, with no label to read.
    ''' </summary>
    Private Function Press(text As String) As Action(Of Form)
        Return Sub(d)
                   Dim f As FieldInfo = d.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                   ' Only Mono's message box has this field; for other dialogs nothing is added to
                   ' said.
                   If f IsNot Nothing Then said.Add(CStr(f.GetValue(d)))
                   Later(d, Sub() PressButton(d, text))
               End Sub
    End Function

    ''' <summary>Ticks or clears a right of the user shown, as a click on its check box does.</summary>
    Private Sub SetRight(d As Form, change As Boolean, value As Boolean)
        Dim dlg As AccountManagementDialog = CType(d, AccountManagementDialog)
        Dim dgv As DataGridView = dlg.dgvPermissions
        ' The grid row used is the one whose node GUID cell holds the list's GUID.
        Dim row As DataGridViewRow = dgv.Rows.Cast(Of DataGridViewRow)().First(Function(r) listGuid.Equals(r.Cells(dlg.ColNodeGuid.Index).Value))
        ' When change is True the change-allowed column is used, otherwise the read-allowed one.
        Dim cell As DataGridViewCell = row.Cells(If(change, dlg.ColChangeAllowed, dlg.ColReadAllowed).Index)
        dgv.CurrentCell = cell
        ' Editing through BeginEdit and EndEdit commits the value the way a click does, through
        ' the grid's edit path, rather than by writing the cell's Value.
        dgv.BeginEdit(False)
        CType(cell, DataGridViewCheckBoxCell).EditingCellFormattedValue = value
        dgv.EndEdit()
    End Sub

    ''' <summary>
    ''' Turns accounts on with an administrator "admin", then adds "bob", who may read the list.
    ''' </summary>
    Private Sub TurnOnWithBob()
        ' The replies go in dialog order: the first registration, the accounts dialog, the second
        ' user's registration opened by Add User, and the message box shown after OK.
        Using New DialogAnswerer(Register("admin", "secret1"),
                                 Sub(d) Later(d, Sub()
                                                     ' Add User opens the registration dialog modally, so
                                                     ' SetRight and OK run only after the third reply has
                                                     ' closed it.
                                                     PressButton(d, "Add User")
                                                     SetRight(d, False, True)
                                                     PressButton(d, "OK")
                                                 End Sub),
                                 Register("bob", "bobpass1"),
                                 Press("OK"))
            ClickItem(w.tsmiUserAccounts)
        End Using
        ' The list is cleared so that, in each test, said holds only the messages that test
        ' causes.
        said.Clear()
    End Sub

    ''' <summary>Opens the accounts dialog as the administrator logged in and acts on it.</summary>
    Private Sub Manage(act As Action(Of Form), ParamArray nested() As Action(Of Form))
        ' The accounts dialog is acted on later, so dialogs opened by act can be answered by the
        ' nested replies in order.
        Using a As New DialogAnswerer(Sub(d) Later(d, Sub() act(d)))
            For Each n As Action(Of Form) In nested
                a.Expect(n)
            Next
            ClickItem(w.tsmiUserAccounts)
        End Using
    End Sub

    ''' <summary>Logs out, answering the login that follows; returns the dialogs seen.</summary>
    Private Function LogOutAndIn(ParamArray replies() As Action(Of Form)) As List(Of String)
        Using a As New DialogAnswerer(replies)
            ClickItem(w.tsmiLogOut)
            ' Seen is read before the answerer is disposed at End Using.
            Return a.Seen
        End Using
    End Function

    ''' <summary>The user accounts as the file holds them, by name.</summary>
    Private Function AccountsInFile() As Dictionary(Of String, DataRow)
        Dim th As New BizSqlHelpers.SqlCeTableHelper(DbManager.DbConnStr, "UserAccounts", False, True)
        th.Fill()
        ' ToDictionary throws on a repeated user name.
        Return th.DataTable.Rows.Cast(Of DataRow)().ToDictionary(Function(r) r("UserName").ToString)
    End Function

    Private Function PermissionsInFile() As DataTable
        Dim th As New BizSqlHelpers.SqlCeTableHelper(DbManager.DbConnStr, "UserPermissions", False, True)
        th.Fill()
        Return th.DataTable
    End Function

    Private Function EntriesInFile() As Integer
        ' The list's entries live in a table named by its GUID.
        Dim th As New BizSqlHelpers.SqlCeTableHelper(DbManager.DbConnStr, listGuid.ToString, False, True)
        th.Fill()
        Return th.DataTable.Rows.Count
    End Function

    Private Function ListNode() As TreeNode
        ' This returns Nothing when the main tree shows no node for the list.
        Return w.TreeViewExtMain.Nodes.Find(listGuid.ToString, True).FirstOrDefault
    End Function

#End Region

    <Fact>
    Public Sub TurningAccountsOnCreatesTheFirstAdministratorAndLogsHimIn()
        Using New DialogAnswerer(Register("admin", "secret1"), Press("OK"))
            ClickItem(w.tsmiUserAccounts)
        End Using
        Dim admin As DataRow = AccountsInFile()("admin")
        Assert.True(CBool(admin("UserIsAdminYN")))
        Assert.Equal(admin("UserGuid"), AppVars.LoggedUserGuid)
        Assert.True(AppVars.LoggedAsAdmin)
        Assert.Equal("admin", w.tsddbtnAccounts.Text)
        ' The accounts flag is kept as a database parameter.
        Assert.Equal("True", TreeData.GetDbParamAsString(TreeData.DbParamsEnum.AccountsActive))
    End Sub

    <Fact>
    Public Sub OpeningTheDatabaseAsksForALoginRefusesAWrongPasswordAndShowsTheListReadOnly()
        TurnOnWithBob()
        ' an entry, made by the administrator
        w.TreeViewExtMain.SelectedNode = ListNode()
        ' The entry is added while the administrator is logged in, so the file holds one entry for
        ' the read-only check below.
        w.MyListViewCtrl.AddRecord(True)
        Assert.Equal(1, EntriesInFile())
        DbManager.LoadDatabase("")

        ' The first OK, with a wrong password, raises a message box answered by the second reply;
        ' then the right password is typed and OK is pressed again.
        Using New DialogAnswerer(Sub(d)
                                     CType(d, UserLoginDialog).ComboBoxUsers.SelectedItem = "bob"
                                     Fill(d, "tbPassword", "wrong-one")
                                     Later(d, Sub()
                                                  PressButton(d, "OK")
                                                  Fill(d, "tbPassword", "bobpass1")
                                                  PressButton(d, "OK")
                                              End Sub)
                                 End Sub, Press("OK"))
            ' LoadDatabase asks for the login and returns True once the second try succeeds.
            Assert.True(DbManager.LoadDatabase(dbPath))
            Assert.Equal({"The supplied password and login do not match"}, said)
        End Using
        Assert.Equal(AccountsEngine.GetUserGuid("bob"), AppVars.LoggedUserGuid)
        ' That user is not an administrator, and the design button is hidden.
        Assert.False(AppVars.LoggedAsAdmin)
        Assert.False(w.tsbtnDesign.Available)

        w.TreeViewExtMain.SelectedNode = ListNode()
        ' With the read right only, the grid is read-only and the add-row button is hidden.
        Assert.True(w.MyListViewCtrl.MyDGV.ReadOnly)
        Assert.False(w.Ribbons.tsbtnAddRow.Available)
        ' Add Item opens no entry
        Using a As New DialogAnswerer(Press("OK"))
            ClickItem(w.Ribbons.tsbtnAddItem)
            ' No dialog appears, so the spare reply is never used and the entry count stays at
            ' one.
            Assert.Empty(a.Seen)
        End Using
        Assert.Equal(1, EntriesInFile())
    End Sub

    <Fact>
    Public Sub LoggingOutAsksForALoginAndACancelledLoginLeavesTheDatabaseClosed()
        TurnOnWithBob()
        ' Cancelling the login that follows log-out leaves nobody logged in and the database
        ' closed: the File tab is checked and the home list button is hidden.
        Dim seen As List(Of String) = LogOutAndIn(Press("Cancel"))
        Assert.Single(seen)
        Assert.StartsWith("User Login", seen(0))
        Assert.Equal(Guid.Empty, AppVars.LoggedUserGuid)
        Assert.True(w.tsbtnFile.Checked)
        Assert.False(w.tsbtnHomeList.Available)
    End Sub

    <Fact>
    Public Sub ChangingOnesPasswordRefusesAWrongOldOneAndLetsTheUserLogInWithTheNewOne()
        TurnOnWithBob()
        LogOutAndIn(Login("bob", "bobpass1"))
        Using a As New DialogAnswerer(Sub(d)
                                          ' The first try gives a wrong old password; after the
                                          ' message it raises, the right old password is typed and
                                          ' OK is pressed again.
                                          Fill(d, "tbOldPassword", "not-his", "tbPassword", "newbob22", "tbRepeatPassword", "newbob22")
                                          Later(d, Sub()
                                                       PressButton(d, "OK")
                                                       Fill(d, "tbOldPassword", "bobpass1")
                                                       PressButton(d, "OK")
                                                   End Sub)
                                      End Sub, Press("OK"))
            ClickItem(w.tsmiChangePassword)
            Assert.Equal({"The old password is incorrect."}, said)
        End Using
        ' The file's UserPassword column then holds the new text as typed.
        Assert.Equal("newbob22", AccountsInFile()("bob")("UserPassword"))
        LogOutAndIn(Login("bob", "newbob22"))
        Assert.Equal(AccountsEngine.GetUserGuid("bob"), AppVars.LoggedUserGuid)
    End Sub

    <Fact>
    Public Sub AResetPasswordIsChosenAnewAtTheNextLogin()
        TurnOnWithBob()
        Manage(Sub(d)
                   ' Reset Password asks for confirmation, answered Yes, and then shows a message,
                   ' answered OK, by the nested replies in that order.
                   CType(d, AccountManagementDialog).ComboBoxUsers.SelectedItem = "bob"
                   PressButton(d, "Reset Password")
                   PressButton(d, "OK")
               End Sub, Press("Yes"), Press("OK"))
        ' A reset leaves the stored password DBNull.
        Assert.True(IsDBNull(AccountsInFile()("bob")("UserPassword")))

        ' The login is answered with a new password, and a second dialog asks for it again; only
        ' the repeat field is filled there.
        Dim seen As List(Of String) = LogOutAndIn(Login("bob", "fresh123"), Sub(d)
                                                                              Fill(d, "tbRepeatPassword", "fresh123")
                                                                              Later(d, Sub() PressButton(d, "OK"))
                                                                          End Sub)
        ' Two dialogs are seen: the login and the one asking for the password again.
        Assert.Equal(2, seen.Count)
        Assert.Equal(AccountsEngine.GetUserGuid("bob"), AppVars.LoggedUserGuid)
        Assert.Equal("fresh123", AccountsInFile()("bob")("UserPassword"))
    End Sub

    <Fact>
    Public Sub DeletingAUserRemovesHimAndHisRights()
        TurnOnWithBob()
        ' This is the single read right granted in TurnOnWithBob.
        Assert.Equal(1, PermissionsInFile().Rows.Count)
        Manage(Sub(d)
                   CType(d, AccountManagementDialog).ComboBoxUsers.SelectedItem = "bob"
                   PressButton(d, "Delete User")
                   PressButton(d, "OK")
               End Sub, Press("Yes"))
        ' Deleting the user also deletes that user's permission rows.
        Assert.Equal({"admin"}, AccountsInFile().Keys.ToArray)
        Assert.Equal(0, PermissionsInFile().Rows.Count)
    End Sub

    <Fact>
    Public Sub TurningAccountsOffDeletesEveryAccountAndTheDatabaseOpensWithoutLogin()
        TurnOnWithBob()
        ' The confirmation is answered Yes; the asserts show every account and right removed and
        ' nobody logged in.
        Manage(Sub(d) PressButton(d, "Turn off Accounts"), Press("Yes"))
        Assert.Empty(AccountsInFile())
        Assert.Equal(0, PermissionsInFile().Rows.Count)
        Assert.Equal("False", TreeData.GetDbParamAsString(TreeData.DbParamsEnum.AccountsActive))
        Assert.Equal(Guid.Empty, AppVars.LoggedUserGuid)
        Assert.Equal("OFF", w.tsddbtnAccounts.Text)
        ' This answerer has no replies, and reopening the file raises no dialog.
        Using a As New DialogAnswerer()
            Assert.True(DbManager.LoadDatabase(dbPath))
            Assert.Empty(a.Seen)
        End Using
        Assert.True(w.tsbtnDesign.Available)
    End Sub

    <Fact>
    Public Sub TheChangeRightGivesReadAndClearingReadTakesChange()
        TurnOnWithBob()
        ' The function re-reads the file at each call, so each check sees the state after the
        ' latest OK.
        Dim rights As Func(Of DataRow) = Function() PermissionsInFile().Rows.Cast(Of DataRow)().Single()
        Manage(Sub(d)
                   ' Ticking change alone also sets read, as both asserts below show.
                   SetRight(d, True, True)
                   PressButton(d, "OK")
               End Sub)
        Assert.True(CBool(rights()("ReadYN")))
        Assert.True(CBool(rights()("ChangeYN")))
        Manage(Sub(d)
                   ' Clearing read removes the permission row altogether, and the change right
                   ' with it.
                   SetRight(d, False, False)
                   PressButton(d, "OK")
               End Sub)
        Assert.Equal(0, PermissionsInFile().Rows.Count)
    End Sub

    <Fact>
    Public Sub CancellingWithoutSavingDropsTheChangedRights()
        TurnOnWithBob()
        Manage(Sub(d)
                   SetRight(d, True, True)
                   ' Cancel asks whether to save, answered No; neither the file nor the in-memory
                   ' permissions table keeps the ticked change.
                   PressButton(d, "Cancel")
               End Sub, Press("No"))
        Assert.False(CBool(PermissionsInFile().Rows(0)("ChangeYN")))
        Assert.False(CBool(UsersData.dtUserPermissions.Rows(0)("ChangeYN")))
    End Sub

    <Fact>
    Public Sub AUserWhoMayReadNothingSeesNoListAndIsRefusedTheDatabase()
        TurnOnWithBob()
        Manage(Sub(d)
                   SetRight(d, False, False)
                   PressButton(d, "OK")
               End Sub)
        ' After the login, a message says the navigation menu is empty; it is answered OK, and the
        ' list node is absent.
        LogOutAndIn(Login("bob", "bobpass1"), Press("OK"))
        Assert.StartsWith("The User Navigation Menu does not contain any items", said.Single)
        Assert.Null(ListNode())
    End Sub

    <Fact>
    Public Sub AUserOpeningAccountsIsToldToLogInAsAdministratorAndAskedToLogIn()
        TurnOnWithBob()
        LogOutAndIn(Login("bob", "bobpass1"))
        ' The message refusing a non-administrator is answered OK; a login dialog then follows and
        ' is answered as the administrator.
        Using a As New DialogAnswerer(Press("OK"), Login("admin", "secret1"))
            ClickItem(w.tsmiUserAccounts)
            Assert.Equal({"You must log in as Administrator to access User Accounts."}, said)
            Assert.StartsWith("User Login", a.Seen.Last)
        End Using
        Assert.True(AppVars.LoggedAsAdmin)
    End Sub

    <Fact>
    Public Sub RegistrationRefusesATakenNameAndAShortPassword()
        TurnOnWithBob()
        Manage(Sub(d)
                   ' Add User opens the registration, which the next reply answers; when it
                   ' closes, Cancel shuts the accounts dialog.
                   PressButton(d, "Add User")
                   PressButton(d, "Cancel")
               End Sub,
               Sub(d)
                   ' "BOB" is refused as taken although the stored name is lower case, so the
                   ' check ignores case.
                   Fill(d, "tbUserName", "BOB", "tbPassword", "abcdef", "tbRepeatPassword", "abcdef")
                   Later(d, Sub()
                                PressButton(d, "OK")
                                ' A new name with a 3-character password is refused for being
                                ' under 6 characters; Cancel then closes the registration.
                                Fill(d, "tbUserName", "carol", "tbPassword", "abc", "tbRepeatPassword", "abc")
                                PressButton(d, "OK")
                                PressButton(d, "Cancel")
                            End Sub)
               End Sub, Press("OK"), Press("OK"))
        Assert.Equal({"This name is already taken. Choose a different name.", "The minimum password length is 6 characters."}, said)
        ' Neither refused registration added an account.
        Assert.Equal({"admin", "bob"}, AccountsInFile().Keys.OrderBy(Function(k) k).ToArray)
    End Sub

End Class
