Imports System.Data.SqlServerCe
Imports System.Data
Imports System.Windows.Forms

''' <summary>
''' Wraps one DataTable and a BindingSource bound to it. Each database call opens its own
''' connection from ConnStr and closes it before returning, so no connection stays open between
''' calls.
''' </summary>
Public Class SqlCeDataHelper
    ''' <summary>
    ''' Format this with the database file path and then the password. The path is quoted, so it
    ''' may contain spaces.
    ''' </summary>
    Public Const ConnStrTemplate As String = "Data Source='{0}'; Password={1}; Persist Security Info = False;"
    ''' <summary>
    ''' When True, a failure only returns False instead of showing the exception text in a
    ''' message box.
    ''' </summary>
    Public SilentMode As Boolean
    Public ConnStr As String
    Public DataTable As New DataTable
    Public Binding As New BindingSource
    Private b_TableName As String = ""

    Public Property TableName As String
        Get
            Return b_TableName
        End Get
        Set(ByVal value As String)
            ' only do something if the TableName property changes to a new value
            If b_TableName = value Then Exit Property

            b_TableName = value

            ' set DataTable properties
            DataTable.PrimaryKey = Nothing
            DataTable.Rows.Clear()
            DataTable.Columns.Clear()
            DataTable.TableName = value
        End Set
    End Property

    Public Sub Initialize(ByVal connStr As String, ByVal dtName As String, ByVal silent As Boolean)
        ' ConnStr is stored only when a licence key has already been accepted. SetLicence must
        ' run before Initialize, or later calls fail on Open even after the licence is set.
        If SqlCeHelperInfo.LicOK Then
            Me.ConnStr = connStr
        End If
        Me.SilentMode = silent

        ' set the name of the DataTable
        Me.TableName = dtName

        ' set the DataSource of the BindingSource to be the DataTable
        Binding.DataSource = DataTable
    End Sub

    ''' <summary>
    ''' Loads column types, constraints and the primary key without rows. Fill alone adds
    ''' columns but no key, and the key is what lets a refill overwrite matching rows instead of
    ''' appending them.
    ''' </summary>
    Public Function LoadDataTableSchema() As Boolean
        Return ExecuteSchemaSql(String.Format("SELECT * FROM [{0}]", DataTable.TableName))
    End Function

    Public Function ExecuteSchemaSql(ByVal strSql As String) As Boolean
        ' Every data method returns False without touching the database until SetLicence has
        ' accepted a key.
        If Not SqlCeHelperInfo.LicOK Then Return False
        ' creates all SQL objects so that the database connection can be closed in the FINALLY section
        Dim objConnection As New SqlCeConnection
        Dim objCommand As New SqlCeCommand
        Dim objDataAdapter As New SqlCeDataAdapter
        Try
            ' open config database connection
            With objConnection
                .ConnectionString = ConnStr
                .Open()
            End With

            ' query the config database
            With objCommand
                .Connection = objConnection
                .CommandText = strSql
            End With
            With objDataAdapter
                .SelectCommand = objCommand
                .FillSchema(DataTable, SchemaType.Source)
            End With

            Return True
        Catch ex As Exception
            ' any errors are displayed here
            If Not Me.SilentMode Then
                MsgBox(ex.ToString)
            End If
            Return False
        Finally
            ' free all OLEDB/ADO.NET resources and allow application to terminate
            If objConnection IsNot Nothing Then objConnection.Close()
            objDataAdapter = Nothing
            objCommand = Nothing
            objConnection = Nothing
        End Try
    End Function

    Public Function FillDataTable() As Boolean
        Return ExecuteSelectSql(String.Format("SELECT * FROM [{0}]", DataTable.TableName), ClearBeforeFill:=True)
    End Function

    Public Function ExecuteSelectSql(ByVal sql As String, ByVal clearBeforeFill As Boolean) As Boolean
        If Not SqlCeHelperInfo.LicOK Then Return False
        ' Rows are cleared before the connection opens, so a failed query leaves the table
        ' empty rather than holding the old rows.
        If clearBeforeFill Then DataTable.Rows.Clear()
        ' creates all SQL objects so that the database connection can be closed in the FINALLY section
        Dim objConnection As New SqlCeConnection
        Dim objCommand As New SqlCeCommand
        Dim objDataAdapter As New SqlCeDataAdapter
        Try
            ' open config database connection
            With objConnection
                .ConnectionString = ConnStr
                .Open()
            End With

            ' query the config database
            With objCommand
                .Connection = objConnection
                .CommandText = sql
            End With
            With objDataAdapter
                .SelectCommand = objCommand
                ' With a primary key, an incoming row replaces the row with the same key and
                ' overwrites both its current and original values, so unsaved edits are lost.
                ' Without a key, incoming rows are appended.
                .FillLoadOption = LoadOption.OverwriteChanges
                .Fill(DataTable)
            End With

            Return True
        Catch ex As Exception
            ' any errors are displayed here
            If Not Me.SilentMode Then
                MsgBox(ex.ToString)
            End If
            Return False
        Finally
            ' free all OLEDB/ADO.NET resources and allow application to terminate
            If objConnection IsNot Nothing Then objConnection.Close()
            objDataAdapter = Nothing
            objCommand = Nothing
            objConnection = Nothing
        End Try
    End Function

    Public Function FillDataTableByParam(ByVal colName As String, ByVal paramValue As Object, ByVal clearbeforefill As Boolean) As Boolean
        Return FillDataTableByParams(String.Format("SELECT * FROM [{0}] WHERE [{1}] = @p1", DataTable.TableName, colName), New Object() {paramValue}, clearbeforefill)
    End Function

    Public Function FillDataTableByParams(ByVal sql As String, ByVal params As Object(), ByVal clearbeforefill As Boolean) As Boolean
        If Not SqlCeHelperInfo.LicOK Then Return False
        If clearbeforefill Then DataTable.Rows.Clear()
        ' creates all SQL objects so that the database connection can be closed in the FINALLY section
        Dim objConnection As New SqlCeConnection
        Dim objCommand As New SqlCeCommand
        Dim objDataAdapter As New SqlCeDataAdapter
        Try
            ' open config database connection
            With objConnection
                .ConnectionString = ConnStr
                .Open()
            End With

            ' query the config database
            With objCommand
                .Connection = objConnection
                .CommandText = sql
                ' Placeholders are matched by position: params(0) binds to @p1, params(1) to
                ' @p2, and so on. For example, two values need both @p1 and @p2 in the SQL. An
                ' empty array adds no parameters. A missing placeholder aborts the call before
                ' the query runs.
                Dim pc As Integer = params.Length
                For i = 1 To pc
                    Dim p As String = "@p" & i
                    If sql.Contains(p) Then
                        .Parameters.AddWithValue(p, params(i - 1))
                    Else
                        Throw New Exception("Query does not match supplied param values")
                    End If
                Next
            End With
            With objDataAdapter
                .SelectCommand = objCommand
                .FillLoadOption = LoadOption.OverwriteChanges
                .Fill(DataTable)
            End With

            Return True
        Catch ex As Exception
            ' any errors are displayed here
            If Not Me.SilentMode Then
                MsgBox(ex.ToString)
            End If
            Return False
        Finally
            ' free all OLEDB/ADO.NET resources and allow application to terminate
            If objConnection IsNot Nothing Then objConnection.Close()
            objDataAdapter = Nothing
            objCommand = Nothing
            objConnection = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sends the inserts, updates and deletes held in DataTable, according to each row's
    ''' RowState.
    ''' </summary>
    Public Function UpdateDataBase() As Boolean
        If Not SqlCeHelperInfo.LicOK Then Return False
        ' creates all SQL objects so that the database connection can be closed in the FINALLY section
        Dim objConnection As New SqlCeConnection
        Dim objCommand As New SqlCeCommand
        Dim objDataAdapter As New SqlCeDataAdapter
        Dim objCommandBuilder As New SqlCeCommandBuilder
        Try
            ' open config database connection
            With objConnection
                .ConnectionString = ConnStr
                .Open()
            End With

            ' query the config database
            With objCommand
                .Connection = objConnection
                ' The command builder derives the INSERT, UPDATE and DELETE statements from
                ' this SELECT. UPDATE and DELETE also need a primary key on the database
                ' table.
                .CommandText = String.Format("SELECT * FROM [{0}]", DataTable.TableName)
            End With
            objDataAdapter.SelectCommand = objCommand
            objCommandBuilder.DataAdapter = objDataAdapter
            ' On success the adapter accepts the changes, so calling this again sends nothing.
            objDataAdapter.Update(DataTable)

            Return True
        Catch ex As Exception
            ' any errors are displayed here
            If Not Me.SilentMode Then
                MsgBox(ex.ToString)
            End If
            Return False
        Finally
            ' free all OLEDB/ADO.NET resources and allow application to terminate
            If objConnection IsNot Nothing Then objConnection.Close()
            objCommandBuilder = Nothing
            objDataAdapter = Nothing
            objCommand = Nothing
            objConnection = Nothing
        End Try
    End Function

    Public Function GetTableNames() As Boolean
        ' After this call DataTable holds table names, not rows of TableName. Reload the
        ' schema before filling or saving that table again.
        DataTable.PrimaryKey = Nothing
        DataTable.Rows.Clear()
        DataTable.Columns.Clear()
        Dim res = ExecuteSelectSql("SELECT table_name FROM information_schema.tables WHERE TABLE_TYPE <> 'VIEW'", ClearBeforeFill:=True)
        If res AndAlso DataTable.Columns.Count > 0 Then
            ' Keying on the name column lets callers look a table up with Rows.Find.
            DataTable.PrimaryKey = New DataColumn() {DataTable.Columns(0)}
        End If
        Return res
    End Function

    Public Function GetColumnNames() As Boolean
        DataTable.PrimaryKey = Nothing
        DataTable.Rows.Clear()
        DataTable.Columns.Clear()
        ' DataTable.TableName is the lookup value, so TableName must name the table whose
        ' columns are wanted.
        Dim res = FillDataTableByParams( _
        "SELECT column_name FROM information_schema.columns WHERE table_name = @p1 ORDER BY ordinal_position", New Object() {DataTable.TableName}, True)
        If res AndAlso DataTable.Columns.Count > 0 Then
            DataTable.PrimaryKey = New DataColumn() {DataTable.Columns(0)}
        End If
        Return res
    End Function

    ''' <summary>
    ''' Returns extended column info of the currently selected table
    ''' </summary>
    Public Function GetColumnInfo() As Boolean
        DataTable.PrimaryKey = Nothing
        DataTable.Rows.Clear()
        DataTable.Columns.Clear()
        Dim res = FillDataTableByParams( _
                    "SELECT * FROM information_schema.columns WHERE table_name = @p1 ORDER BY ordinal_position",
                    New Object() {DataTable.TableName}, True)

        ' The key is set only when the result has a COLUMN_NAME column, whose values are
        ' unique within one table.
        If res AndAlso DataTable.Columns.Contains("COLUMN_NAME") Then
            DataTable.PrimaryKey = New DataColumn() {DataTable.Columns("COLUMN_NAME")}
        End If

        Return res
    End Function

End Class

''' <summary>
''' Holds the licence state, shared by both helper classes across the whole process.
''' </summary>
Public Class SqlCeHelperInfo
    Friend Shared LicOK As Boolean

#Region "Licence Code"
    Private Const UC1 As String = "9826"
    Private Const UC2 As String = "736"
    ''' <summary>
    ''' A non-numeric key is ignored. LicOK never goes back to False once set, so one accepted
    ''' key unlocks every helper for the rest of the process.
    ''' </summary>
    Public Shared Sub SetLicence(ByVal LicKey As String)
        If IsNumeric(LicKey) Then
            If CInt(LicKey) / 2 = CInt(UC1 & UC2) Then
                LicOK = True
            End If
        End If
    End Sub
#End Region

End Class
