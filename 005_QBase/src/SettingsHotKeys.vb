' Settings form for two global hotkeys, each with a key combination, an on/off flag, a target list
' and a target column. Key combinations are captured by typing into a shortcut text box and
' written to application settings. The flag, list and column are written as database parameters as
' soon as the user changes them. Load fills every control while EventLock is set, then releases
' the lock and applies the stored GUIDs so the selection handlers load each hotkey's columns.
' Choosing a list refills that hotkey's own column table and clears its column choice.
Imports BizSqlHelpers
Imports qbInteraction
Imports System.ComponentModel

Public Class SettingsHotKeys

    ''' <summary>
    ''' Starts True so that filling controls in Load does not run the handlers that write database
    ''' parameters or reload columns.
    ''' </summary>
    Private EventLock As Boolean = True
    ''' <summary>
    ''' Each hotkey has its own helper over ColInfo, so each column combo can hold a different
    ''' list's columns under its own RowFilter.
    ''' </summary>
    Private thColInfo1 As New SqlCeTableHelper(DbConnStr, "ColInfo", False, Not AppVars.PowerMode)
    Public dtColInfo1 As DataTable = thColInfo1.DataTable
    Private thColInfo2 As New SqlCeTableHelper(DbConnStr, "ColInfo", False, Not AppVars.PowerMode)
    Public dtColInfo2 As DataTable = thColInfo2.DataTable

    Private Sub SettingsHotKeys_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        tbShortcut1.Text = GetVisualShortcut(HotKeysHelper.HotKey1)
        tbShortcut2.Text = GetVisualShortcut(HotKeysHelper.HotKey2)

        thColInfo1.SetPrimaryKey({"ColGuid"}, True)
        thColInfo2.SetPrimaryKey({"ColGuid"}, True)

        Me.BackColor = Color.White

        Dim tmp As String = GetDbParamAsString(DbParamsEnum.HotKey1OnOff)
        ' Checked is passed ByRef, so VB writes the parsed value back to the property. "True"
        ' checks the box; a missing or unparsable value such as "yes" leaves it unchecked.
        ' CheckedChanged exits here because EventLock is still set.
        If Not Boolean.TryParse(tmp, chkUse1.Checked) Then chkUse1.Checked = False
        cbList1.Enabled = chkUse1.Checked
        cbField1.Enabled = chkUse1.Checked
        tmp = GetDbParamAsString(DbParamsEnum.HotKey2OnOff)
        If Not Boolean.TryParse(tmp, chkUse2.Checked) Then chkUse2.Checked = False
        cbList2.Enabled = chkUse2.Checked
        cbField2.Enabled = chkUse2.Checked

        Dim list1Guid, list2Guid, field1Guid, field2Guid As Guid
        ' A missing or malformed stored value becomes Guid.Empty, which matches no ListGUID or
        ' ColGuid row.
        If Not Guid.TryParse(GetDbParamAsString(DbParamsEnum.HotKey1ListGuid), list1Guid) Then list1Guid = Guid.Empty
        If Not Guid.TryParse(GetDbParamAsString(DbParamsEnum.HotKey2ListGuid), list2Guid) Then list2Guid = Guid.Empty
        If Not Guid.TryParse(GetDbParamAsString(DbParamsEnum.HotKey1ColGuid), field1Guid) Then field1Guid = Guid.Empty
        If Not Guid.TryParse(GetDbParamAsString(DbParamsEnum.HotKey2ColGuid), field2Guid) Then field2Guid = Guid.Empty

        With cbList1
            ' Each combo gets its own copy of the table. Two combos bound to one DataSource would
            ' share a binding position, so picking a list in one would also move the other.
            .DataSource = dtListInfo.Copy
            .ValueMember = "ListGUID"
            .DisplayMember = "ListName"
            .SelectedIndex = -1
        End With

        With cbList2
            .DataSource = dtListInfo.Copy
            .ValueMember = "ListGUID"
            .DisplayMember = "ListName"
            .SelectedIndex = -1
        End With

        With dtColInfo1.DefaultView
            ' The copy hotkey can target only Note columns.
            .RowFilter = String.Format("ColType = {0}", CInt(ColTypesEnum.Note).ToString)
        End With
        With cbField1
            .DataSource = dtColInfo1.DefaultView
            .ValueMember = "ColGuid"
            .DisplayMember = "ColName"
            .SelectedIndex = -1
        End With

        With dtColInfo2.DefaultView
            ' The capture hotkey can target Note or Image columns.
            .RowFilter = String.Format("ColType = {0} OR ColType = {1}", CInt(ColTypesEnum.Note).ToString, CInt(ColTypesEnum.Image).ToString)
        End With
        With cbField2
            .DataSource = dtColInfo2.DefaultView
            .ValueMember = "ColGuid"
            .DisplayMember = "ColName"
            .SelectedIndex = -1
        End With

        ' The lock is released before the stored values are applied so the list handlers run and
        ' refill the column tables. Lists must be set before fields, because the field entries
        ' exist only after that refill and the list handler resets the field index to -1.
        EventLock = False

        cbList1.SelectedValue = list1Guid
        cbList2.SelectedValue = list2Guid
        cbField1.SelectedValue = field1Guid
        cbField2.SelectedValue = field2Guid

    End Sub

    Private Sub Me_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.MouseEnter
        ' Moving focus away from a shortcut text box raises its Validating event, which saves the
        ' shortcuts.
        chkUse1.Focus()
    End Sub

    Private Sub LinkLabelPrtSc1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelPrtSc1.LinkClicked
        With HotKeysHelper.HotKey1
            ' Only the key changes and the modifiers are kept, so Ctrl+X becomes Ctrl+PrintScreen.
            ' Nothing is saved here.
            .Key = Keys.PrintScreen
            tbShortcut1.Text = GetVisualShortcut(HotKeysHelper.HotKey1)
        End With
    End Sub

    Private Sub LinkLabelPrtSc2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabelPrtSc2.LinkClicked
        With HotKeysHelper.HotKey2
            .Key = Keys.PrintScreen
            tbShortcut2.Text = GetVisualShortcut(HotKeysHelper.HotKey2)
        End With
    End Sub

    Private Sub btnClear1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear1.Click
        ' Resets the combination to Keys.None with no modifiers. It is saved later, like any other
        ' edit.
        tbShortcut1.Clear()
        With HotKeysHelper.HotKey1
            .Key = Keys.None
            .KeyModAlt = False
            .KeyModCtrl = False
            .KeyModShift = False
        End With
    End Sub

    Private Sub btnClear2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear2.Click
        tbShortcut2.Clear()
        With HotKeysHelper.HotKey2
            .Key = Keys.None
            .KeyModAlt = False
            .KeyModCtrl = False
            .KeyModShift = False
        End With
    End Sub

    Private Sub chkUse1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUse1.CheckedChanged
        If EventLock Then Exit Sub
        ' Stores "True" or "False", the form Load reads back with Boolean.TryParse.
        SetDbParam(DbParamsEnum.HotKey1OnOff, chkUse1.Checked.ToString, False)
        cbList1.Enabled = chkUse1.Checked
        cbField1.Enabled = chkUse1.Checked
    End Sub

    Private Sub chkUse2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUse2.CheckedChanged
        If EventLock Then Exit Sub
        SetDbParam(DbParamsEnum.HotKey2OnOff, chkUse2.Checked.ToString, False)
        cbList2.Enabled = chkUse2.Checked
        cbField2.Enabled = chkUse2.Checked
    End Sub

    Private Sub cbList1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbList1.SelectedIndexChanged
        ' SelectedValue is Nothing when no item is selected, so only a real choice is stored.
        If EventLock OrElse cbList1.SelectedValue Is Nothing Then Exit Sub
        SetDbParam(DbParamsEnum.HotKey1ListGuid, cbList1.SelectedValue.ToString, False)
        Try
            ' Reloads the chosen list's columns in ColOrder order. The Note-only RowFilter on the
            ' DefaultView still applies to the new rows. If the load fails, a message is shown,
            ' but the list GUID has already been saved.
            thColInfo1.FillByParamAndOrder("ColListGUID", CType(cbList1.SelectedValue, Guid), "ColOrder", False, True)
        Catch ex As Exception
            MsgBox("Loading data from database failed !", MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
        ' Clearing the field keeps a column from the previous list from staying selected. The
        ' field handler then sees Nothing and exits, so the stored column GUID stays until the
        ' user picks a new one.
        cbField1.SelectedIndex = -1
    End Sub

    Private Sub cbList2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbList2.SelectedIndexChanged
        If EventLock OrElse cbList2.SelectedValue Is Nothing Then Exit Sub
        SetDbParam(DbParamsEnum.HotKey2ListGuid, cbList2.SelectedValue.ToString, False)
        Try
            thColInfo2.FillByParamAndOrder("ColListGUID", CType(cbList2.SelectedValue, Guid), "ColOrder", False, True)
        Catch ex As Exception
            MsgBox("Loading data from database failed !", MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try
        cbField2.SelectedIndex = -1
    End Sub

    Private Sub cbField1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbField1.SelectedIndexChanged
        If EventLock OrElse cbField1.SelectedValue Is Nothing Then Exit Sub
        ' Stored as the GUID string, which Load parses back with Guid.TryParse.
        SetDbParam(DbParamsEnum.HotKey1ColGuid, cbField1.SelectedValue.ToString, False)
    End Sub

    Private Sub cbField2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbField2.SelectedIndexChanged
        If EventLock OrElse cbField2.SelectedValue Is Nothing Then Exit Sub
        SetDbParam(DbParamsEnum.HotKey2ColGuid, cbField2.SelectedValue.ToString, False)
    End Sub

    ''' <summary>
    ''' Restores Insert for the first hotkey and Shift+Insert for the second, then saves them to
    ''' disk at once. The list, column and on/off parameters are left unchanged.
    ''' </summary>
    Private Sub btnDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefaults.Click
        With HotKeysHelper.HotKey1
            .Key = Keys.Insert
            .KeyModAlt = False
            .KeyModCtrl = False
            .KeyModShift = False
        End With
        tbShortcut1.Text = GetVisualShortcut(HotKeysHelper.HotKey1)
        With HotKeysHelper.HotKey2
            .Key = Keys.Insert
            .KeyModAlt = False
            .KeyModCtrl = False
            .KeyModShift = True
        End With
        tbShortcut2.Text = GetVisualShortcut(HotKeysHelper.HotKey2)
        SaveHotKeys(True)
    End Sub

    ''' <summary>
    ''' Shared by both shortcut boxes. The sender chooses which configuration is edited.
    ''' </summary>
    Private Sub tbShortcuts_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbShortcut1.KeyDown, tbShortcut2.KeyDown

        Dim sTb As System.Windows.Forms.TextBox = sender
        Dim thisHkc As HotKeysHelper.HotKeyConfig = Nothing

        If sTb Is tbShortcut1 Then thisHkc = HotKeysHelper.HotKey1
        If sTb Is tbShortcut2 Then thisHkc = HotKeysHelper.HotKey2

        ' Every key press replaces the whole combination. Holding Ctrl then Shift then pressing F5
        ' shows Ctrl, then Ctrl+Shift, and ends as Ctrl+Shift+F5.
        With thisHkc : sTb.Text = "" : .KeyModAlt = False : .KeyModCtrl = False : .KeyModShift = False : .Key = Keys.None

            If e.Control Then .KeyModCtrl = True
            If e.Alt Then .KeyModAlt = True
            If e.Shift Then .KeyModShift = True
            ' Modifier keys and the Windows keys are never stored as the main key, so holding only
            ' Ctrl records a modifier with Key None.
            If Not (e.KeyCode = Keys.ControlKey OrElse
                    e.KeyCode = Keys.Menu OrElse
                    e.KeyCode = Keys.ShiftKey OrElse
                    e.KeyCode = Keys.LWin OrElse
                    e.KeyCode = Keys.RWin) Then
                .Key = e.KeyCode
            End If

        End With

        sTb.Text = GetVisualShortcut(thisHkc)
        ' Stops the typed character from entering the box, so the box shows only the
        ' GetVisualShortcut output.
        e.SuppressKeyPress = True
        e.Handled = True

    End Sub

    Private Sub tbShortcuts_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles tbShortcut1.Validating, tbShortcut2.Validating
        SaveHotKeys(True)
    End Sub

    ''' <summary>
    ''' Writes both hotkeys to My.Settings. Modifiers are encoded as letters in the fixed order C,
    ''' A, S, and the key as its culture-invariant name. For example, Ctrl+Shift+Insert becomes "CS"
    ''' and "Insert".
    ''' </summary>
    Private Sub SaveHotKeys(ByVal persist As Boolean)
        Dim KeysConv As New System.Windows.Forms.KeysConverter

        My.Settings.HotKey1Modifiers = ""
        With HotKeysHelper.HotKey1
            If .KeyModCtrl Then My.Settings.HotKey1Modifiers &= "C"
            If .KeyModAlt Then My.Settings.HotKey1Modifiers &= "A"
            If .KeyModShift Then My.Settings.HotKey1Modifiers &= "S"
            My.Settings.HotKey1KeyCode = KeysConv.ConvertToInvariantString(.Key)
        End With

        My.Settings.HotKey2Modifiers = ""
        With HotKeysHelper.HotKey2
            If .KeyModCtrl Then My.Settings.HotKey2Modifiers &= "C"
            If .KeyModAlt Then My.Settings.HotKey2Modifiers &= "A"
            If .KeyModShift Then My.Settings.HotKey2Modifiers &= "S"
            My.Settings.HotKey2KeyCode = KeysConv.ConvertToInvariantString(.Key)
        End With

        ' With persist False, only the in-memory settings change; every caller in this form passes
        ' True.
        If persist Then My.Settings.Save()

    End Sub

End Class
