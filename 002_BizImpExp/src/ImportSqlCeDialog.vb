' Imports rows from one table of an SqlCE (.sdf) file into the caller's DataTable dtTarget, after
' the user maps source columns onto target columns. The caller assigns dtTarget and registers
' target columns with AddColumnProperties before the form loads, because Load builds one
' mapping-grid row per ColInfo entry. Opening a file lists its tables; choosing a table loads it
' into the preview, auto-maps columns whose name equals a target header text, and checks type
' compatibility, which gates the Import button. Closing with an OK result copies rows in the
' chosen fill mode and restores a backup of dtTarget if anything throws. ColInfo is the shared
' state that ties mapping rows, type checks and the copy loop together.
Imports BizSqlHelpers

Public Class ImportSqlCeDialog
    ' This dialog maps columns of an SqlCE Table onto columns of a target Table.

    '#######################################################################################################

    Public Enum ImportErrorsEnum
        ''' <summary>
        ''' Values are stored as Int32 in the ErrorID column of dtErrors. Because NotSet is 0,
        ''' IncompatibleTypes is stored as 2.
        ''' </summary>
        NotSet = 0
        ImportOK
        IncompatibleTypes
        ErrorsFound
        KeyNotUnique
        NoFile
        BadHeaders
        BadFileStructure
        BadString
        BadInteger
        BadNumber
        BadDateTime
        BadBoolean
    End Enum

    Public Enum FillModeEnum
        ''' <summary>
        ''' Chosen in FormClosing from ComboBoxMode: index 0 gives DeleteExistingRows and index 1
        ''' gives LeaveExistingRowsUnchanged.
        ''' </summary>
        NotSet = 0
        DeleteExistingRows
        LeaveExistingRowsUnchanged
    End Enum

    Public DateTimeFormats() As String = New String() {"dd/MM/yy", "yy/MM/dd", "MM/dd/yy"}
    Public OpenFileDialogFilter As String = "SqlCE Files (*.sdf)|*.sdf|All Files (*.*)|*.*"
    ''' <summary>
    ''' Must be assigned before AddColumnProperties is called, because that method checks names
    ''' against its Columns.
    ''' </summary>
    Public dtTarget As DataTable
    ''' <summary>
    ''' When non-empty, every source row becomes a new target row with a fresh Guid in this column,
    ''' so dtTarget must contain it. When empty, rows are matched to existing target rows by primary
    ''' key instead.
    ''' </summary>
    Public RowGuidColName As String = "RowGuid"
    ''' <summary>
    ''' Recreated in FormClosing when IsDisposed is true, since a closed form can't be shown again.
    ''' </summary>
    Private progressDialog As New ProgressBar
    Private dtErrors As DataTable
    Private dtSource As DataTable
    Private bulletRed, bulletGreen, bulletOrange As Bullets
    ''' <summary>
    ''' Keyed by target column name. Entry order must match the order of dgvMapping rows, because
    ''' PrepareMapping pairs row index counter with ElementAt(counter).
    ''' </summary>
    Private ColInfo As New Dictionary(Of String, ColumnInfo)
    Private typesDict As New Dictionary(Of String, String())
    ''' <summary>
    ''' One helper backs the table combo box and the other the selected table's data. Reloading the
    ''' source data therefore doesn't disturb the combo box binding.
    ''' </summary>
    Private myDataHelperTables As New SqlCeDataHelper
    Private myDataHelperSource As New SqlCeDataHelper

    ''' <summary>
    ''' An empty ColSourceHeaderName means the target column is unmapped, so FillTarget leaves it
    ''' untouched.
    ''' </summary>
    Private Class ColumnInfo
        Public ColGuid As Guid
        Public ColName As String
        Public ColHeaderText As String
        Public ColRequired As Boolean
        Public ColSourceHeaderName As String
    End Class

    Public Sub New()
        InitializeComponent()
        SqlCeHelperInfo.SetLicence("YOUR-LICENCE-KEY")
    End Sub

    Private b_UILock As Boolean
    ''' <summary>
    ''' While true, Cancel, Refresh and Import are disabled and Stop is enabled. FormClosing and
    ''' TabControl1_Selecting also refuse to close the form or switch tabs.
    ''' </summary>
    Private Property UILock() As Boolean
        Get
            Return Me.b_UILock
        End Get
        Set(ByVal value As Boolean)
            Me.b_UILock = value
            Me.btnCancel.Enabled = Not (value)
            Me.btnRefresh.Enabled = Not (value)
            Me.btnImport.Enabled = Not (value)
            Me.btnStop.Enabled = value
        End Set
    End Property

    Private b_SourceFileInitialized As Boolean
    ''' <summary>
    ''' Setting False disables Import. Setting True changes no button, so Import stays as
    ''' UpdateColInfo last left it.
    ''' </summary>
    Private Property SourceFileInitialized() As Boolean
        Get
            Return b_SourceFileInitialized
        End Get
        Set(ByVal value As Boolean)
            b_SourceFileInitialized = value
            'if not initialized we don't allow import
            If Not value Then btnImport.Enabled = False
        End Set
    End Property

    ''' <summary>
    ''' Registers one target column for mapping. It must run before Load, since later calls get no
    ''' mapping-grid row. A duplicate name makes Dictionary.Add throw.
    ''' </summary>
    Public Sub AddColumnProperties(ByVal name As String, ByVal headerText As String, ByVal required As Boolean)

        ' An unknown name only shows a message. Execution continues and the entry is still added.
        If (Not (Me.dtTarget.Columns.Contains(name))) Then
            MsgBox("Column name property not valid!")
        End If

        Dim parsedGuid As Guid
        ' ColGuid receives the parsed value when the name is a Guid string; otherwise Nothing
        ' leaves it at Guid.Empty.
        Dim nameIsGuid As Boolean = Guid.TryParse(name, parsedGuid)

        Dim ci As New ColumnInfo
        With ci
            If nameIsGuid Then
                .ColGuid = parsedGuid
            Else
                .ColGuid = Nothing
            End If
            .ColName = name
            .ColHeaderText = headerText
            .ColRequired = required
        End With

        Me.ColInfo.Add(name, ci)

    End Sub

    Private Sub ImportSqlCeDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Keyed by target type, each array lists the source types it accepts. For example, a
        ' Decimal target accepts an Int32 source, but an Int32 target rejects a Decimal source.
        typesDict("System.String") = {"System.String", "System.Int32", "System.Decimal", "System.Boolean", "System.Int16", "System.Single", "System.DateTime", "System.Guid"}
        typesDict("System.Int32") = {"System.Int32", "System.Boolean", "System.Int16"}
        typesDict("System.Decimal") = {"System.Int32", "System.Decimal", "System.Boolean", "System.Int16", "System.Single"}
        typesDict("System.Boolean") = {"System.Boolean"}
        typesDict("System.DateTime") = {"System.DateTime"}

        btnStop.Enabled = False
        btnImport.Enabled = False
        ' Index 0 makes DeleteExistingRows the default fill mode.
        ComboBoxMode.SelectedIndex = 0

        Me.bulletRed = New Bullets(6, 16, System.Drawing.Color.Red, System.Drawing.Color.Red, 0)
        Me.bulletRed.Refresh()
        Me.bulletOrange = New Bullets(6, 16, System.Drawing.Color.Orange, System.Drawing.Color.Orange, 0)
        Me.bulletOrange.Refresh()
        Me.bulletGreen = New Bullets(6, 16, System.Drawing.Color.Lime, System.Drawing.Color.Lime, 0)
        Me.bulletGreen.Refresh()

        'glue icon and status info together in label
        LabelInfo.Text = "Ready"
        LabelIcon.Text = ""

        ' Keeps Import disabled until a table has been selected and mapped.
        Me.SourceFileInitialized = False

        '--- tab 1 ---
        With Me.TabControl1
            .SelectedIndex = 0
            .SizeMode = TabSizeMode.Fixed
        End With

        '--- tab 2 ---
        With Me.ColNameSource
            .ReadOnly = False
            .DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
            ' The dropdown button is drawn only in the current cell. The items themselves are
            ' filled per table in PrepareMapping.
            .DisplayStyleForCurrentCellOnly = True
        End With

        '--- mapping ---
        With Me.dgvMapping
            '---DataGridView Properties---
            .ColumnHeadersHeight = 28
            .RowTemplate.Height = 28
            .ReadOnly = False
            '---Populate DataGridView---
            .Rows.Clear()
            ' Rows are added in ColInfo enumeration order with the key in the first cell.
            ' UpdateColInfo and PrepareMapping look entries back up by that key or by position.
            For Each kvPair As KeyValuePair(Of String, ColumnInfo) In Me.ColInfo
                .Rows.Add(kvPair.Key, kvPair.Value.ColRequired, kvPair.Value.ColHeaderText, DBNull.Value)
            Next
        End With
        Me.ColRequired.ReadOnly = True
        Me.ColRequired.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Me.ColNameTarget.ReadOnly = True

        '--- preview ---
        With Me.dgvPreview
            .ShowEditingIcon = False
            .RowHeadersVisible = False
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.AutoSizeToDisplayedHeaders
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .ColumnHeadersHeight = 28
            .RowTemplate.Height = 24
            ' Columns are generated from each bound source table and named after its columns.
            ' UpdateColInfo depends on that naming to colour mapped columns by source name.
            .AutoGenerateColumns = True
            .DataSource = Nothing
        End With

        '--- errors ---
        dtErrors = New DataTable
        With dtErrors
            ' Column names copy the grid column names, so the DataPropertyName assignments below
            ' bind them one to one.
            .Columns.Add(Me.RowIx.Name, Type.GetType("System.Int32"))
            .Columns.Add(Me.ColHdrName.Name, Type.GetType("System.String"))
            .Columns.Add(Me.ErrorID.Name, Type.GetType("System.Int32"))
            .Columns.Add(Me.ErrorText.Name, Type.GetType("System.String"))
        End With

        With Me.dgvErrors
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .ColumnHeadersHeight = 28
            .RowTemplate.Height = 28
            ' With generation off, only columns given a DataPropertyName bind. The Bullet column
            ' stays unbound and gets its image in dgvErrors_CellFormatting.
            .AutoGenerateColumns = False
            .DataSource = dtErrors
        End With

        Me.RowIx.DataPropertyName = Me.RowIx.Name
        Me.ColHdrName.DataPropertyName = Me.ColHdrName.Name
        Me.ErrorID.DataPropertyName = Me.ErrorID.Name
        Me.ErrorText.DataPropertyName = Me.ErrorText.Name
    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click

        Using ofd As New OpenFileDialog
            With ofd
                .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                .Filter = OpenFileDialogFilter
                .CheckPathExists = True
                .CheckFileExists = True
                .DefaultExt = "sdf"
                .ValidateNames = True
                .Title = "Import from an SqlCE database"
                ' Setting the path raises TextChanged, which clears SourceFileInitialized before
                ' the table list is rebuilt.
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    Me.tbFilePath.Text = .FileName
                    PrepareTableSelector()
                End If
            End With
        End Using

    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click

        PrepareTableSelector()

    End Sub

    Private Sub PrepareTableSelector()

        ' The connection string is only the file path. GetTableNames fills the helper's DataTable,
        ' whose first column supplies both the value and the display text of the combo box.
        myDataHelperTables.Initialize("Data Source = " & tbFilePath.Text, "TABLES", False)
        myDataHelperTables.GetTableNames()

        Me.ComboBoxTable.ValueMember = myDataHelperTables.DataTable.Columns(0).ColumnName
        Me.ComboBoxTable.DisplayMember = myDataHelperTables.DataTable.Columns(0).ColumnName
        ' DataSource is assigned after the member names, so the selection change it raises already
        ' finds SelectedValue set to a table name.
        Me.ComboBoxTable.DataSource = myDataHelperTables.DataTable

    End Sub

    Private Sub ComboBoxTable_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxTable.SelectedIndexChanged

        ' Rebinding passes through index -1, which has no table to load.
        If ComboBoxTable.SelectedIndex > -1 Then
            myDataHelperSource.Initialize("Data Source = " & tbFilePath.Text, ComboBoxTable.SelectedValue.ToString, False)
            myDataHelperSource.FillDataTable()
            dtSource = myDataHelperSource.DataTable
            ' dtSource is the same table refilled with the new table's columns. Mono's grid neither
            ' follows that change nor rebinds to the same source, so it is unbound first.
            dgvPreview.DataSource = Nothing
            dgvPreview.DataSource = dtSource
            ' PrepareMapping never sets its result to False, so this sets the flag to True on
            ' every table load.
            SourceFileInitialized = PrepareMapping()
        End If

    End Sub

    ''' <summary>
    ''' Resets the mapping, fills the source combo items with the new table's columns, and
    ''' auto-assigns matching columns. It then validates everything through UpdateColInfo.
    ''' </summary>
    Private Function PrepareMapping() As Boolean

        'reset errors datatable and mapping
        PrepareMapping = True
        Me.dtErrors.Rows.Clear()

        For Each mappingRow As DataGridViewRow In Me.dgvMapping.Rows
            ' Cell values are cleared before the items are replaced. Otherwise a cell could hold a
            ' value missing from the new item list, which a combo box cell can't display.
            mappingRow.Cells(Me.ColNameSource.Name).Value = Nothing
            Dim colInfoItem As ColumnInfo = Me.ColInfo(mappingRow.Cells(Me.ColKey.Name).Value.ToString)
            colInfoItem.ColSourceHeaderName = ""
        Next

        With Me.ColNameSource
            .Items.Clear()
            ' This sentinel text is what UpdateColInfo tests to treat a row as unmapped.
            .Items.Add("[unassigned]")
            For Each column As DataColumn In Me.dtSource.Columns
                .Items.Add(column.ColumnName)
            Next
        End With

        'index mapping grid
        Dim colCount = Me.ColInfo.Count - 1
        Dim counter As Int32
        For counter = 0 To colCount
            Me.dgvMapping.Item(Me.ColNameSource.Name, counter).Value = "[unassigned]"
            For Each column As DataColumn In Me.dtSource.Columns
                ' Auto-mapping uses an exact name match. For example, a target with header text
                ' "Name" maps to a source column "Name"; otherwise the row stays "[unassigned]".
                If column.ColumnName = Me.ColInfo.ElementAt(counter).Value.ColHeaderText Then
                    Me.dgvMapping.Item(Me.ColNameSource.Name, counter).Value = column.ColumnName
                    Exit For
                End If
            Next
        Next

        'update colprops
        UpdateColInfo()

    End Function

    Private Sub dgvMapping_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvMapping.CellEndEdit
        ' Raised right after each combo choice, because CurrentCellDirtyStateChanged commits it
        ' immediately, so validation follows every pick.
        UpdateColInfo()
    End Sub

    ''' <summary>
    ''' Rebuilds the error list and preview colouring from the current mapping. Import ends up
    ''' enabled only when at least one column is mapped and no mapping is incompatible.
    ''' </summary>
    Private Sub UpdateColInfo()
        Dim mappingRow As DataGridViewRow
        Dim info As ColumnInfo
        Dim targetType, sourceType As System.Type

        'this disables import if errors found
        btnImport.Enabled = False

        'clear old errors
        Me.dtErrors.Rows.Clear()

        'remove colorized columns
        For Each column As DataGridViewColumn In dgvPreview.Columns
            ' Clears the pink from the previous pass so that columns no longer mapped lose it.
            column.DefaultCellStyle.BackColor = Nothing
            column.HeaderCell.Style.BackColor = Nothing
        Next

        For Each mappingRow In Me.dgvMapping.Rows

            ' The first cell holds the ColInfo key, i.e. the target column name.
            info = Me.ColInfo.Item(mappingRow.Cells(ColKey.Name).Value.ToString)

            'set source header name
            If mappingRow.Cells(ColNameSource.Name).Value Is Nothing OrElse mappingRow.Cells(ColNameSource.Name).Value.ToString = "[unassigned]" Then
                info.ColSourceHeaderName = ""
            Else
                info.ColSourceHeaderName = mappingRow.Cells(ColNameSource.Name).Value.ToString
                '--- check for compatibility
                targetType = Me.dtTarget.Columns.Item(info.ColName).DataType
                sourceType = Me.dtSource.Columns.Item(info.ColSourceHeaderName).DataType

                ' typesDict is keyed by the target type and lists the source types it accepts. A
                ' mapped target column whose type is not a key, such as Int16 or Guid, is reported
                ' as incompatible.
                If Not typesDict.ContainsKey(targetType.ToString) OrElse Array.IndexOf(typesDict(targetType.ToString), sourceType.ToString) < 0 Then
                    'Error: incompatible types
                    dtErrors.Rows.Add(0, "", ImportErrorsEnum.IncompatibleTypes, String.Format("Cannot map Column [{0}] of type {1} to Column [{2}] of type {3}", info.ColName, targetType.ToString, info.ColSourceHeaderName, sourceType.ToString))
                Else
                    ' Any compatible mapping enables Import here, but the error count check after
                    ' the loop can override it.
                    btnImport.Enabled = True
                    ' The mapped source column turns pink in the preview, so the user sees which
                    ' data will be copied.
                    dgvPreview.Columns.Item(info.ColSourceHeaderName).DefaultCellStyle.BackColor = Color.Pink
                    dgvPreview.Columns.Item(info.ColSourceHeaderName).HeaderCell.Style.BackColor = Color.Pink
                End If
            End If

        Next

        ' For example, three mapped columns with one incompatible leaves one error row, so Import
        ' ends disabled.
        If Me.dtErrors.Rows.Count > 0 Then
            btnImport.Enabled = False
        End If

    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Select Case TabControl1.SelectedIndex
            Case 2, 3 ' preview, errors
                'nothing
            Case Else
                ' do nothing (the TabControl doesn't dictate the UI-Lock condition)
        End Select
    End Sub

    Private Sub ImportCsvDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A locked UI refuses to close.
        If Me.UILock Then
            e.Cancel = True
            Exit Sub
        End If
        ' Only an OK result imports. Any other result closes the form without touching dtTarget.
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then

            Me.Enabled = False
            If Me.progressDialog.IsDisposed Then Me.progressDialog = New ProgressBar
            With Me.progressDialog
                .myProgressBar.Minimum = 0
                ' The maximum equals the source row count; FillTarget sets values from row
                ' indexes, which stay below it.
                .myProgressBar.Maximum = Me.dtSource.Rows.Count
                .StartPosition = FormStartPosition.Manual
                .Left = Math.Max(Me.Left + CInt(Me.Width / 2) - CInt(Me.progressDialog.Width / 2), 0)
                .Top = Math.Max(Me.Top + CInt(Me.Height / 2) - CInt(Me.progressDialog.Height / 2), 0)
                .Width = 400
                .Height = 60
                .Show(Me)
            End With

            ' Lets the progress form paint before the copy loop starts.
            System.Windows.Forms.Application.DoEvents()
            ' A copy holds the rows and row states as they were before the import, for rollback.
            Dim dtBackup As DataTable = Me.dtTarget.Copy()
            Try
                ' Any index other than 0 or 1 copies nothing, yet the form still closes.
                Select Case Me.ComboBoxMode.SelectedIndex
                    Case 0
                        Me.FillTarget(FillModeEnum.DeleteExistingRows)
                    Case 1
                        Me.FillTarget(FillModeEnum.LeaveExistingRowsUnchanged)
                End Select
            Catch ex As Exception
                ' Clear followed by Merge puts the backed-up rows and their row states back into
                ' the same table instance.
                Me.dtTarget.Clear()
                Me.dtTarget.Merge(dtBackup)
                MsgBox("Import Failed.")
                ' Cancelling the close keeps the dialog open with the form re-enabled, so the user
                ' can retry.
                e.Cancel = True
                Me.Enabled = True
            Finally
                If Not (Me.progressDialog Is Nothing) Then Me.progressDialog.Close()
            End Try
        End If
    End Sub

    Private Sub ImportCsvDialog_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Disposes the dialog as soon as it has closed.
        MyBase.Dispose()
    End Sub
    '#####################################################################################################################

    Private Sub FillTarget(ByVal fillMode As FillModeEnum)
        ' Me.dtTarget is filled from Me.dtSource
        ' with Me.ComboBoxMode deciding what to do with existing data in Table Me.dtTarget
        Dim n, m, r As Int32

        ' The progress bar and DoEvents run once per 10 source rows to limit UI cost.
        Const ProgressStep As Int32 = 10

        If fillMode = FillModeEnum.DeleteExistingRows Then
            ' delete all rows before importing from mapped columns
            m = dtTarget.Rows.Count - 1
            ' Runs backwards because deleting an Added row removes it from the collection. Forward
            ' indexes would then shift and skip rows, while rows that are only marked Deleted stay
            ' in place.
            For r = m To 0 Step -1
                dtTarget.Rows(r).Delete()
            Next
        End If

        ' import rows from SqlCE

        n = 0

        ' Both modes copy the same way; the only difference is the deletion pass above.
        Select Case fillMode
            Case Is = FillModeEnum.LeaveExistingRowsUnchanged, _
                    FillModeEnum.DeleteExistingRows

                For Each drSource As DataRow In Me.dtSource.Rows

                    n += 1
                    ' For example, with 25 source rows the bar is set at the 10th and 20th rows,
                    ' to the values 9 and 19.
                    If n = ProgressStep Then
                        n = 0
                        progressDialog.myProgressBar.Value = Me.dtSource.Rows.IndexOf(drSource)
                        System.Windows.Forms.Application.DoEvents()
                    End If

                    Dim drTarget As DataRow = Nothing
                    If Me.RowGuidColName = "" Then ' -----------------------------------------
                        ' try to bind rows by Primary Key if applicable

                        ' try to find the target row #########
                        Dim keyValues As Object() = PrimaryKeyValues(Me.dtTarget, drSource)
                        ' Nothing means the target has no primary key or the source lacks a key
                        ' column, so a new row is always created.
                        If Not (keyValues Is Nothing) Then
                            ' Matches on the key values in the order of dtTarget.PrimaryKey, which
                            ' is the order PrimaryKeyValues builds.
                            drTarget = dtTarget.Rows.Find(keyValues)
                        End If
                        If drTarget Is Nothing Then
                            ' could either not find key values in source or key values weren't found in target
                            drTarget = dtTarget.NewRow
                        End If

                        For Each kvpColumnInfo As KeyValuePair(Of String, ColumnInfo) In Me.ColInfo
                            ' iterate target columns defined in ColInfo
                            ' columns are indexed by their name
                            ' the ColInfo value tells the source column name
                            ' if the source column is undefined don't copy data from source
                            If kvpColumnInfo.Value.ColSourceHeaderName <> "" Then ' key value of ColInfo tells the column name
                                ' The DataRow converts the value to the column type. A failure
                                ' throws out to FormClosing, which rolls back.
                                drTarget.Item(kvpColumnInfo.Key) = drSource(kvpColumnInfo.Value.ColSourceHeaderName)
                            End If
                        Next
                        ' A row found by Find is already attached and has just been updated in
                        ' place. Only a NewRow is detached and needs adding.
                        If drTarget.RowState = DataRowState.Detached Then
                            ' Adding a row whose key already exists throws, which triggers the
                            ' rollback in FormClosing.
                            dtTarget.Rows.Add(drTarget)
                        End If

                    Else
                        drTarget = dtTarget.NewRow
                        ' The Guid is set before the mapped columns are copied, so a mapping onto
                        ' this same column would overwrite it.
                        drTarget.Item(Me.RowGuidColName) = Guid.NewGuid
                        For Each kvpColumnInfo As KeyValuePair(Of String, ColumnInfo) In Me.ColInfo
                            ' iterate target columns defined in ColInfo
                            ' columns are indexed by their name
                            ' the ColInfo value tells the source column name
                            ' if the source column is undefined don't copy data from source
                            If kvpColumnInfo.Value.ColSourceHeaderName <> "" Then ' key value of ColInfo tells the column name
                                drTarget.Item(kvpColumnInfo.Key) = drSource(kvpColumnInfo.Value.ColSourceHeaderName)
                            End If
                        Next
                        dtTarget.Rows.Add(drTarget)
                    End If

                Next

        End Select

        ' Closes the progress form before the success message so it doesn't stay behind the
        ' message box.
        If Not (progressDialog Is Nothing) Then progressDialog.Close()
        MsgBox("Import completed successfully.", MsgBoxStyle.Information, My.Application.Info.Title)
    End Sub
    '#####################################################################################################################

    Private Function PrimaryKeyValues(ByVal dtTarget As DataTable, ByVal drSource As DataRow) As Object()
        ' returns the primary key value for all primary key columns of dtTarget
        ' the source row must provide the primary key fields
        If ((dtTarget.PrimaryKey Is Nothing) OrElse (dtTarget.PrimaryKey.Length = 0)) Then
            ' expected primary key
            Return Nothing
        End If
        ' Values are gathered in dtTarget.PrimaryKey order, the order Rows.Find expects.
        Dim values As New ArrayList

        Dim col As DataColumn
        For Each col In dtTarget.PrimaryKey
            ' Key columns are matched by their target name in dtSource, not through ColInfo. For
            ' example, a target key column "Id" needs a source column named "Id", even if the user
            ' mapped it differently.
            If (Me.dtSource.Columns.Contains(col.ColumnName)) Then
                values.Add(drSource.Item(col.ColumnName))
            Else
                Return Nothing
            End If
        Next col
        Return values.ToArray()
    End Function

    Private Sub dgvPreview_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvPreview.CellFormatting
    End Sub

    Private Sub dgvPreview_ColumnAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvPreview.ColumnAdded
        e.Column.HeaderCell.Style.Padding = New Padding(3)
        e.Column.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        e.Column.SortMode = DataGridViewColumnSortMode.NotSortable
        If TypeOf e.Column Is DataGridViewCheckBoxColumn Then
            Dim cbColumn As DataGridViewCheckBoxColumn = DirectCast(e.Column, DataGridViewCheckBoxColumn)
            cbColumn.FlatStyle = FlatStyle.Flat
        End If
    End Sub

    Private Sub dgvErrors_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvErrors.CellFormatting

        ' Don't bother validating the Cells in the Header Row or Column.
        If (e.ColumnIndex < 0 OrElse e.RowIndex < 0) Then Exit Sub

        ' The Bullet column is unbound, so every error row gets the same red bullet image here.
        If e.ColumnIndex = Me.Bullet.Index Then
            Dim newErr = Err() ' Save any Err object created during databinding.
            e.Value = Me.bulletRed.Image
        End If

    End Sub

    Private Sub dgvPreview_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvPreview.MouseEnter
        Me.dgvPreview.Focus()
    End Sub

    Private Sub dgvMapping_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvMapping.CurrentCellDirtyStateChanged
        ' Commits a combo box choice at once instead of when the cell is left, so CellEndEdit and
        ' UpdateColInfo run right after the pick.
        If TypeOf Me.dgvMapping.CurrentCell Is DataGridViewComboBoxCell Then
            Me.dgvMapping.CommitEdit(DataGridViewDataErrorContexts.Commit)
            Me.dgvMapping.EndEdit()
        End If
    End Sub

    Private Sub dgvMapping_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvMapping.CellClick
        ' Starts editing on a single click, so the combo box opens without a second click.
        Me.dgvMapping.BeginEdit(False)
    End Sub

    Private Sub dgvErrors_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvErrors.MouseEnter
        Me.dgvErrors.Focus()
    End Sub

    Private Sub dgvErrors_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvErrors.SelectionChanged
        'no selection
        dgvErrors.ClearSelection()
    End Sub

    Private Sub dgvPreview_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvPreview.SelectionChanged
        'no selection
        dgvPreview.ClearSelection()
        ' The current cell is cleared as well, so no cell keeps the focus rectangle.
        dgvPreview.CurrentCell = Nothing
    End Sub

    Private Sub dgvMapping_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvMapping.SelectionChanged
        'no selection
        dgvMapping.ClearSelection()
    End Sub

    Private Sub LabelInfo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelInfo.TextChanged

        ' Skips text changes that happen before Load creates the bullets.
        If Me.bulletGreen Is Nothing Then Exit Sub

        ' Checks run in order and the first match wins. For example, "Error while Reading" gets
        ' the red bullet, because "Error" is tested before "Reading".
        If InStr(LabelInfo.Text, "Ready") > 0 Then
            Me.LabelIcon.Image = Me.bulletGreen.Image
            Exit Sub
        End If
        If InStr(LabelInfo.Text, "Error") > 0 Then
            Me.LabelIcon.Image = Me.bulletRed.Image
            Exit Sub
        End If
        If InStr(LabelInfo.Text, "Reading") > 0 Then
            Me.LabelIcon.Image = Me.bulletOrange.Image
            Exit Sub
        End If
        ' Text with none of the keywords shows no icon.
        Me.LabelIcon.Image = Nothing
    End Sub

    Private Sub TabControl1_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabControl1.Selecting
        ' don't allow navigation within TabControl1 if UILock is set
        If Me.UILock Then
            e.Cancel = True
        End If
    End Sub

    Private Sub tbFilePath_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbFilePath.TextChanged
        ' Any change to the path disables Import until a table from the new path is loaded and
        ' mapped.
        Me.SourceFileInitialized = False
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
    End Sub

    '#####################################################################################################################

End Class
