''' <summary>
''' Creates a new user account from a user name and a password typed twice. The first
''' administrator, created while nobody is logged in, turns user accounts on and is logged in.
''' </summary>
''' <remarks></remarks>
Public Class UserRegistrationDialog

    ' an internal var to determine whether the new account is an administrator
    Private NewUserIsAdmin As Boolean
    ' an internal var to determine whether the new account needs to be persisted or not
    Private PersistNewUser As Boolean
    ' the GUID of the account created, empty until one is created
    Private NewUserGuid As Guid

    ''' <summary>
    ''' Shows the dialog and returns the GUID of the account created, or an empty GUID on cancel.
    ''' </summary>
    Public Function ShowDialogAndReturnUserGuid(owner As Form, isAdmin As Boolean, persist As Boolean) As Guid
        NewUserIsAdmin = isAdmin
        PersistNewUser = persist
        NewUserGuid = Guid.Empty
        MyBase.ShowDialog(owner)
        Return NewUserGuid
    End Function

    Private Sub UserRegistrationDialog_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        If NewUserIsAdmin Then
            Label1.Text = "Provide the Administrator's credentials"
        Else
            Label1.Text = "Provide the new user's credentials"
        End If
    End Sub

    Private Sub UserRegistrationDialog_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        tbUserName.Focus()
    End Sub

    Private Sub UserRegistrationDialog_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult = Windows.Forms.DialogResult.OK Then
            If Not AccountsEngine.ValidateUserName(tbUserName.Text) Then
                tbUserName.Focus()
                e.Cancel = True
            ElseIf Not AccountsEngine.ValidatePassword(tbPassword.Text, tbRepeatPassword.Text) Then
                tbPassword.Focus()
                e.Cancel = True
            Else
                ' Passwords are kept as typed, the way the login and password change dialogs
                ' compare them.
                NewUserGuid = Guid.NewGuid
                Dim newRow As DataRow = UsersData.dtUserAccounts.NewRow
                newRow.Item("UserGuid") = NewUserGuid
                newRow.Item("UserName") = tbUserName.Text
                newRow.Item("UserPassword") = tbPassword.Text
                newRow.Item("UserIsAdminYN") = NewUserIsAdmin
                UsersData.dtUserAccounts.Rows.Add(newRow)
                If PersistNewUser Then
                    UsersData.UpdateUserAccounts()
                End If

                ' With nobody logged in, the first administrator turns accounts on and is logged
                ' in; the row must be in dtUserAccounts before LoggedUserGuid is set.
                If NewUserIsAdmin AndAlso AppVars.LoggedUserGuid = Guid.Empty Then
                    TreeData.SetDbParam(TreeData.DbParamsEnum.AccountsActive, True.ToString, PersistNewUser)
                    AppVars.LoggedUserGuid = NewUserGuid
                End If
            End If
        End If
    End Sub

    Private Sub UserRegistrationDialog_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub
End Class
