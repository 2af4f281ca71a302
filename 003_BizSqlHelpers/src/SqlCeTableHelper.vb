' Keeps one DataTable tied to a single SQL Server Compact table. Callers build it with a
' connection string and table name, then load the schema, fill rows (optionally filtered by
' parameters and sorted), and write edits back with Update. Each database method opens its own
' SqlCeConnection, runs one command through a SqlCeDataAdapter, and closes and disposes everything
' in Finally, so no connection stays open between calls. Every operation works on the shared
' DataTable field, and its TableName is pasted into the generated SELECT statements. The catalog
' queries reuse that same table and wipe its columns and key. Failures return False and show the
' exception text unless SilentMode is set.
Imports System.Collections
Imports System.Data.SqlServerCe
Imports System.Data
Imports System.Windows.Forms

Public Class SqlCeTableHelper
    Implements System.IDisposable
    ''' <summary>
    ''' Makes Dispose idempotent: once set, later Dispose calls return without touching anything.
    ''' </summary>
    Private disposed As Boolean = False

    Public Const ConnStrTemplate As String = "Data Source='{0}'; Password={1}; Persist Security Info = False;"

    ''' <summary>
    ''' When True, errors reach the caller only as a False return value and no message box appears.
    ''' </summary>
    Public SilentMode As Boolean
    Public ConnStr As String
    ''' <summary>
    ''' Target of every schema, fill and update call; its TableName goes between brackets into each
    ''' generated SELECT.
    ''' </summary>
    Public DataTable As DataTable
    ''' <summary>
    ''' Stays Nothing when the first constructor gets useBinding False, which is why Dispose checks
    ''' it before use.
    ''' </summary>
    Public Binding As BindingSource

#Region "Constructors"
    ''' <summary>
    ''' Always creates its own DataTable, but creates a BindingSource only when useBinding is True.
    ''' </summary>
    Sub New(ByVal connStr As String, ByVal sqlTableName As String, ByVal useBinding As Boolean, ByVal silent As Boolean)
        Me.ConnStr = connStr
        DataTable = New DataTable
        DataTable.TableName = sqlTableName
        If useBinding Then
            Binding = New BindingSource()
            Binding.DataSource = DataTable
        End If
        Me.SilentMode = silent
    End Sub

    ''' <summary>
    ''' Reuses the caller's DataTable and BindingSource when they are given and creates new ones
    ''' only for Nothing; the supplied table is renamed to sqlTableName and the supplied binding
    ''' source is repointed at it.
    ''' </summary>
    Sub New(ByVal connStr As String, ByVal sqlTableName As String, ByVal dt As DataTable, ByVal binding As BindingSource, ByVal silent As Boolean)
        Me.ConnStr = connStr
        If dt Is Nothing Then
            DataTable = New DataTable
        Else
            DataTable = dt
        End If
        DataTable.TableName = sqlTableName
        If binding Is Nothing Then
            Me.Binding = New BindingSource()
        Else
            Me.Binding = binding
        End If
        Me.Binding.DataSource = DataTable
        Me.SilentMode = silent
    End Sub
#End Region

    ''' <summary>
    ''' Set Primary Key
    ''' This helps Update() command use existing data
    ''' </summary>
    Public Function SetPrimaryKey(ByVal keys As String(), Optional ByVal loadSchemaYN As Boolean = True) As Boolean
        ' Loading the schema first gives the DataTable the columns that the name lookups below
        ' need; with loadSchemaYN False, the caller must already have loaded them.
        If loadSchemaYN Then LoadDataTableSchema()

        Dim pkcol As New ArrayList
        ' Keys are matched by column name, and their order in keys becomes the order of the
        ' primary key's columns.
        For Each k In keys
            pkcol.Add(DataTable.Columns(k))
        Next
        Dim dc As New DataColumn()
        ' ToArray with the DataColumn type produces a typed array, which the DirectCast below
        ' requires; a plain Object array would fail the cast.
        Dim t As Type = dc.GetType
        ' Set Primary Key for table based on column Name match
        DataTable.PrimaryKey = DirectCast(pkcol.ToArray(t), DataColumn())
        t = Nothing
        dc.Dispose()
        dc = Nothing
        ' Reports True whenever it gets this far, even if LoadDataTableSchema returned False.
        Return True
    End Function

    Public Function LoadDataTableSchema() As Boolean
        Return ExecuteSchemaSql(String.Format("SELECT * FROM [{0}]", DataTable.TableName))
    End Function

    Public Function ExecuteSchemaSql(ByVal strSql As String) As Boolean
        ' If SqlCeHelperInfo.LicOK is not set, no connection is made and the call reports False.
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
                ' FillSchema with SchemaType.Source adds the query's columns and the source's key
                ' constraints without loading any rows.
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
            objDataAdapter.Dispose()
            objDataAdapter = Nothing
            objCommand.Dispose()
            objCommand = Nothing
            objConnection.Dispose()
            objConnection = Nothing
        End Try
    End Function

    Public Function Fill() As Boolean
        ' Passing True clears the rows first, so the table mirrors the database instead of piling
        ' up repeated copies.
        Return ExecuteSelectSql(String.Format("SELECT * FROM [{0}]", DataTable.TableName), True)
    End Function

    Public Function FillAndOrder(ByVal sortedColumnName As String, ByVal descendingYN As Boolean) As Boolean
        Dim sort As String
        ' For example, FillAndOrder("Name", True) produces SELECT * FROM [table] ORDER BY [Name]
        ' DESC.
        If descendingYN Then
            sort = "DESC"
        Else
            sort = "ASC"
        End If
        Return ExecuteSelectSql(String.Format("SELECT * FROM [{0}] ORDER BY [{1}] {2}", DataTable.TableName, sortedColumnName, sort), True)
    End Function

    Public Function ExecuteSelectSql(ByVal sql As String, ByVal clearBeforeFill As Boolean) As Boolean
        If Not SqlCeHelperInfo.LicOK Then Return False
        ' Rows are cleared before the connection opens, so a failed query still leaves the table
        ' empty.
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
                ' OverwriteChanges replaces a row that matches an existing primary key in both its
                ' current and original versions, which discards pending local edits on that row;
                ' rows without a key match are appended.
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
            objDataAdapter.Dispose()
            objDataAdapter = Nothing
            objCommand.Dispose()
            objCommand = Nothing
            objConnection.Dispose()
            objConnection = Nothing
        End Try
    End Function

    Public Function FillByParam(ByVal colName As String, ByVal paramValue As Object, ByVal clearbeforefill As Boolean) As Boolean
        ' The column name is placed inline between brackets; only the value travels as parameter
        ' @p1.
        Return FillByParams(String.Format("SELECT * FROM [{0}] WHERE [{1}] = @p1", DataTable.TableName, colName), New Object() {paramValue}, clearbeforefill)
    End Function

    Public Function FillByParamAndOrder(ByVal colName As String, ByVal paramValue As Object, ByVal sortedColumnName As String, ByVal descendingYN As Boolean, ByVal clearbeforefill As Boolean) As Boolean
        Dim sort As String
        If descendingYN Then
            sort = "DESC"
        Else
            sort = "ASC"
        End If
        ' The filter value is bound as @p1, while the sort column and direction are inlined like
        ' the table name.
        Return FillByParams(String.Format("SELECT * FROM [{0}] WHERE [{1}] = @p1  ORDER BY [{2}] {3}", DataTable.TableName, colName, sortedColumnName, sort), New Object() {paramValue}, clearbeforefill)
    End Function

    Public Function FillBy2ParamsAndOrder(ByVal col1Name As String, ByVal param1Value As Object, ByVal col2Name As String, ByVal param2Value As Object, ByVal sortedColumnName As String, ByVal descendingYN As Boolean, ByVal clearbeforefill As Boolean) As Boolean
        Dim sort As String
        If descendingYN Then
            sort = "DESC"
        Else
            sort = "ASC"
        End If
        ' The two values bind to @p1 and @p2 in the order they appear in the array.
        Return FillByParams(String.Format("SELECT * FROM [{0}] WHERE (([{1}] = @p1) AND ([{2}] = @p2))  ORDER BY [{3}] {4}", DataTable.TableName, col1Name, col2Name, sortedColumnName, sort), New Object() {param1Value, param2Value}, clearbeforefill)
    End Function

    Public Function FillByParams(ByVal sql As String, ByVal params As Object(), ByVal clearbeforefill As Boolean) As Boolean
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
                ' Parameters are bound by position: params(0) goes to @p1, params(1) to @p2, and
                ' so on. An empty array binds nothing, and a Nothing array throws here and ends in
                ' the Catch with False.
                Dim pc As Integer = params.Length
                For i = 1 To pc
                    Dim p As String = "@p" & i
                    ' This is a substring test, so for two values the sql must contain both @p1
                    ' and @p2; if @p2 is absent, the thrown exception is caught and the method
                    ' returns False. "@p1" also matches inside "@p12".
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
            objDataAdapter.Dispose()
            objDataAdapter = Nothing
            objCommand.Dispose()
            objCommand = Nothing
            objConnection.Dispose()
            objConnection = Nothing
        End Try
    End Function

    Public Function Update() As Boolean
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
                .CommandText = String.Format("SELECT * FROM [{0}]", DataTable.TableName)
            End With
            objDataAdapter.SelectCommand = objCommand
            ' Attaching the command builder lets the adapter derive INSERT, UPDATE and DELETE
            ' commands from the SELECT; the UPDATE and DELETE commands need the source table to
            ' have a primary key or unique column.
            objCommandBuilder.DataAdapter = objDataAdapter
            ' Sends every Added, Modified and Deleted row of DataTable and accepts those changes
            ' locally when they succeed.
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
            objCommandBuilder.Dispose()
            objCommandBuilder = Nothing
            objDataAdapter.Dispose()
            objDataAdapter = Nothing
            objCommand.Dispose()
            objCommand = Nothing
            objConnection.Dispose()
            objConnection = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Repurposes the shared DataTable: its key, rows and columns are dropped so the catalog
    ''' result's columns take their place. The table's own schema must be reloaded before it is used
    ''' for its table again.
    ''' </summary>
    Public Function GetTableNames() As Boolean
        DataTable.PrimaryKey = Nothing
        DataTable.Rows.Clear()
        DataTable.Columns.Clear()
        ' The filter on TABLE_TYPE leaves out views so that only base tables are listed.
        Dim res = ExecuteSelectSql("SELECT table_name FROM information_schema.tables WHERE TABLE_TYPE <> 'VIEW'", True)
        If res AndAlso DataTable.Columns.Count > 0 Then
            ' Keying on the single result column lets callers look up a table name with Rows.Find.
            DataTable.PrimaryKey = New DataColumn() {DataTable.Columns(0)}
        End If
        Return res
    End Function

    Public Function GetColumnNames(ByVal sourceSqlTableName As String) As Boolean
        DataTable.PrimaryKey = Nothing
        DataTable.Rows.Clear()
        DataTable.Columns.Clear()
        ' Unlike the bracketed names elsewhere, the table name here is passed as a parameter
        ' value.
        Dim res = FillByParams("SELECT column_name FROM information_schema.columns WHERE table_name = @p1 ORDER BY ordinal_position", New Object() {sourceSqlTableName}, True)
        If res AndAlso DataTable.Columns.Count > 0 Then
            DataTable.PrimaryKey = New DataColumn() {DataTable.Columns(0)}
        End If
        Return res
    End Function

    ''' <summary>
    ''' Returns extended column info of the currently selected table
    ''' </summary>
    Public Function GetColumnInfo(ByVal sourceSqlTableName As String) As Boolean
        DataTable.PrimaryKey = Nothing
        DataTable.Rows.Clear()
        DataTable.Columns.Clear()
        Dim res = FillByParams(
        "SELECT * FROM information_schema.columns WHERE table_name = @p1 ORDER BY ordinal_position",
        New Object() {sourceSqlTableName}, True)

        ' The key is set only if the result actually has a COLUMN_NAME column, which makes
        ' Rows.Find by column name possible.
        If res AndAlso DataTable.Columns.Contains("COLUMN_NAME") Then
            DataTable.PrimaryKey = New DataColumn() {DataTable.Columns("COLUMN_NAME")}
        End If

        Return res
    End Function

    '-----------------------------------------------IDisposable-------------------------------------------
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Repeated calls return at once, so disposing twice is harmless.
        If Me.disposed Then Return

        If disposing Then
            ' Release managed resources
            If Me.Binding IsNot Nothing Then
                ' Clearing DataSource first releases the BindingSource's hold on the table before
                ' either object is disposed.
                Me.Binding.DataSource = Nothing
                Me.Binding.Dispose()
                Me.Binding = Nothing
            End If
            ' The table is disposed even when it came from the caller through the second
            ' constructor, so the caller should not use it after this.
            DataTable.Dispose()
            If Me.DataTable IsNot Nothing Then
                Me.DataTable = Nothing
            End If
        End If

        ' Set last, so the guard above blocks only calls made after a complete pass.
        Me.disposed = True
    End Sub       'Dispose
End Class
