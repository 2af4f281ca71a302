''' <summary>
''' Lets the user change the password of the account given by UserGuid.
''' If the GUID is empty the dialog is not shown.
''' </summary>
''' <remarks></remarks>
Public Class UserPasswordChangeDialog

    ''' <summary>
    ''' Set before showing the UserLoginChangeDialog, determines which user's login is to be changed
    ''' </summary>
    ''' <remarks></remarks>
    Public UserGuid As Guid
    ' an internal var to hold the current user's data
    Private UserAccountRow As DataRow

    ' an internal var to determine whether chages need to be persisted or not
    Private PersistPswdChange As Boolean

    Public Overloads Function ShowDialog(owner As Form,
                                           accountGuid As Guid, persistPswd As Boolean) As DialogResult
        Me.UserGuid = accountGuid
        Me.PersistPswdChange = persistPswd
        If accountGuid = Nothing OrElse accountGuid = Guid.Empty Then
            ' Fail in case of empty GUID
            Return Windows.Forms.DialogResult.Cancel
        End If
        Return MyBase.ShowDialog(owner)
    End Function

    Private Sub UserLoginChangeDialog_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        UserAccountRow = UsersData.dtUserAccounts.Rows.Find((UserGuid))
        If UserAccountRow IsNot Nothing Then
            tbUserName.Text = UserAccountRow.Item("UserName").ToString
        End If
    End Sub

    Private Sub UserLoginChangeDialog_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown

        tbOldPassword.Focus()
    End Sub

    Private Sub UserLoginChangeDialog_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If UserAccountRow IsNot Nothing Then
            If DialogResult = Windows.Forms.DialogResult.OK Then
                ' Verifying old password
                If UserAccountRow.Item("UserPassword").ToString = tbOldPassword.Text Then
                    If AccountsEngine.ValidatePassword(tbPassword.Text, tbRepeatPassword.Text) Then
                        e.Cancel = False
                        Me.DialogResult = Windows.Forms.DialogResult.Yes
                        UserAccountRow.Item("UserPassword") = tbPassword.Text
                        If PersistPswdChange Then
                            UsersData.UpdateUserAccounts()
                        End If
                    Else
                        tbPassword.Focus()
                        e.Cancel = True
                    End If
                Else
                    ' incorrect password provided 
                    MsgBox("The old password is incorrect.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    e.Cancel = True
                    tbOldPassword.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub UserLoginChangeDialog_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Sub tbRepeatPassword_Enter(sender As Object, e As System.EventArgs) Handles tbRepeatPassword.Enter
        ' Reset the background color
        tbRepeatPassword.BackColor = Nothing
    End Sub
End Class
