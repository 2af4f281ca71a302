' Windows Forms dialog that imports delimited text into a caller-supplied DataTable. The caller
' sets dtTarget, registers each target column with AddColumnProperties and then shows the form;
' Load builds the mapping grid, a typed preview table and an errors table from that column list.
' Opening or refreshing a file reads only its first line to fill the source-column choices. Moving
' to the preview or errors tab parses the whole file into the preview table and logs each bad cell
' as an error row. Closing with OK copies the preview rows into dtTarget, replacing or adding to
' its rows, and restores a backup if copying throws.
Imports System.ComponentModel
Imports System.IO

Public Class ImportCsvDialog

    ''' <summary>
    ''' Text shown in a mapping combo for a target column with no source; UpdateColInfo turns it
    ''' into index -1 because it is not among FileHeaders.
    ''' </summary>
    Public UnassignedTag As String = "[unassigned]"
    ''' <summary>
    ''' Initial text of tbSepChar; ImportFromFile converts the text box to a Char and so uses only
    ''' its first character.
    ''' </summary>
    Public SeparatorChr As String = ","
    ''' <summary>
    ''' Choices for the date combo, loaded in Load with the first one preselected; each is an exact
    ''' pattern for DateTime.TryParseExact under en-US, so "dd/MM/yy" reads "31/12/24" with day
    ''' first and a two-digit year.
    ''' </summary>
    Public DateTimeFormats As String() = {"dd/MM/yy", "yy/MM/dd", "MM/dd/yy"}
    Public OpenFileDialogFilter As String = "Text Files (*.txt)|*.txt|Comma Delimited Files (*.csv)|*.csv|All Files (*.*)|*.*"
    ''' <summary>
    ''' Target column that gets a fresh Guid for every imported row; set it to an empty string to
    ''' match existing rows by primary key instead (see FillTarget).
    ''' </summary>
    Public RowGuidColName As String = "RowGuid"
    ''' <summary>
    ''' Table filled on OK; must be set before AddColumnProperties and before the form loads, since
    ''' both read its columns.
    ''' </summary>
    Public dtTarget As DataTable

    ''' <summary>
    ''' Chosen from the ComboBoxMode index in FormClosing: index 0 gives DeleteExistingRows and
    ''' index 1 gives LeaveExistingRowsUnchanged.
    ''' </summary>
    Public Enum FillModeEnum
        NotSet
        DeleteExistingRows ' Clear existing table contents before importing new values
        LeaveExistingRowsUnchanged 'Keep existing contents unchanged
    End Enum

    ''' <summary>
    ''' Stored as integers in the ErrorID column of dtErrors; dgvErrors_CellFormatting shows a green
    ''' bullet for NotSet, PreviewOK and ImportOK and a red one for every other code.
    ''' </summary>
    Public Enum ImportErrorsEnum
        NotSet
        PreviewOK
        PreviewCancelled
        ImportOK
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

    ''' <summary>
    ''' Parsed rows with one column per ColInfo entry, each typed like the matching dtTarget column;
    ''' FillTarget copies from it.
    ''' </summary>
    Private dtPreview As DataTable
    ''' <summary>
    ''' Shared log with row number, column header text, error code and message; cleared by
    ''' PrepareMapping and at the start of each preview.
    ''' </summary>
    Private dtErrors As DataTable
    Private bulletRed As Bullets
    Private bulletGreen As Bullets
    Private bulletOrange As Bullets

    ''' <summary>
    ''' Per-target-column settings plus the current mapping; ColSourceHeaderIndex is the position of
    ''' the chosen field in FileHeaders, or -1 when unmapped.
    ''' </summary>
    Private Class ColumnInfo
        Public ColGuid As Guid
        Public ColName As String
        Public ColHeaderText As String
        Public ColRequired As Boolean
        Public ColSourceHeaderName As String
        Public ColSourceHeaderIndex As Integer
    End Class

    ''' <summary>
    ''' Keyed by target column name. Mapping rows, preview columns and the ElementAt(i) lookups all
    ''' follow this dictionary's enumeration order, so row i of dgvMapping describes
    ''' ColInfo.ElementAt(i).
    ''' </summary>
    Private ColInfo As New Dictionary(Of String, ColumnInfo)

    ''' <summary>
    ''' Trimmed fields of the file's first line, or "Column 1", "Column 2" and so on when chkHeaders
    ''' is unchecked; UpdateColInfo resolves the mapping choices against it.
    ''' </summary>
    Private FileHeaders As String()

    ''' <summary>
    ''' Set by btnStop and polled by ImportFromFile only once every 10 data rows.
    ''' </summary>
    Private PreviewCancelReq As Boolean

    Private progressBar As New ProgressBar

    ''' <summary>
    ''' While True, only Stop is enabled and tab switching and closing are refused, so the DoEvents
    ''' calls in the preview loop cannot start a second run or close the form mid-read.
    ''' </summary>
    Private Property UILock As Boolean
        Get
            Return b_UILock
        End Get
        Set(value As Boolean)
            b_UILock = value
            btnOpen.Enabled = Not value
            btnCancel.Enabled = Not value
            btnRefresh.Enabled = Not value
            btnImport.Enabled = Not value
            btnStop.Enabled = value
        End Set
    End Property
    Private b_UILock As Boolean

    ''' <summary>
    ''' Clearing it disables Import; setting it True enables nothing, since Import is re-enabled
    ''' only when UILock is released after a preview.
    ''' </summary>
    Private Property SourceFileInitialized As Boolean
        Get
            Return b_SourceFileInitialized
        End Get
        Set(value As Boolean)
            b_SourceFileInitialized = value
            If value = False Then
                btnImport.Enabled = False
            End If
        End Set
    End Property

    Private b_SourceFileInitialized As Boolean

    ''' <summary>
    ''' Registers one target column for mapping; call it once per column after dtTarget is set and
    ''' before the form loads, because Dictionary.Add throws on a repeated name. The GUID is kept
    ''' only when the name itself parses as one, otherwise it is Guid.Empty.
    ''' </summary>
    Sub AddColumnProperties(name As String, headerText As String, required As Boolean)
        If Not dtTarget.Columns.Contains(name) Then
            MsgBox("Column name property not valid!")
        End If
        Dim ColGuid As Guid
        Dim IsGuid As Boolean = Guid.TryParse(name, ColGuid)
        Dim colInfoObj As New ColumnInfo
        With colInfoObj
            If IsGuid Then
                .ColGuid = ColGuid
            Else
                .ColGuid = Nothing
            End If
            .ColName = name
            .ColHeaderText = headerText
            .ColRequired = required
        End With
        ColInfo.Add(name, colInfoObj)
    End Sub

    ''' <summary>
    ''' Builds every grid from ColInfo, so all AddColumnProperties calls must come first. Setting
    ''' the date combo's SelectedIndex fires its change handler, which clears SourceFileInitialized
    ''' before any file is chosen.
    ''' </summary>
    Private Sub ImportCsvDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Init UI elements
        btnStop.Enabled = False
        tbSepChar.Text = SeparatorChr
        ComboBoxDateTimeFormat.Items.AddRange(DateTimeFormats)
        ComboBoxDateTimeFormat.SelectedIndex = 0
        ComboBoxMode.SelectedIndex = 0

        ' Status Bullets
        Dim bulletSize = 6
        Dim bulletAlpha = 16
        bulletRed = New Bullets(bulletSize, bulletAlpha, Color.Red, Color.Red, 0)
        bulletRed.Refresh()
        bulletOrange = New Bullets(bulletSize, bulletAlpha, Color.Orange, Color.Orange, 0)
        bulletOrange.Refresh()
        bulletGreen = New Bullets(bulletSize, bulletAlpha, Color.Lime, Color.Lime, 0)
        bulletGreen.Refresh()
        LabelInfo.Text = "Ready"
        LabelIcon.Text = ""


        SourceFileInitialized = False

        With TabControl1
            .SelectedIndex = 0
            .SizeMode = TabSizeMode.Fixed
        End With

        ' The source combo column starts with no items; PrepareMapping fills it once a file is
        ' read.
        With ColNameSource
            .ReadOnly = False
            .Items.Clear()
            .DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
            .DisplayStyleForCurrentCellOnly = True
        End With

        With dgvMapping
            .ReadOnly = False
            .Rows.Clear()
            ' One mapping row per registered column, with cells for key, required flag, header
            ' text and an empty source.
            For Each kvp As KeyValuePair(Of String, ColumnInfo) In ColInfo
                .Rows.Add(kvp.Key, kvp.Value.ColRequired, kvp.Value.ColHeaderText, DBNull.Value)
            Next
        End With
        ColRequired.ReadOnly = True
        ColRequired.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        ColNameTarget.ReadOnly = True

        ' Setup Preview Datatable
        dtPreview = New DataTable
        For Each kvp As KeyValuePair(Of String, ColumnInfo) In ColInfo
            dtPreview.Columns.Add(kvp.Key, dtTarget.Columns(kvp.Key).DataType())
        Next

        ' Setup Preview DataGridView
        With dgvPreview
            .ShowEditingIcon = False
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.AutoSizeToDisplayedHeaders
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .ColumnHeadersHeight = 28
            .RowTemplate.Height = 24
            ' Binding with AutoGenerateColumns creates one grid column per preview column and
            ' fires dgvPreview_ColumnAdded, which swaps in the ColInfo header text.
            .AutoGenerateColumns = True
            .DataSource = dtPreview
        End With


        ' Setup Errors Datatable
        dtErrors = New DataTable
        With dtErrors
            ' Column names are taken from the designer's grid columns so the DataPropertyName
            ' bindings below line up by name.
            .Columns.Add(RowIx.Name, Type.GetType("System.Int32"))
            .Columns.Add(ColHdrName.Name, Type.GetType("System.String"))
            .Columns.Add(ErrorID.Name, Type.GetType("System.Int32"))
            .Columns.Add(ErrorText.Name, Type.GetType("System.String"))
        End With

        ' Setup Errors DataGridView
        With dgvErrors
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            .ColumnHeadersHeight = 28
            .RowTemplate.Height = 28
            ' With auto-generation off the grid keeps its designer columns, including the unbound
            ' Bullet column whose image is supplied in CellFormatting.
            .AutoGenerateColumns = False
            .DataSource = dtErrors
        End With

        'Bind Datagrid columns to Errors Datatable
        RowIx.DataPropertyName = RowIx.Name
        ColHdrName.DataPropertyName = ColHdrName.Name
        ErrorID.DataPropertyName = ErrorID.Name
        ErrorText.DataPropertyName = ErrorText.Name

    End Sub

    Private Sub btnOpen_Click(sender As Object, e As EventArgs) Handles btnOpen.Click

        Using myOpenFileDialog As New OpenFileDialog
            With myOpenFileDialog
                .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                .Filter = OpenFileDialogFilter
                .CheckPathExists = True
                .CheckFileExists = True
                .ValidateNames = True
                .Title = "Import from a text file"

                ' Setting the path clears SourceFileInitialized through tbFilePath_TextChanged,
                ' then PrepareMapping rereads the headers and sets it again.
                If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    tbFilePath.Text = .FileName
                    SourceFileInitialized = PrepareMapping()
                End If

            End With
        End Using

    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        SourceFileInitialized = PrepareMapping()
    End Sub

    ''' <summary>
    ''' Reads only the first line of the file to offer source columns and proposes a mapping;
    ''' returns True when headers were read. Returns False with no error row when the file is
    ''' missing, or with a BadHeaders row when reading fails, e.g. an empty file where ReadLine
    ''' gives Nothing and Split then throws.
    ''' </summary>
    Private Function PrepareMapping() As Boolean

        ' Old choices are cleared before the combo items are rebuilt, since a cell value that is
        ' not among the items would be invalid.
        For Each row As DataGridViewRow In dgvMapping.Rows
            row.Cells(ColNameSource.Name).Value = Nothing
            Dim colInfoData = ColInfo(row.Cells(ColKey.Name).Value.ToString)
            With colInfoData
                .ColSourceHeaderName = Nothing
                .ColSourceHeaderIndex = -1
            End With
        Next

        With ColNameSource
            .Items.Clear()
            .Items.Add(UnassignedTag)
        End With

        ' Every target starts unassigned; the matches below overwrite this.
        For Each row As DataGridViewRow In dgvMapping.Rows
            row.Cells(ColNameSource.Name).Value = UnassignedTag
        Next

        Dim sr As StreamReader = Nothing
        Dim headersOk As Boolean = False
        dtErrors.Rows.Clear()
        If Not File.Exists(tbFilePath.Text) Then
            Return False
        End If
        Try
            sr = New StreamReader(tbFilePath.Text, True)
            FileHeaders = sr.ReadLine.Split(tbSepChar.Text)

            If FileHeaders.Length <= 0 Then
                headersOk = False
            Else
                ' Trimming lets a header written as " Name " match the header text "Name".
                For i As Int32 = 0 To FileHeaders.Length - 1
                    FileHeaders(i) = Trim(FileHeaders(i))
                Next
                headersOk = True
            End If
        Catch ex As Exception
            dtErrors.Rows.Add(0, "", ImportErrorsEnum.BadHeaders, "Error: Inappropriate file structure at header line")
            headersOk = False
        Finally
            If sr IsNot Nothing Then
                sr.Close()
                sr.Dispose()
            End If
        End Try

        If Not headersOk Then
            Return False
        End If


        If chkHeaders.Checked Then
            For Each fileHdr As String In FileHeaders
                ColNameSource.Items.Add(fileHdr)
            Next
        Else
            ' Without a header row, fields are named by position and assigned in order: with 3
            ' target columns and 5 fields, mapping rows 0 to 2 get "Column 1" to "Column 3", while
            ' "Column 4" and "Column 5" stay selectable.
            For ix As Integer = 0 To FileHeaders.Length - 1
                Dim caption As String = "Column " & ix + 1
                FileHeaders(ix) = caption
                ColNameSource.Items.Add(caption)
                If ix < ColInfo.Count Then
                    dgvMapping.Item(ColNameSource.Name, ix).Value = caption
                End If
            Next
        End If

        ' Compares each file header with the target's header text by plain string equality, so
        ' case must agree; the first equal header wins.
        If chkHeaders.Checked And FileHeaders.Length > 0 Then
            For i As Integer = 0 To ColInfo.Count - 1
                For Each srcColHdr As String In FileHeaders
                    If srcColHdr = ColInfo.ElementAt(i).Value.ColHeaderText Then
                        dgvMapping.Item(ColNameSource.Name, i).Value = srcColHdr
                        Exit For
                    End If
                Next
            Next
        End If

        Return True

    End Function

    ''' <summary>
    ''' Copies the mapping grid into ColInfo before each preview. IndexOf returns the first match,
    ''' so if two file headers read "Qty", every target mapped to "Qty" reads the first of them; the
    ''' unassigned tag gives -1.
    ''' </summary>
    Private Sub UpdateColInfo()

        For Each row As DataGridViewRow In dgvMapping.Rows
            Dim colInfoData = ColInfo(row.Cells(ColKey.Name).Value.ToString)
            With colInfoData
                .ColSourceHeaderName = row.Cells(ColNameSource.Name).Value.ToString
                .ColSourceHeaderIndex = Array.IndexOf(FileHeaders, .ColSourceHeaderName)
            End With
        Next

    End Sub

    ''' <summary>
    ''' Runs only after PrepareMapping succeeded; UILock brackets the parse so buttons and tabs stay
    ''' locked while ImportFromFile pumps messages.
    ''' </summary>
    Public Sub PreviewImport()
        If SourceFileInitialized Then
            UILock = True
            UpdateColInfo()
            PreviewCancelReq = False
            Call ImportFromFile(tbFilePath.Text, dtPreview, dtErrors)
            UILock = False
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        Select Case TabControl1.SelectedIndex
            ' Entering tab 2 or 3 reparses the whole file, so mapping changes take effect on every
            ' visit.
            Case 2, 3
                PreviewImport()
        End Select
    End Sub

    ''' <summary>
    ''' Parses every data line into dtImport using the ColInfo mapping, logging each failed cell to
    ''' dtErrors and moving on; returns False when any cell failed, the structure broke or the user
    ''' stopped. A row with bad cells is still added, with those cells left unset.
    ''' </summary>
    Private Function ImportFromFile(filePath As String, dtImport As DataTable, dtErrors As DataTable) As Boolean
        Dim sr As StreamReader = Nothing
        ' Converting the text to Char keeps only its first character.
        Dim SepChar As Char = tbSepChar.Text
        Dim IsAllSuccessful As Boolean = True
        Dim ix As Integer = 0
        Dim jx As Integer = 0
        Dim irow As Integer = 0
        Dim srcColIx As Integer
        Dim irowAfterHeaders As Integer = 0
        Dim chunks As String()
        Dim sourceValueString As String
        Dim nCommaDelimited As Integer
        Dim DateTimeFormat As String = ComboBoxDateTimeFormat.SelectedItem.ToString
        Dim usCulture As New System.Globalization.CultureInfo("en-US")

        ' Points the field at the passed table so the Me.dtErrors and parameter references below
        ' write to the same rows.
        Me.dtErrors = dtErrors

        dtErrors.Rows.Clear()
        dtImport.Rows.Clear()

        ' Verify existence of file to import
        If Not File.Exists(filePath) Then
            Me.dtErrors.Rows.Add(irowAfterHeaders, "", ImportErrorsEnum.NoFile, "The specified file does not exist!")
            Return False
        End If

        ' irow numbers data rows from 1 either way: with headers it starts at -1, the header line
        ' brings it to 0 and the first data line to 1; without headers the first line is 1. This
        ' matches the row header text set in dgvPreview_RowsAdded.
        If chkHeaders.Checked Then
            irow = -1 ' Offset to skip header line
        Else
            irow = 0
        End If
        Dim fIsFirstLine As Boolean = True
        ' Any exception below ends reading at line irow; rows already added stay in the preview
        ' and the catch adds one error row.
        Try
            sr = New StreamReader(filePath, True)
            Do While sr.Peek() <> -1
                irow += 1

                ' Parse a line of the file
                Dim sourceLine = sr.ReadLine()
                chunks = sourceLine.Split(SepChar)

                ' Trim spaces in data chunks
                For ix = 0 To chunks.Length - 1
                    chunks(ix) = Trim(chunks(ix))
                Next

                ' Process the first line of the file
                If fIsFirstLine Then
                    fIsFirstLine = False
                    nCommaDelimited = chunks.Length ' Detect number of fields in the first line
                    If chkHeaders.Checked Then
                        Continue Do ' The header line holds no data
                    End If
                Else
                    ' Throw error if file structure is not consistent across lines
                    If Not nCommaDelimited = chunks.Length Then
                        Throw New Exception("File structure inconsistent")
                    End If
                End If

                ' Refresh progress indicator every 10 data rows
                irowAfterHeaders += 1
                If irowAfterHeaders = 10 Then
                    irowAfterHeaders = 0
                    LabelInfo.Text = "Reading datarow: " & irow.ToString
                    Application.DoEvents()
                    ' Test for cancel request every chunk to balance reactivity and performance
                    If PreviewCancelReq Then
                        ' Abort file reading
                        Exit Do
                    End If
                End If

                ' Parse source data and transfer to datatable
                Dim importRow As DataRow = dtImport.NewRow
                For jx = 0 To ColInfo.Count - 1
                    Dim sinkColName As String = ColInfo.ElementAt(jx).Key
                    srcColIx = ColInfo.ElementAt(jx).Value.ColSourceHeaderIndex
                    If srcColIx = -1 Then
                        Continue For ' Skip this column
                    End If
                    sourceValueString = chunks(srcColIx)
                    ' Dispatches on the preview column type, which copies dtTarget's; any type
                    ' other than these five shows a message and marks the run failed.
                    Select Case dtImport.Columns(sinkColName).DataType.ToString
                        Case "System.String"
                            importRow(sinkColName) = sourceValueString
                        Case "System.Decimal"
                            ' Parse Decimal numbers
                            Dim numVal As Decimal
                            ' Decimal and Int32 parsing here use the current culture's number
                            ' format.
                            Dim success As Boolean = Decimal.TryParse(sourceValueString, numVal)
                            If success Then
                                importRow(sinkColName) = numVal
                            Else
                                IsAllSuccessful = False
                                Me.dtErrors.Rows.Add(irow, ColInfo.ElementAt(jx).Value.ColHeaderText, ImportErrorsEnum.BadNumber, "Number format not recognized!")
                            End If
                        Case "System.Int32"
                            ' Parse Integer numbers
                            Dim intVal As Int32
                            Dim success As Boolean = Int32.TryParse(sourceValueString, intVal)
                            If success Then
                                importRow(sinkColName) = intVal
                            Else
                                IsAllSuccessful = False
                                Me.dtErrors.Rows.Add(irow, ColInfo.ElementAt(jx).Value.ColHeaderText, ImportErrorsEnum.BadInteger, "Integer Number format not recognized!")
                            End If
                        Case "System.Boolean"
                            ' Parse Boolean values in a variety of formats. Case insensitive.
                            Dim boolVal As Boolean
                            Dim intVal As Int32
                            ' Tried in order: "true" or "false" in any case, then any integer with
                            ' 0 as False and others True ("2" gives True), then Y, YES, T or N,
                            ' NO, F in any case; an empty cell fails all three.
                            Dim success As Boolean = Boolean.TryParse(sourceValueString, boolVal)
                            If Not success Then
                                ' Verify if a boolean value was somehow encoded as an integer quantity 1, 0
                                success = Int32.TryParse(sourceValueString, intVal)
                                If success Then
                                    If intVal = 0 Then
                                        boolVal = False
                                    Else
                                        boolVal = True
                                    End If
                                End If
                                ' Additionally, accept other variations
                                If Not success Then
                                    If New String() {"Y", "YES", "T"}.Contains(sourceValueString.ToUpper) Then
                                        success = True
                                        boolVal = True
                                    ElseIf New String() {"N", "NO", "F"}.Contains(sourceValueString.ToUpper) Then
                                        success = True
                                        boolVal = False
                                    Else
                                        success = False
                                    End If
                                End If
                            End If
                            If success Then
                                importRow(sinkColName) = boolVal
                            Else
                                IsAllSuccessful = False
                                Me.dtErrors.Rows.Add(irow, ColInfo.ElementAt(jx).Value.ColHeaderText, ImportErrorsEnum.BadBoolean, "Yes/No data format not recognized!")
                            End If
                        Case "System.DateTime"
                            ' Treat DateTime values here
                            Dim dtTime As DateTime
                            ' Exact match against the chosen format under en-US, with leading,
                            ' trailing and inner whitespace allowed; NoCurrentDateDefault leaves
                            ' the date at Date.MinValue for a time-only string instead of using
                            ' today.
                            Dim success As Boolean = DateTime.TryParseExact(sourceValueString, DateTimeFormat, usCulture,
                                                                            Globalization.DateTimeStyles.AllowLeadingWhite Or Globalization.DateTimeStyles.AllowTrailingWhite Or
                                                                            Globalization.DateTimeStyles.AllowInnerWhite Or Globalization.DateTimeStyles.NoCurrentDateDefault, dtTime)

                            If success Then
                                ' Only a time-only entry in DateTimeFormats, such as "HH:mm",
                                ' reaches this; "14:30" is then stored on the fixed date built
                                ' below with its hour, minute and second.
                                If dtTime.Date = Date.MinValue Then
                                    ' no date found; this is a time only value
                                    importRow(sinkColName) = New DateTime(2000, 1, 1, dtTime.Hour, dtTime.Minute, dtTime.Second)
                                Else
                                    importRow(sinkColName) = dtTime
                                End If
                            Else
                                IsAllSuccessful = False
                                Me.dtErrors.Rows.Add(irow, ColInfo.ElementAt(jx).Value.ColHeaderText, ImportErrorsEnum.BadDateTime, "Date/Time format not recognized!")
                            End If

                        Case Else
                            MsgBox("Internal error: unrecognized type  " & dtImport.Columns(sinkColName).DataType.ToString & " at column: " & sinkColName)
                            IsAllSuccessful = False

                    End Select
                Next
                dtImport.Rows.Add(importRow)
            Loop

        Catch ce As System.Data.ConstraintException
            IsAllSuccessful = False
            Me.dtErrors.Rows.Add(irow, ColInfo.ElementAt(jx).Value.ColHeaderText, ImportErrorsEnum.KeyNotUnique, "Error: The key field value is not unique.")
        Catch exa As System.ArgumentException
            IsAllSuccessful = False
            Me.dtErrors.Rows.Add(irow, ColInfo.ElementAt(jx).Value.ColHeaderText, ImportErrorsEnum.BadString, "Error: The imported value contains invalid characters or is too long.")
        Catch exc As Exception
            IsAllSuccessful = False
            Me.dtErrors.Rows.Add(irow, DBNull.Value, ImportErrorsEnum.BadFileStructure, "Error: Inappropriate file structure.")
        Finally
            ' Adds one summary row: cancellation outranks success, and success needs no cell or
            ' structure error. The label text also sets the status icon through
            ' LabelInfo_TextChanged.
            If PreviewCancelReq Then
                LabelInfo.Text = "Preview cancelled."
                Me.dtErrors.Rows.Add(DBNull.Value, DBNull.Value, ImportErrorsEnum.PreviewCancelled, "Loading interrupted by user.")
                IsAllSuccessful = False
            ElseIf IsAllSuccessful Then
                LabelInfo.Text = "Ready to import."
                Me.dtErrors.Rows.Add(DBNull.Value, DBNull.Value, ImportErrorsEnum.PreviewOK, "All the records have been loaded successfully.")
            Else
                LabelInfo.Text = "Errors found!"
                Me.dtErrors.Rows.Add(DBNull.Value, DBNull.Value, ImportErrorsEnum.ErrorsFound, "Errors have been found. Correct your data file and click 'Refresh'")
            End If
            chunks = Nothing
            If sr IsNot Nothing Then
                sr.Close()
                sr.Dispose()
            End If
        End Try
        Return IsAllSuccessful
    End Function

    ''' <summary>
    ''' Closing is refused while a preview runs.
    ''' </summary>
    Private Sub ImportCsvDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If UILock Then
            e.Cancel = True
            Exit Sub
        End If
        ' OK comes from btnImport. The target is filled from the last preview while closing. If
        ' filling throws, the target is restored, the close is cancelled and the form is re-enabled.
        If Me.DialogResult = DialogResult.OK Then
            Me.Enabled = False
            ' Closing a modeless form disposes it, so a fresh one is made after an earlier close.
            If progressBar.IsDisposed Then progressBar = New ProgressBar
            With progressBar
                .myProgressBar.Minimum = 0
                .myProgressBar.Maximum = dtPreview.Rows.Count
                .StartPosition = System.Windows.Forms.FormStartPosition.Manual
                .Left = Math.Max(Me.Left + CInt(Me.Width / 2) - CInt(progressBar.Width / 2), 0)
                .Top = Math.Max(Me.Top + CInt(Me.Height / 2) - CInt(progressBar.Height / 2), 0)
                .Width = 400
                .Height = 60
                .Show(Me)
            End With
            Application.DoEvents()
            ' Copy taken before any change so a failure in FillTarget can put the old rows back
            ' with Clear followed by Merge.
            Dim dtBackup As DataTable = dtTarget.Copy()
            Try
                ' Any other index fills nothing, yet the dialog still closes with OK.
                Select Case ComboBoxMode.SelectedIndex
                    Case 0 'Delete all
                        Call FillTarget(FillModeEnum.DeleteExistingRows)
                    Case 1 'Leave as is
                        Call FillTarget(FillModeEnum.LeaveExistingRowsUnchanged)
                End Select
            Catch exv As Exception
                dtTarget.Clear()
                dtTarget.Merge(dtBackup)
                e.Cancel = True
                Me.Enabled = True
                MsgBox("Import failed: " & exv.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Finally
                If progressBar IsNot Nothing Then
                    progressBar.Close()
                End If
            End Try
        End If

    End Sub

    Private Sub ImportCsvDialog_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Copies every preview row into dtTarget and moves the progress bar every 10 rows. With
    ''' RowGuidColName set, each row is added as new with a fresh Guid; with it empty, a row whose
    ''' primary key already exists is overwritten column by column and the rest are added.
    ''' </summary>
    Private Sub FillTarget(fillMode As FillModeEnum)
        Dim ix As Integer
        Dim iMax As Integer
        Dim irow As Integer

        If fillMode = FillModeEnum.DeleteExistingRows Then
            iMax = dtTarget.Rows.Count - 1
            ' Deleting from the last index down keeps lower indexes valid even when Delete removes
            ' a newly added row outright; other rows stay marked Deleted until changes are
            ' accepted.
            For ix = iMax To 0 Step -1
                dtTarget.AsEnumerable(ix).Delete()
            Next
        End If

        irow = 0
        Select Case fillMode
            Case FillModeEnum.DeleteExistingRows, FillModeEnum.LeaveExistingRowsUnchanged

                ' With 25 preview rows the bar moves at rows 10 and 20, to positions 9 and 19.
                For Each itemRow As DataRow In dtPreview.Rows
                    irow += 1
                    If irow = 10 Then
                        irow = 0
                        progressBar.myProgressBar.Value = dtPreview.Rows.IndexOf(itemRow)
                        Application.DoEvents()
                    End If
                    If RowGuidColName = "" Then
                        ' Rows.Find returns Nothing for an unknown key and a new row is made; that
                        ' row is still Detached after the copy, which is how the test below tells
                        ' it from an existing row.
                        Dim targetRow As DataRow = dtTarget.Rows.Find(PrimaryKeyValues(dtTarget, itemRow))
                        If targetRow Is Nothing Then
                            targetRow = dtTarget.NewRow
                        End If
                        For Each dc As DataColumn In dtPreview.Columns
                            targetRow(dc.ColumnName) = itemRow(dc.ColumnName)
                        Next
                        If targetRow.RowState = DataRowState.Detached Then
                            dtTarget.Rows.Add(targetRow)
                        End If
                    Else
                        Dim targetRow As DataRow = dtTarget.NewRow
                        targetRow(RowGuidColName) = System.Guid.NewGuid
                        For Each dc As DataColumn In dtPreview.Columns
                            targetRow(dc.ColumnName) = itemRow(dc.ColumnName)
                        Next
                        dtTarget.Rows.Add(targetRow)
                    End If
                Next

        End Select
        If progressBar IsNot Nothing Then
            progressBar.Close()
        End If
        MsgBox("Import completed successfully.", MsgBoxStyle.Information, My.Application.Info.Title)
    End Sub

    ''' <summary>
    ''' Builds the key for Rows.Find from the preview row by dtTarget's key column names, so every
    ''' key column must be one of the imported columns; returns Nothing when dtTarget has no primary
    ''' key.
    ''' </summary>
    Private Function PrimaryKeyValues(dtTarget As DataTable, drSource As DataRow) As Object()
        Dim myPrimaryKeyValues As Object() = Nothing

        If dtTarget.PrimaryKey Is Nothing OrElse dtTarget.PrimaryKey.Length = 0 Then
            Return Nothing
        End If

        Dim myAL As ArrayList = New ArrayList()
        For Each dc As DataColumn In dtTarget.PrimaryKey
            myAL.Add(drSource(dc.ColumnName))
        Next

        myPrimaryKeyValues = myAL.ToArray()

        Return myPrimaryKeyValues
    End Function

    ''' <summary>
    ''' Fires for each column generated when dtPreview is bound; column names are ColInfo keys, so
    ''' the lookup gives the display header.
    ''' </summary>
    Private Sub dgvPreview_ColumnAdded(sender As Object, e As DataGridViewColumnEventArgs) Handles dgvPreview.ColumnAdded
        e.Column.HeaderText = ColInfo(e.Column.Name).ColHeaderText
        e.Column.HeaderCell.Style.Padding = New Padding(3)
        e.Column.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        e.Column.SortMode = DataGridViewColumnSortMode.NotSortable
        If TypeOf (e.Column) Is DataGridViewCheckBoxColumn Then
            CType(e.Column, DataGridViewCheckBoxColumn).FlatStyle = FlatStyle.Flat
        End If
    End Sub

    ''' <summary>
    ''' Bullet is unbound; its image is picked from the row's ErrorID each time the cell is
    ''' formatted.
    ''' </summary>
    Private Sub dgvErrors_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgvErrors.CellFormatting
        If e.ColumnIndex < 0 OrElse e.RowIndex < 0 Then Return
        If e.ColumnIndex = Bullet.Index Then
            Dim eI As ImportErrorsEnum = CType(CInt(dgvErrors.Item(ErrorID.Name, e.RowIndex).Value), ImportErrorsEnum)
            Select Case eI
                Case ImportErrorsEnum.NotSet, ImportErrorsEnum.PreviewOK, ImportErrorsEnum.ImportOK
                    e.Value = bulletGreen.Image
                Case Else
                    e.Value = bulletRed.Image
            End Select
        End If
    End Sub

    Private Sub dgvPreview_MouseEnter(sender As Object, e As EventArgs) Handles dgvPreview.MouseEnter
        dgvPreview.Focus()
    End Sub

    ''' <summary>
    ''' One-based numbers match the row numbers logged in dtErrors.
    ''' </summary>
    Private Sub dgvPreview_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgvPreview.RowsAdded
        'Row Header
        dgvPreview.Rows(e.RowIndex).HeaderCell.Value = (e.RowIndex + 1).ToString
    End Sub

    ''' <summary>
    ''' Commits a combo choice as soon as it is picked, so the value is stored without leaving the
    ''' cell.
    ''' </summary>
    Private Sub dgvMapping_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgvMapping.CurrentCellDirtyStateChanged
        If TypeOf (dgvMapping.CurrentCell) Is DataGridViewComboBoxCell Then
            dgvMapping.CommitEdit(DataGridViewDataErrorContexts.Commit)
            dgvMapping.EndEdit()
        End If
    End Sub

    ''' <summary>
    ''' Enters edit mode on a single click so the combo drop-down opens at once.
    ''' </summary>
    Private Sub dgvMapping_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMapping.CellClick
        dgvMapping.BeginEdit(False)
    End Sub

    Private Sub dgvErrors_MouseEnter(sender As Object, e As EventArgs) Handles dgvErrors.MouseEnter
        dgvErrors.Focus()
    End Sub

    ''' <summary>
    ''' These grids clear any selection at once so they act as display-only views.
    ''' </summary>
    Private Sub dgvErrors_SelectionChanged(sender As Object, e As EventArgs) Handles dgvErrors.SelectionChanged
        dgvErrors.ClearSelection()
    End Sub

    Private Sub dgvPreview_SelectionChanged(sender As Object, e As EventArgs) Handles dgvPreview.SelectionChanged
        dgvPreview.ClearSelection()
        dgvPreview.CurrentCell = Nothing
    End Sub

    Private Sub dgvMapping_SelectionChanged(sender As Object, e As EventArgs) Handles dgvMapping.SelectionChanged
        dgvMapping.ClearSelection()
    End Sub

    ''' <summary>
    ''' Picks the icon from words in the status text: "Ready to import." gives green, "Errors
    ''' found!" red, "Reading datarow: 20" orange, "Preview cancelled." none. The null check skips
    ''' calls that arrive before Load has made the bullets.
    ''' </summary>
    Private Sub LabelInfo_TextChanged(sender As Object, e As EventArgs) Handles LabelInfo.TextChanged
        If bulletGreen Is Nothing Then Exit Sub
        If InStr(LabelInfo.Text, "Ready") > 0 Then
            LabelIcon.Image = bulletGreen.Image
        ElseIf InStr(LabelInfo.Text, "Error") > 0 Then
            LabelIcon.Image = bulletRed.Image
        ElseIf InStr(LabelInfo.Text, "Reading") > 0 Then
            LabelIcon.Image = bulletOrange.Image
        Else
            LabelIcon.Image = Nothing
        End If
    End Sub

    Private Sub TabControl1_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles TabControl1.Selecting
        If UILock Then
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Each of these settings changes how the file is read, so Import stays disabled until Open or
    ''' Refresh runs PrepareMapping again.
    ''' </summary>
    Private Sub tbFilePath_TextChanged(sender As Object, e As EventArgs) Handles tbFilePath.TextChanged
        SourceFileInitialized = False
    End Sub

    Private Sub tbSepChar_TextChanged(sender As Object, e As EventArgs) Handles tbSepChar.TextChanged
        SourceFileInitialized = False
    End Sub

    Private Sub ComboBoxDateTimeFormat_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxDateTimeFormat.SelectedIndexChanged
        SourceFileInitialized = False
    End Sub

    ''' <summary>
    ''' Only enabled while UILock is set.
    ''' </summary>
    Private Sub btnStop_Click(sender As Object, e As EventArgs) Handles btnStop.Click
        PreviewCancelReq = True
    End Sub

End Class
