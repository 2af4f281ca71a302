Friend Class AccountsEngine

    Friend Shared Sub EnterAdminConsole()
        If AppVars.LoggedUserGuid = Nothing OrElse AppVars.LoggedUserGuid = Guid.Empty Then
            If My.Forms.UserRegistrationDialog.ShowDialogAndReturnUserGuid(My.Forms.MainWindow, True, True) <> Guid.Empty Then
                EnterAdminConsole()
            End If
        Else
            If AppVars.LoggedAsAdmin Then
                Dim accountMngmEngine As New AccountManagementDialog
                accountMngmEngine.ShowDialog()
            Else
                MsgBox("You must log in as Administrator to access User Accounts.")
                DbManager.LoadDatabase(DbManager.DbFullPath)


            End If
        End If
    End Sub

    ''' <summary>
    ''' Makes sure the given userName is valid
    ''' </summary>
    Friend Shared Function ValidateUserName(ByVal t As String) As Boolean
        Dim result = True
        If t.Length > 100 Then
            MsgBox("The user name is too long.")
            Return False
        End If
        For i = 0 To t.Length - 1
            If InStr("!@#$%^&*(){}[]<>-=+""", t(i)) > 0 Then
                MsgBox(String.Format("'{0}' is not permitted", t(i)))
                Return False
            End If
        Next
        ' Checking for the uniqueness of the proposed user name
        If GetUserGuid(t) <> Guid.Empty Then
            MsgBox("This name is already taken. Choose a different name.", MsgBoxStyle.Critical, My.Application.Info.Title)
            result = False
        End If
        Return result
    End Function

    ''' <summary>
    ''' Makes sure the given password is valid
    ''' </summary>
    Friend Shared Function ValidatePassword(ByVal t As String, ByVal r As String) As Boolean
        Dim result = True
        ' check whether the passwords match
        If t <> r Then
            MsgBox("Passwords do not match")
            Return False
        End If
        ' check the length
        If t.Length > 100 Then
            MsgBox("The password is too long.")
            Return False
        End If
        If t.Length < 6 Then
            MsgBox("The minimum password length is 6 characters.")
            Return False
        End If
        For i = 0 To t.Length - 1
            If InStr("'/,""", t(i)) > 0 Then
                MsgBox(String.Format("'{0}' is not permitted", t(i)))
                Return False
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Returns the GUID of the user account with the given user name, or an empty GUID if there is none
    ''' </summary>
    Friend Shared Function GetUserGuid(userName As String) As Guid
        For Each row As DataRow In UsersData.dtUserAccounts.Rows
            If row.RowState <> DataRowState.Deleted Then
                If row.Item("UserName").ToString.ToLower = userName.ToLower Then
                    Return row.Item("UserGuid")
                End If
            End If
        Next
        Return Nothing
    End Function


End Class
