' A modal WinForms dialog for editing non-admin user accounts and their read/change rights on tree
' nodes, working directly on the in-memory tables in UsersData. On load, the permission grid gets
' one row per non-folder tree node before the user combo is filled. Filling the combo selects a
' user, which raises SelectedIndexChanged and loads that user's rights into the grid, so the grid
' rows must exist first. Each checkbox click is committed at once, normalised so change implies
' read, and written to dtUserPermissions. Edits set Modified, and FormClosing uses it to decide
' whether to save, ask, or reload.
Imports System.Windows.Forms
Imports System.Data.DataRowState
Imports System.Linq

Public Class AccountManagementDialog

    ''' <summary>
    ''' Guid.Empty means no user is selected. SaveChanges and the delete and reset buttons do
    ''' nothing while it is empty.
    ''' </summary>
    Private CurUserGuid As Guid = Guid.Empty
    ''' <summary>
    ''' Set by every edit. On a close other than OK, FormClosing asks to save only when this is
    ''' True.
    ''' </summary>
    Private Modified As Boolean

    Private Sub AccountManagementDialog_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        PreparePermissions()
        PopulateUsers(Nothing)
    End Sub

    Private Sub AccountManagementDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        btnOK.Focus()
    End Sub

    ''' <summary>
    ''' Callers pass Nothing for selUserGuid, which is Guid.Empty, to mean no preferred user. Only
    ''' user names go into the combo, so the selected user's Guid is looked up later by name.
    ''' </summary>
    Private Sub PopulateUsers(selUserGuid As Guid)
        Dim SelIx = -1
        ComboBoxUsers.Items.Clear()
        For Each dr As DataRow In UsersData.dtUserAccounts.Rows
            ' Reading fields of a Deleted row throws, and deleted users must not be listed.
            If dr.RowState = Deleted Then Continue For
            ' A null admin flag counts as non-admin. Admin accounts are never listed, so they
            ' cannot be edited here.
            If IsDBNull(dr.Item("UserIsAdminYN")) OrElse Not CBool(dr.Item("UserIsAdminYN")) Then
                Dim NewIx = ComboBoxUsers.Items.Add(dr.Item("UserName"))
                Dim RowUserGuid = CType(dr.Item("UserGuid"), Guid)
                If RowUserGuid = selUserGuid Then
                    SelIx = NewIx
                End If
            End If
        Next

        ' se è già selezionato un item che esiste, lo seleziono, altrimenti seleziono il primo (se c'è)
        If SelIx = -1 AndAlso ComboBoxUsers.Items.Count > 0 Then
            ComboBoxUsers.SelectedIndex = 0
        Else
            ' This branch also runs with an empty combo, where SelIx is still -1 and the selection
            ' is cleared.
            ComboBoxUsers.SelectedIndex = SelIx
        End If

    End Sub

    ''' <summary>
    ''' NodeStyle goes into two columns, as the integer ElementID and as its enum name. ElementID is
    ''' the third part of the permission key.
    ''' </summary>
    Private Sub PreparePermissions()
        For Each drTree As DataRow In TreeData.dtTreeInfo.Rows
            ' Rows with a null NodeStyle and folders get no grid row, so no rights can be set
            ' for them.
            If Not IsDBNull(drTree("NodeStyle")) AndAlso CInt(drTree("NodeStyle")) <> NodeStyleEnum.NaviFolder Then
                Dim RowIx As Integer = dgvPermissions.Rows.Add()
                dgvPermissions(ColNodeGuid.Name, RowIx).Value = drTree("NodeGUID")
                dgvPermissions(ColNodeName.Name, RowIx).Value = drTree("NodeName")
                If Not IsDBNull(drTree("NodeStyle")) Then
                    dgvPermissions(ColUIElementID.Name, RowIx).Value = drTree("NodeStyle")
                End If
                If Not IsDBNull(drTree("NodeStyle")) Then
                    dgvPermissions(ColUIElementName.Name, RowIx).Value = CType(drTree("NodeStyle"), NodeStyleEnum).ToString
                End If
                dgvPermissions(ColReadAllowed.Name, RowIx).Value = False
                dgvPermissions(ColChangeAllowed.Name, RowIx).Value = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' LoadPermissions runs even with no selection. An empty Guid then matches no permission row,
    ''' so every box shows unchecked.
    ''' </summary>
    Private Sub ComboBoxUsers_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxUsers.SelectedIndexChanged

        If ComboBoxUsers.SelectedIndex = -1 Then
            CurUserGuid = Guid.Empty
        Else
            CurUserGuid = AccountsEngine.GetUserGuid(ComboBoxUsers.SelectedItem.ToString)
        End If
        LoadPermissions()
    End Sub

    Private Sub LoadPermissions()

        For Each dgvRow As DataGridViewRow In dgvPermissions.Rows
            ' Empty cells fall back to Guid.Empty and 0, so the key lookup below still runs.
            Dim CurNodeGuid As Guid = If(dgvRow.Cells(ColNodeGuid.Name).Value Is Nothing, Guid.Empty, CType(dgvRow.Cells(ColNodeGuid.Name).Value, Guid))
            Dim CurUIElementID As Integer = If(dgvRow.Cells(ColUIElementID.Name).Value Is Nothing, 0, CType(dgvRow.Cells(ColUIElementID.Name).Value, Int32))
            ' Rows.Find with an array needs dtUserPermissions to have a primary key of user Guid,
            ' node Guid and element ID, in that order. A missing row means no rights.
            Dim CurRow As DataRow = UsersData.dtUserPermissions.Rows.Find({CurUserGuid, CurNodeGuid, CurUIElementID})
            If CurRow Is Nothing Then
                dgvRow.Cells(ColReadAllowed.Name).Value = False
                dgvRow.Cells(ColChangeAllowed.Name).Value = False
            Else
                ' nel dataset potrebbero esserci Value Null
                If IsDBNull(CurRow("ReadYN")) Then
                    dgvRow.Cells(ColReadAllowed.Name).Value = False
                Else
                    dgvRow.Cells(ColReadAllowed.Name).Value = CurRow("ReadYN")
                End If
                If IsDBNull(CurRow("ChangeYN")) Then
                    dgvRow.Cells(ColChangeAllowed.Name).Value = False
                Else
                    dgvRow.Cells(ColChangeAllowed.Name).Value = CurRow("ChangeYN")
                End If
            End If
        Next
    End Sub

    ' *******************  GESTIONE PERMESSI

    Private Sub dgvPermissions_CurrentCellDirtyStateChanged(sender As System.Object, e As System.EventArgs) Handles dgvPermissions.CurrentCellDirtyStateChanged
        ' A checkbox change otherwise reaches CellEndEdit only when the cell loses focus.
        ' Committing and ending the edit here makes CellEndEdit, and so SaveChanges, run on each
        ' click.
        If TypeOf dgvPermissions.CurrentCell Is DataGridViewCheckBoxCell Then
            dgvPermissions.CommitEdit(DataGridViewDataErrorContexts.Commit)
            dgvPermissions.EndEdit()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the rule that change implies read. Unticking read clears change; ticking change ticks
    ''' read.
    ''' </summary>
    Private Sub dgvPermissions_CellEndEdit(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvPermissions.CellEndEdit
        If e.ColumnIndex = ColReadAllowed.Index AndAlso Not CBool(dgvPermissions(ColReadAllowed.Name, e.RowIndex).Value) Then
            dgvPermissions(ColChangeAllowed.Name, e.RowIndex).Value = False
        End If
        If e.ColumnIndex = ColChangeAllowed.Index AndAlso CBool(dgvPermissions(ColChangeAllowed.Name, e.RowIndex).Value) Then
            dgvPermissions(ColReadAllowed.Name, e.RowIndex).Value = True
        End If

        ' salva i valori nella permission table
        SaveChanges(e.RowIndex)
        Modified = True
    End Sub

    ''' <summary>
    ''' Copies one grid row into dtUserPermissions. A rights combination with neither box set is
    ''' stored as no row at all, matching LoadPermissions' default of False. For example, unticking
    ''' read on a row with read and change clears change. Both values are then False, and the
    ''' existing row is deleted.
    ''' </summary>
    Private Sub SaveChanges(Ix As Integer)

        ' a quanto pare si puo' lanciare un cell end edit nonostante non sia settato un current user
        If CurUserGuid = Guid.Empty Then Exit Sub

        ' copia i valori dalla griglia ad una riga del permission table
        Dim CurNodeGuid As Guid = If(dgvPermissions(ColNodeGuid.Name, Ix).Value Is Nothing, Guid.Empty, CType(dgvPermissions(ColNodeGuid.Name, Ix).Value, Guid))
        Dim CurUIElementID As Integer = If(dgvPermissions(ColUIElementID.Name, Ix).Value Is Nothing, 0, CType(dgvPermissions(ColUIElementID.Name, Ix).Value, Int32))
        Dim CurReadYN As Boolean = If(dgvPermissions(ColReadAllowed.Name, Ix).Value Is Nothing, False, CType(dgvPermissions(ColReadAllowed.Name, Ix).Value, Boolean))
        ' Change is forced to False whenever read is False, even if the cell says otherwise.
        Dim CurChangeYN As Boolean = If(Not CurReadYN OrElse dgvPermissions(ColChangeAllowed.Name, Ix).Value Is Nothing, False, CType(dgvPermissions(ColChangeAllowed.Name, Ix).Value, Boolean))

        Dim CurRow As DataRow = UsersData.dtUserPermissions.Rows.Find({CurUserGuid, CurNodeGuid, CurUIElementID})
        If CurRow Is Nothing Then
            If CurReadYN OrElse CurChangeYN Then
                CurRow = UsersData.dtUserPermissions.NewRow
                CurRow.Item("UserGuid") = CurUserGuid
                CurRow.Item("ElementGuid") = CurNodeGuid
                CurRow.Item("ElementID") = CurUIElementID
                CurRow.Item("ReadYN") = CurReadYN
                CurRow.Item("ChangeYN") = CurChangeYN
                UsersData.dtUserPermissions.Rows.Add(CurRow)
            End If

        Else
            If CurReadYN OrElse CurChangeYN Then
                CurRow.Item("ReadYN") = CurReadYN
                CurRow.Item("ChangeYN") = CurChangeYN
            Else
                CurRow.Delete()
            End If
        End If
    End Sub

    ' *******************  GESTIONE GENERICA

    Private Sub AccountManagementDialog_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' OK saves all pending table edits, both accounts and permissions.
        If DialogResult = Windows.Forms.DialogResult.OK Then
            UsersData.UpdateUserAccounts()
        Else
            If Modified Then
                If MsgBox("Do you want to save the changes?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    UsersData.UpdateUserAccounts()
                End If
                ' Called whatever the answer, to reload the accounts. After a Yes the saved data
                ' comes back; after a No the in-memory edits are dropped.
                UsersData.FeedUserAccounts()
            End If
        End If
    End Sub

    Private Sub AccountManagementDialog_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The form is disposed on close, so this instance cannot be shown again.
        MyBase.Dispose()
    End Sub

    '-----  colonna sx
    Private Sub btnDeleteUser_Click(sender As System.Object, e As System.EventArgs) Handles btnDeleteUser.Click

        ' accertato che c'è un utente selezionato
        If Not (CurUserGuid = Nothing OrElse CurUserGuid = Guid.Empty) Then
            ' Nothing is deleted unless the user confirms.
            If MsgBox("Do you want to delete '" & ComboBoxUsers.SelectedItem.ToString & "'?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                ' Find with a single value needs dtUserAccounts to have UserGuid as its primary
                ' key.
                Dim dr = UsersData.dtUserAccounts.Rows.Find(CurUserGuid)
                If dr IsNot Nothing Then

                    ' elimina tutti i permessi per questo utente
                    For i = UsersData.dtUserPermissions.Rows.Count - 1 To 0 Step -1
                        ' The loop runs backwards because deleting a row that was added and not
                        ' yet saved removes it from the collection, which shifts later indices.
                        Dim dr2 As DataRow = UsersData.dtUserPermissions.Rows(i)
                        If dr2.RowState = Deleted Then Continue For
                        ' The user's permission rows are deleted before the user's own row.
                        If CType(dr2.Item("UserGuid"), Guid) = CurUserGuid Then dr2.Delete()
                    Next
                    ' elimina l'utente
                    dr.Delete()
                End If
                ' Clearing the selection resets CurUserGuid through SelectedIndexChanged.
                ' PopulateUsers then selects the first remaining user, if there is one.
                ComboBoxUsers.SelectedIndex = -1

                ' riempie la combo escludendo gli utenti cancellati  04/06/2014
                PopulateUsers(Nothing)
                Modified = True

            End If
        End If
    End Sub

    Private Sub btnAddUser_Click(sender As System.Object, e As System.EventArgs) Handles btnAddUser.Click

        ' crea l'utente e gestisce aggiornando la combo e tabella permessi 04/06/2014
        Dim NewUserGuid = UserRegistrationDialog.ShowDialogAndReturnUserGuid(Me, False, True)
        ' The registration dialog gives back Guid.Empty when no account was created. Otherwise the
        ' new user is selected by Guid.
        If NewUserGuid <> Guid.Empty Then
            PopulateUsers(NewUserGuid)
            MsgBox("The account for User: " & ComboBoxUsers.SelectedItem.ToString & " has been created.", MsgBoxStyle.Information, My.Application.Info.Title)
            Modified = True
        End If

    End Sub

    Private Sub btnResetPassword_Click(sender As System.Object, e As System.EventArgs) Handles btnResetPassword.Click

        ' accertato che c'è un utente selezionato
        If Not (CurUserGuid = Nothing OrElse CurUserGuid = Guid.Empty) Then
            If MsgBox("Do you want to clear the password for User: '" & ComboBoxUsers.SelectedItem.ToString & "'?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Dim dr As DataRow = UsersData.dtUserAccounts.Rows.Find(CurUserGuid)
                ' A null password is the cleared state that the message below describes.
                dr.Item("UserPassword") = DBNull.Value
                MsgBox("The password for: " & ComboBoxUsers.SelectedItem.ToString & " has been cleared. The user will need to set up a new password at the earliest logon.", MsgBoxStyle.Information, My.Application.Info.Title)
                Modified = True
            End If
        End If
    End Sub

    ' evita la selezione dell'intera riga 04/06/2014
    Private Sub dgvPermissions_SelectionChanged(sender As Object, e As System.EventArgs) Handles dgvPermissions.SelectionChanged
        ' Clearing on every change means no cell or row stays highlighted.
        dgvPermissions.ClearSelection()
    End Sub

    ''' <summary>
    ''' Unlike the other edits, this one saves at once and does not wait for OK.
    ''' </summary>
    Private Sub btnTurnOffAccounts_Click(sender As System.Object, e As System.EventArgs) Handles btnTurnOffAccounts.Click
        ' The button sets no DialogResult of its own: Mono closes a modal form as soon as a button
        ' sets one, before Click runs, and the question below then never shows. Cancel is set here
        ' instead, on either answer, as the button did on .NET.
        If MsgBox("Are you sure you want to turn off user accounts?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

            ' cancella i permessi e gli utenti
            For i = UsersData.dtUserPermissions.Rows.Count - 1 To 0 Step -1
                Dim dr = UsersData.dtUserPermissions.Rows(i)
                If dr.RowState = Deleted Then Continue For
                dr.Delete()
            Next
            For i = UsersData.dtUserAccounts.Rows.Count - 1 To 0 Step -1
                Dim dr = UsersData.dtUserAccounts.Rows(i)
                If dr.RowState = Deleted Then Continue For
                dr.Delete()
            Next

            ' The deletions are saved immediately, before the accounts flag is switched off.
            UsersData.UpdateUserAccounts()
            ' Stores the flag as the text of False.
            TreeData.SetDbParam(TreeData.DbParamsEnum.AccountsActive, False.ToString, True)
            DialogResult = DialogResult.Cancel
            ' Resetting Modified here keeps FormClosing from asking again or reloading the
            ' accounts that were just deleted.
            Modified = False
            ' No user stays logged in once accounts are off.
            AppVars.LoggedUserGuid = Guid.Empty
            ' FormClosing sees Cancel with Modified False, so it neither asks nor reloads.
            Me.Close()
        Else
            ' Setting DialogResult on a modal form closes it. FormClosing may then ask to save
            ' earlier edits if Modified is True.
            DialogResult = DialogResult.Cancel
        End If
    End Sub

End Class
