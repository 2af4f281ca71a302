' Stand-in for SQL Server Compact (System.Data.SqlServerCe), which can't be had here: it hands the
' work on to SQLite through Mono.Data.Sqlite. Mono.Data.Sqlite's classes are sealed, so these derive
' from the System.Data.Common base classes and wrap them. Only the members QBase calls are here.

''' <summary>
''' A connection to one database file. Of the SQL CE connection string only the Data Source is
''' used: SQLite has no use for the rest, and a Password would make Mono.Data.Sqlite call
''' sqlite3_key, which Debian's SQLite lacks.
''' </summary>
Public NotInheritable Class SqlCeConnection
    Inherits DbConnection

    Friend ReadOnly Inner As New SqliteConnection
    Private connStr As String = ""

    Public Overrides Property ConnectionString As String
        Get
            Return connStr
        End Get
        Set(ByVal value As String)
            connStr = If(value, "")
            ' Opening a missing file is an error, as in SQL CE (SqlCeEngine makes new files). GUIDs
            ' are kept as text, so GUID literals in the SQL match them.
            Dim b As New DbConnectionStringBuilder
            b("Data Source") = Database
            b("FailIfMissing") = True
            b("BinaryGUID") = False
            Inner.ConnectionString = b.ConnectionString
        End Set
    End Property

    ''' <summary>
    ''' The database file's path.
    ''' </summary>
    Public Overrides ReadOnly Property Database As String
        Get
            Return FilePath(connStr)
        End Get
    End Property

    Public Overrides ReadOnly Property DataSource As String
        Get
            Return Database
        End Get
    End Property

    Public Overrides ReadOnly Property ServerVersion As String
        Get
            Return SqliteConnection.SQLiteVersion
        End Get
    End Property

    Public Overrides ReadOnly Property State As ConnectionState
        Get
            Return Inner.State
        End Get
    End Property

    Public Overrides Sub Open()
        Inner.Open()
    End Sub

    Public Overrides Sub Close()
        Inner.Close()
    End Sub

    Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
        Throw New NotSupportedException()
    End Sub

    Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
        Throw New NotSupportedException()
    End Function

    Protected Overrides Function CreateDbCommand() As DbCommand
        Return New SqlCeCommand With {.Connection = Me}
    End Function

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then Inner.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' The Data Source of a connection string, as in "Data Source='path'; Password=…;" or
    ''' "Data Source = path": unquoted, |DataDirectory| expanded, backslashes turned into the
    ''' platform's separator. "" when there is none.
    ''' </summary>
    Friend Shared Function FilePath(ByVal connectionString As String) As String
        Dim m As Match = Regex.Match(connectionString, "Data\s*Source\s*=\s*(?:'([^']*)'|""([^""]*)""|([^;]*))", RegexOptions.IgnoreCase)
        Dim path As String = (m.Groups(1).Value & m.Groups(2).Value & m.Groups(3).Value).Trim
        If path.StartsWith("|DataDirectory|", StringComparison.OrdinalIgnoreCase) Then
            Dim dir As String = TryCast(AppDomain.CurrentDomain.GetData("DataDirectory"), String)
            If String.IsNullOrEmpty(dir) Then dir = AppDomain.CurrentDomain.BaseDirectory
            path = dir.TrimEnd("\"c, "/"c) & "\" & path.Substring("|DataDirectory|".Length).TrimStart("\"c, "/"c)
        End If
        Return path.Replace("\"c, IO.Path.DirectorySeparatorChar)
    End Function
End Class

''' <summary>
''' Creates database files.
''' </summary>
Public NotInheritable Class SqlCeEngine
    Implements IDisposable

    Private ReadOnly path As String

    Public Sub New(ByVal connectionString As String)
        path = SqlCeConnection.FilePath(connectionString)
    End Sub

    ''' <summary>
    ''' Makes an empty database file. A file that exists already is refused, as in SQL CE.
    ''' </summary>
    Public Sub CreateDatabase()
        If IO.File.Exists(path) Then Throw New IO.IOException("The database file already exists: " & path)
        SqliteConnection.CreateFile(path)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

''' <summary>
''' A statement in SQL CE's dialect. Each execution hands a translated copy, with the parameters'
''' values, to a SQLite command (see SqlCeDialect).
''' </summary>
Public NotInheritable Class SqlCeCommand
    Inherits DbCommand

    Private conn As SqlCeConnection
    Private ReadOnly params As New SqlCeParameterCollection

    Public Overrides Property CommandText As String = ""
    Public Overrides Property CommandTimeout As Integer = 30
    Public Overrides Property CommandType As CommandType = CommandType.Text
    Public Overrides Property DesignTimeVisible As Boolean
    Public Overrides Property UpdatedRowSource As UpdateRowSource = UpdateRowSource.None
    Protected Overrides Property DbTransaction As DbTransaction

    Protected Overrides Property DbConnection As DbConnection
        Get
            Return conn
        End Get
        Set(ByVal value As DbConnection)
            conn = DirectCast(value, SqlCeConnection)
        End Set
    End Property

    Public Shadows ReadOnly Property Parameters As SqlCeParameterCollection
        Get
            Return params
        End Get
    End Property

    Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
        Get
            Return params
        End Get
    End Property

    Protected Overrides Function CreateDbParameter() As DbParameter
        Return New SqlCeParameter
    End Function

    Public Overrides Sub Cancel()
    End Sub

    Public Overrides Sub Prepare()
    End Sub

    Public Overrides Function ExecuteNonQuery() As Integer
        If SqlCeDialect.TryRebuild(conn.Inner, CommandText) Then Return 0
        Using c As SqliteCommand = ToSqlite()
            Return c.ExecuteNonQuery()
        End Using
    End Function

    Public Overrides Function ExecuteScalar() As Object
        Using c As SqliteCommand = ToSqlite()
            Return c.ExecuteScalar()
        End Using
    End Function

    Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
        ' The SQLite command lives as long as its reader; closing the connection releases both.
        Return ToSqlite().ExecuteReader(behavior)
    End Function

    Private Function ToSqlite() As SqliteCommand
        Dim c As New SqliteCommand(SqlCeDialect.Translate(CommandText), conn.Inner)
        For Each p As SqlCeParameter In params
            c.Parameters.Add(New SqliteParameter(p.ParameterName, p.Value))
        Next
        Return c
    End Function
End Class

''' <summary>
''' A named value for a command, such as @p1. SQLite takes its type from the value itself.
''' </summary>
Public NotInheritable Class SqlCeParameter
    Inherits DbParameter

    Public Overrides Property DbType As DbType = DbType.Object
    Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
    Public Overrides Property IsNullable As Boolean
    Public Overrides Property ParameterName As String = ""
    Public Overrides Property Size As Integer
    Public Overrides Property SourceColumn As String = ""
    Public Overrides Property SourceColumnNullMapping As Boolean
    Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
    Public Overrides Property Value As Object

    Public Overrides Sub ResetDbType()
        DbType = DbType.Object
    End Sub
End Class

Public NotInheritable Class SqlCeParameterCollection
    Inherits DbParameterCollection

    Private ReadOnly items As New List(Of SqlCeParameter)

    Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As SqlCeParameter
        Dim p As New SqlCeParameter With {.ParameterName = parameterName, .Value = value}
        items.Add(p)
        Return p
    End Function

    Public Overrides ReadOnly Property Count As Integer
        Get
            Return items.Count
        End Get
    End Property

    Public Overrides ReadOnly Property SyncRoot As Object
        Get
            Return CType(items, ICollection).SyncRoot
        End Get
    End Property

    Public Overrides Function Add(ByVal value As Object) As Integer
        items.Add(DirectCast(value, SqlCeParameter))
        Return items.Count - 1
    End Function

    Public Overrides Sub AddRange(ByVal values As Array)
        For Each value As Object In values
            Add(value)
        Next
    End Sub

    Public Overrides Sub Clear()
        items.Clear()
    End Sub

    Public Overrides Function Contains(ByVal value As Object) As Boolean
        Return items.Contains(TryCast(value, SqlCeParameter))
    End Function

    Public Overrides Function Contains(ByVal value As String) As Boolean
        Return IndexOf(value) >= 0
    End Function

    Public Overrides Sub CopyTo(ByVal array As Array, ByVal index As Integer)
        CType(items, ICollection).CopyTo(array, index)
    End Sub

    Public Overrides Function GetEnumerator() As IEnumerator
        Return items.GetEnumerator()
    End Function

    Protected Overrides Function GetParameter(ByVal index As Integer) As DbParameter
        Return items(index)
    End Function

    Protected Overrides Function GetParameter(ByVal parameterName As String) As DbParameter
        Return items(IndexOf(parameterName))
    End Function

    Public Overrides Function IndexOf(ByVal value As Object) As Integer
        Return items.IndexOf(TryCast(value, SqlCeParameter))
    End Function

    Public Overrides Function IndexOf(ByVal parameterName As String) As Integer
        Return items.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Overrides Sub Insert(ByVal index As Integer, ByVal value As Object)
        items.Insert(index, DirectCast(value, SqlCeParameter))
    End Sub

    Public Overrides Sub Remove(ByVal value As Object)
        items.Remove(DirectCast(value, SqlCeParameter))
    End Sub

    Public Overrides Sub RemoveAt(ByVal index As Integer)
        items.RemoveAt(index)
    End Sub

    Public Overrides Sub RemoveAt(ByVal parameterName As String)
        items.RemoveAt(IndexOf(parameterName))
    End Sub

    Protected Overrides Sub SetParameter(ByVal index As Integer, ByVal value As DbParameter)
        items(index) = DirectCast(value, SqlCeParameter)
    End Sub

    Protected Overrides Sub SetParameter(ByVal parameterName As String, ByVal value As DbParameter)
        items(IndexOf(parameterName)) = DirectCast(value, SqlCeParameter)
    End Sub
End Class

''' <summary>
''' Fills DataTables from a SqlCeCommand and sends their changes back. FillSchema brings the
''' primary key from SQLite's reader.
''' </summary>
Public NotInheritable Class SqlCeDataAdapter
    Inherits DbDataAdapter

    ''' <summary>
    ''' Raised before each row is sent; SqlCeCommandBuilder supplies the row's command here.
    ''' </summary>
    Public Event RowUpdating As EventHandler(Of RowUpdatingEventArgs)

    Protected Overrides Sub OnRowUpdating(ByVal value As RowUpdatingEventArgs)
        RaiseEvent RowUpdating(Me, value)
    End Sub
End Class

''' <summary>
''' Makes the insert, update and delete commands of the adapter it is given, from the adapter's
''' SELECT and the table's primary key. Names are bracketed, since QBase's column names are GUIDs.
''' </summary>
Public NotInheritable Class SqlCeCommandBuilder
    Inherits DbCommandBuilder

    Public Sub New()
        QuotePrefix = "["
        QuoteSuffix = "]"
    End Sub

    Protected Overrides Sub ApplyParameterInfo(ByVal parameter As DbParameter, ByVal row As DataRow, ByVal statementType As StatementType, ByVal whereClause As Boolean)
    End Sub

    Protected Overrides Function GetParameterName(ByVal parameterOrdinal As Integer) As String
        Return "@p" & parameterOrdinal
    End Function

    Protected Overrides Function GetParameterName(ByVal parameterName As String) As String
        Return "@" & parameterName
    End Function

    Protected Overrides Function GetParameterPlaceholder(ByVal parameterOrdinal As Integer) As String
        Return "@p" & parameterOrdinal
    End Function

    ' Called with the old adapter (to let go of it) and then with the new one.
    Protected Overrides Sub SetRowUpdatingHandler(ByVal adapter As DbDataAdapter)
        Dim ceAdapter As SqlCeDataAdapter = DirectCast(adapter, SqlCeDataAdapter)
        If adapter Is DataAdapter Then
            RemoveHandler ceAdapter.RowUpdating, AddressOf OnRowUpdating
        Else
            AddHandler ceAdapter.RowUpdating, AddressOf OnRowUpdating
        End If
    End Sub

    Private Sub OnRowUpdating(ByVal sender As Object, ByVal e As RowUpdatingEventArgs)
        RowUpdatingHandler(e)
    End Sub
End Class
