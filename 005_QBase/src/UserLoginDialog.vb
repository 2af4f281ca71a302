Imports BizSqlHelpers


''' <summary>
''' Shows a login dialog that lists user names from dtUserAccounts, checks the typed password when
''' the form closes, and records who logged in. ShowDialog stores the admin-only and previous-user
''' flags before Load reads them to fill the combo box and preselect the last user. FormClosing
''' checks the selected account's row. A matching password, or a first-time password entered twice
''' and saved, changes the result to Yes and sets AppVars.LoggedUserGuid. A failed check cancels the
''' close, and the form disposes itself once it has closed.
''' </summary>
Public Class UserLoginDialog


    Private m_UserIsAdmin As Boolean
    ''' <summary>
    ''' Both flags must be set before MyBase.ShowDialog, because it raises Load, which reads them.
    ''' </summary>
    Public Function ShowDialog(ByVal owner As Form, ByVal userIsAdmin As Boolean, Optional previousUser As Boolean = False) As DialogResult
        m_UserIsAdmin = userIsAdmin
        m_PreviousUser = previousUser
        Return MyBase.ShowDialog(owner)
    End Function


    Private Sub UserLoginDialog_Load(sender As Object, e As EventArgs) Handles Me.Load
        If m_UserIsAdmin Then
            LabelTitle.Text = "You must log in as Administrator to access User Accounts."
            LabelPath.Text = ""
        Else
            LabelTitle.Text = "You must log in to gain access to the database."
            LabelPath.Text = DbManager.DbFullPath
        End If


        For Each row As DataRow In dtUserAccounts.Rows
            If (row.RowState <> DataRowState.Deleted) Then

                ' Comparing with Nothing tests against Guid.Empty, so no row is skipped when
                ' nobody is logged in yet.
                If LoggedUserGuid <> Nothing AndAlso LoggedUserGuid = CType(row("UserGuid"), Guid) Then
                    Continue For
                End If

                ' AndAlso binds tighter than OrElse. In normal mode every remaining user is added.
                ' In admin mode a row needs a non-null, True UserIsAdminYN, and the null check
                ' short-circuits before the cast.
                If (Not m_UserIsAdmin) OrElse (Not IsDBNull(row("UserIsAdminYN"))) AndAlso CType(row("UserIsAdminYN"), Boolean) Then
                    ComboBoxUsers.Items.Add(row("UserName"))

                End If

            End If
        Next

        If ComboBoxUsers.Items.Count > 0 Then
            ' Setting the index raises SelectedIndexChanged, which fills the status label.
            ComboBoxUsers.SelectedIndex = 0
        End If

        If m_PreviousUser Then
            ' If parsing fails, PreviousUserGuid becomes Guid.Empty. The stored user is selected
            ' only if that user is still in the filtered list.
            Guid.TryParse(GetDbParamAsString(DbParamsEnum.LastUser), PreviousUserGuid)
            Dim row = dtUserAccounts.Rows.Find(PreviousUserGuid)
            If row IsNot Nothing AndAlso ComboBoxUsers.Items.Contains(row("UserName")) Then
                ComboBoxUsers.SelectedItem = row("UserName")
            End If
        End If

    End Sub


    Private Sub UserLoginDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        tbPassword.Focus()
    End Sub

    Private m_PreviousUser As Boolean
    Private PreviousUserGuid As Guid

    Private Sub UserLoginDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only an OK result with a selected user is checked, so any other result closes without a
        ' password check.
        If Me.DialogResult = DialogResult.OK AndAlso ComboBoxUsers.SelectedItem IsNot Nothing Then
            Dim UserGuid As Guid = AccountsEngine.GetUserGuid(ComboBoxUsers.SelectedItem.ToString)


            If UserGuid <> Nothing Then
                Dim CurrentUser As DataRow = dtUserAccounts.Rows.Find(UserGuid)
                If CurrentUser IsNot Nothing Then

                    ' An empty or null stored password marks a first login. The typed text becomes
                    ' the password only after it passes ValidatePassword and the repeat dialog
                    ' returns the same text. An empty repeat keeps the dialog open.
                    If IsDBNull(CurrentUser("UserPassword")) OrElse CurrentUser("UserPassword").ToString = "" Then
                        If AccountsEngine.ValidatePassword(tbPassword.Text, tbPassword.Text) Then
                            Dim pswd As String = UserRepeatPasswordDialog.ShowDialogWithPswdStr(Me)
                            If pswd = "" Then
                                tbPassword.Focus()
                                e.Cancel = True
                            Else
                                If pswd = tbPassword.Text Then
                                    CurrentUser("UserPassword") = pswd
                                    UpdateUserAccounts()
                                    ' Setting DialogResult inside FormClosing changes what
                                    ' ShowDialog returns. Callers then see Yes for a successful
                                    ' login rather than OK.
                                    Me.DialogResult = Windows.Forms.DialogResult.Yes
                                    AppVars.LoggedUserGuid = CType(CurrentUser("UserGuid"), Guid)
                                Else
                                    MsgBox("Passwords do not match")
                                    tbPassword.Focus()
                                    e.Cancel = True
                                End If

                            End If

                        Else
                            tbPassword.Focus()
                            e.Cancel = True
                        End If

                    Else

                        ' A plain ordinal string comparison, so case matters.
                        If CurrentUser("UserPassword").ToString = tbPassword.Text Then
                            Me.DialogResult = Windows.Forms.DialogResult.Yes
                            AppVars.LoggedUserGuid = CType(CurrentUser("UserGuid"), Guid)
                        Else
                            MsgBox("The supplied password and login do not match")
                            tbPassword.Focus()
                            e.Cancel = True
                        End If
                    End If

                End If

            End If
        End If
    End Sub

    Private Sub UserLoginDialog_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The form is disposed after closing, so an instance can be shown only once.
        MyBase.Dispose()
    End Sub


    Private Sub ComboBoxUsers_DropDownClosed(sender As Object, e As EventArgs) Handles ComboBoxUsers.DropDownClosed
        ' Moves focus to the password box as soon as a name is picked.
        tbPassword.Focus()
    End Sub

    Private Sub ComboBoxUsers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxUsers.SelectedIndexChanged

        ' The user is found by name, then marked Administrator only when UserIsAdminYN is non-null
        ' and True. A name with no GUID or row leaves the label unchanged.
        Dim userGuid = AccountsEngine.GetUserGuid(ComboBoxUsers.SelectedItem.ToString)
        If userGuid <> Nothing Then

            Dim drUser As DataRow = dtUserAccounts.Rows.Find(userGuid)
            If drUser IsNot Nothing Then

                If Not IsDBNull(drUser("UserIsAdminYN")) AndAlso CType(drUser("UserIsAdminYN"), Boolean) Then
                    LabelUserStatus.Text = "(Administrator)"

                Else
                    LabelUserStatus.Text = "(User)"

                End If

            End If
        End If

    End Sub
End Class
