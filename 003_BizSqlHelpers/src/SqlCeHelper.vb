''' <summary>
''' Creates a database file and changes its schema: tables, columns, scripts and row deletions. Each
''' call opens its own connection from ConnStr and closes it before returning.
''' </summary>
Public Class SqlCeHelper
    ''' <summary>
    ''' Format this with the database file path and then the password. The path is quoted, so it
    ''' may contain spaces.
    ''' </summary>
    Public Const ConnStrTemplate As String = "Data Source='{0}'; Password={1}; Persist Security Info = False;"
    ''' <summary>
    ''' The key column CreateTable gives a list's data table.
    ''' </summary>
    Public Const RowGuidColName As String = "RowGuid"

    ''' <summary>
    ''' Passed to SqlCeUpdateHelper as the script version: only a file whose DbInfo row DbVer is
    ''' lower gets its schema compared with the script's and changed. The creation script writes
    ''' DbVer 1, so a file it has just created is current.
    ''' </summary>
    Public Enum DbInitOptions
        ReplaceOnVersionChange = 1
    End Enum

    ''' <summary>
    ''' When True, a failure only returns False instead of showing the exception text in a
    ''' message box.
    ''' </summary>
    Public SilentMode As Boolean
    Public ConnStr As String

    Public Sub New(ByVal connStr As String, ByVal silent As Boolean)
        Me.ConnStr = connStr
        Me.SilentMode = silent
    End Sub

    ''' <summary>
    ''' Creates an empty database file at path. A file already there is replaced, since the save
    ''' dialog has already confirmed that.
    ''' </summary>
    Public Function CreateDatabase(ByVal path As String, ByVal password As String) As Boolean
        ' Every method returns False without touching the database until SetLicence has accepted
        ' a key.
        If Not SqlCeHelperInfo.LicOK Then Return False
        Try
            If IO.File.Exists(path) Then IO.File.Delete(path)
            Using engine As New SqlServerCe.SqlCeEngine(String.Format(ConnStrTemplate, path, password))
                engine.CreateDatabase()
            End Using
            Return True
        Catch ex As Exception
            ' any errors are displayed here
            If Not Me.SilentMode Then
                MsgBox(ex.ToString)
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs a creation script. SQL CE runs one statement per command, so the script is split at
    ''' each line holding only GO and at each semicolon outside quotes; lines starting with -- are
    ''' comments. Stops at the first failing statement.
    ''' </summary>
    Public Function CreateDatabaseObjects(ByVal script As String) As Boolean
        Dim statements As New List(Of String)
        Dim sb As New Text.StringBuilder
        Dim inQuote As Boolean
        For Each line As String In script.Split(New String() {vbCrLf, vbLf, vbCr}, StringSplitOptions.None)
            If Not inQuote AndAlso line.Trim.Equals("GO", StringComparison.OrdinalIgnoreCase) Then
                statements.Add(sb.ToString)
                sb.Clear()
                Continue For
            End If
            If Not inQuote AndAlso line.TrimStart.StartsWith("--") Then Continue For
            For Each ch As Char In line
                If ch = "'"c Then inQuote = Not inQuote
                If ch = ";"c AndAlso Not inQuote Then
                    statements.Add(sb.ToString)
                    sb.Clear()
                Else
                    sb.Append(ch)
                End If
            Next
            sb.AppendLine()
        Next
        statements.Add(sb.ToString)
        Return ExecuteStatements(statements.Where(Function(s) s.Trim.Length > 0), New Object() {})
    End Function

    ''' <summary>
    ''' With rowGuidKey the table gets RowGuid as its primary key, as a list's data table needs.
    ''' Without it RowGuid is a plain nullable column, only there because a table needs one; the
    ''' caller adds the columns it wants (SqlCeUpdateHelper then deletes RowGuid when the script's
    ''' table lacks it).
    ''' </summary>
    Public Function CreateTable(ByVal tableName As String, ByVal rowGuidKey As Boolean) As Boolean
        Dim keyDef As String
        If rowGuidKey Then
            keyDef = "NOT NULL PRIMARY KEY"
        Else
            keyDef = "NULL"
        End If
        Return ExecuteNonQuerySql(String.Format("CREATE TABLE [{0}] ([{1}] uniqueidentifier {2})", tableName, RowGuidColName, keyDef))
    End Function

    Public Function DropTable(ByVal tableName As String) As Boolean
        Return ExecuteNonQuerySql(String.Format("DROP TABLE [{0}]", tableName))
    End Function

    ''' <summary>
    ''' Adds a nullable column. A length or scale below 1 means none was given: nvarchar then gets
    ''' SQL CE's longest, 4000, and numeric its default precision of 18 (scale 0). Types not listed
    ''' use their SqlDbType name.
    ''' </summary>
    Public Function AddColumn(ByVal tableName As String, ByVal columnName As String, ByVal type As SqlDbType, ByVal length As Integer, ByVal scale As Integer) As Boolean
        Dim typeName As String
        Select Case type
            Case SqlDbType.NVarChar
                If length < 1 Then length = 4000
                typeName = String.Format("nvarchar({0})", length)
            Case SqlDbType.Decimal
                If length < 1 Then length = 18
                If scale < 0 Then scale = 0
                typeName = String.Format("numeric({0},{1})", length, scale)
            Case Else
                typeName = type.ToString.ToLower
        End Select
        Return ExecuteNonQuerySql(String.Format("ALTER TABLE [{0}] ADD [{1}] {2} NULL", tableName, columnName, typeName))
    End Function

    ''' <summary>
    ''' Deletes the column together with its data.
    ''' </summary>
    Public Function DeleteColumn(ByVal tableName As String, ByVal columnName As String) As Boolean
        Return ExecuteNonQuerySql(String.Format("ALTER TABLE [{0}] DROP COLUMN [{1}]", tableName, columnName))
    End Function

    ''' <summary>
    ''' Deletes every row whose column equals value.
    ''' </summary>
    Public Function DeleteDataRows(ByVal tableName As String, ByVal columnName As String, ByVal value As Object) As Boolean
        Return ExecuteStatements(New String() {String.Format("DELETE FROM [{0}] WHERE [{1}] = @p1", tableName, columnName)}, New Object() {value})
    End Function

    Public Function ExecuteNonQuerySql(ByVal sql As String) As Boolean
        Return ExecuteStatements(New String() {sql}, New Object() {})
    End Function

    ''' <summary>
    ''' Runs the statements in turn on one connection. params(0) binds to @p1, params(1) to @p2,
    ''' and so on.
    ''' </summary>
    Private Function ExecuteStatements(ByVal statements As IEnumerable(Of String), ByVal params As Object()) As Boolean
        If Not SqlCeHelperInfo.LicOK Then Return False
        ' creates all SQL objects so that the database connection can be closed in the FINALLY section
        Dim objConnection As New SqlServerCe.SqlCeConnection
        Dim objCommand As New SqlServerCe.SqlCeCommand
        Try
            ' open database connection
            With objConnection
                .ConnectionString = ConnStr
                .Open()
            End With

            With objCommand
                .Connection = objConnection
                For i = 1 To params.Length
                    .Parameters.AddWithValue("@p" & i, params(i - 1))
                Next
                For Each sql As String In statements
                    .CommandText = sql
                    .ExecuteNonQuery()
                Next
            End With

            Return True
        Catch ex As Exception
            ' any errors are displayed here
            If Not Me.SilentMode Then
                MsgBox(ex.ToString)
            End If
            Return False
        Finally
            ' free all ADO.NET resources
            objConnection.Close()
            objCommand.Dispose()
            objCommand = Nothing
            objConnection.Dispose()
            objConnection = Nothing
        End Try
    End Function

End Class
