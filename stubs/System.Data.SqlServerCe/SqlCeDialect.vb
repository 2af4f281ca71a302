' Stand-in for SQL Server Compact (System.Data.SqlServerCe): the part that turns SQL CE's dialect,
' as QBase sends it, into SQLite's before Mono.Data.Sqlite runs it.

''' <summary>
''' SQLite reads SQL CE's type names (uniqueidentifier, nvarchar(n), ntext, image, bit, datetime,
''' money, int, bigint, tinyint, real, numeric) as they are, and Mono.Data.Sqlite hands values back
''' as the .NET types those names stand for. What differs is translated here.
''' </summary>
Friend Module SqlCeDialect

    ''' <summary>
    ''' information_schema.tables, answered from SQLite's catalogue. Names compare without regard
    ''' to case, as in SQL CE.
    ''' </summary>
    Private Const TablesView As String =
        "(SELECT name COLLATE NOCASE AS TABLE_NAME, CASE type WHEN 'view' THEN 'VIEW' ELSE 'TABLE' END AS TABLE_TYPE " &
        "FROM sqlite_master WHERE type IN ('table', 'view') AND name NOT LIKE 'sqlite\_%' ESCAPE '\')"

    ''' <summary>
    ''' information_schema.columns, answered from SQLite's catalogue: the declared type split into
    ''' SQL CE's DATA_TYPE and its length or scale, ORDINAL_POSITION from 1, a key column not
    ''' nullable.
    ''' </summary>
    Private Const ColumnsView As String =
        "(SELECT TABLE_NAME, COLUMN_NAME, ORDINAL_POSITION, IS_NULLABLE, DATA_TYPE, " &
        "CASE WHEN DATA_TYPE IN ('nvarchar', 'nchar', 'varchar', 'char', 'varbinary', 'binary') THEN CAST(ARGS AS INTEGER) " &
        "WHEN DATA_TYPE = 'ntext' THEN 536870911 WHEN DATA_TYPE = 'image' THEN 1073741823 END AS CHARACTER_MAXIMUM_LENGTH, " &
        "CASE WHEN DATA_TYPE IN ('numeric', 'decimal') THEN CASE WHEN instr(ARGS, ',') > 0 THEN CAST(substr(ARGS, instr(ARGS, ',') + 1) AS INTEGER) ELSE 0 END " &
        "WHEN DATA_TYPE = 'money' THEN 4 END AS NUMERIC_SCALE " &
        "FROM (SELECT m.name COLLATE NOCASE AS TABLE_NAME, p.name COLLATE NOCASE AS COLUMN_NAME, p.cid + 1 AS ORDINAL_POSITION, " &
        "CASE WHEN p.""notnull"" = 0 AND p.pk = 0 THEN 'YES' ELSE 'NO' END AS IS_NULLABLE, " &
        "lower(trim(CASE WHEN instr(p.type, '(') > 0 THEN substr(p.type, 1, instr(p.type, '(') - 1) ELSE p.type END)) AS DATA_TYPE, " &
        "CASE WHEN instr(p.type, '(') > 0 THEN substr(p.type, instr(p.type, '(') + 1) END AS ARGS " &
        "FROM sqlite_master AS m JOIN pragma_table_info(m.name) AS p WHERE m.type = 'table' AND m.name NOT LIKE 'sqlite\_%' ESCAPE '\'))"

    Private ReadOnly AlterColumn As New Regex("^\s*ALTER\s+TABLE\s+(\[[^\]]+\]|\w+)\s+ALTER\s+COLUMN\s+(\[[^\]]+\]|\w+)\s+(.+?)[\s;]*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
    Private ReadOnly AddPrimaryKey As New Regex("^\s*ALTER\s+TABLE\s+(\[[^\]]+\]|\w+)\s+ADD\s+(?:CONSTRAINT\s+(?:\[[^\]]+\]|\w+)\s+)?PRIMARY\s+KEY\s*(\(.*\))[\s;]*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)

    ''' <summary>
    ''' Answers the information_schema views, and gives the text columns of CREATE and ALTER TABLE
    ''' SQL CE's comparison without regard to case.
    ''' </summary>
    Friend Function Translate(ByVal sql As String) As String
        sql = Regex.Replace(sql, "\binformation_schema\s*\.\s*tables\b", TablesView, RegexOptions.IgnoreCase)
        sql = Regex.Replace(sql, "\binformation_schema\s*\.\s*columns\b", ColumnsView, RegexOptions.IgnoreCase)
        If Regex.IsMatch(sql, "^\s*(CREATE|ALTER)\s+TABLE\b", RegexOptions.IgnoreCase) Then
            sql = Regex.Replace(sql, "(?<![\[\w""])(?:n?(?:var)?char\s*\(\s*\d+\s*\)|n?text\b)", "$0 COLLATE NOCASE", RegexOptions.IgnoreCase)
        End If
        Return sql
    End Function

    ''' <summary>
    ''' SQLite can neither alter a column nor add a primary key to a table it holds, so
    ''' "ALTER TABLE [T] ALTER COLUMN [C] definition" and "ALTER TABLE [T] ADD CONSTRAINT [K]
    ''' PRIMARY KEY (…)" rebuild the table with the change, keeping its rows and indexes. Returns
    ''' False for any other statement.
    ''' </summary>
    Friend Function TryRebuild(ByVal conn As SqliteConnection, ByVal sql As String) As Boolean
        Dim alter As Match = AlterColumn.Match(sql)
        Dim addKey As Match = AddPrimaryKey.Match(sql)
        If Not alter.Success AndAlso Not addKey.Success Then Return False
        Dim table As String = Unquote(If(alter.Success, alter, addKey).Groups(1).Value)

        Dim names As New List(Of String)
        Dim defs As New List(Of String)
        Dim keys As New SortedList(Of Long, String)
        Using c As New SqliteCommand("SELECT name, type, ""notnull"", dflt_value, pk FROM pragma_table_info(@t) ORDER BY cid", conn)
            c.Parameters.Add(New SqliteParameter("@t", table))
            Using r As SqliteDataReader = c.ExecuteReader()
                While r.Read()
                    Dim name As String = "[" & r.GetString(0) & "]"
                    names.Add(name)
                    If alter.Success AndAlso String.Equals(r.GetString(0), Unquote(alter.Groups(2).Value), StringComparison.OrdinalIgnoreCase) Then
                        defs.Add(name & " " & alter.Groups(3).Value)
                    Else
                        defs.Add(name & " " & r.GetString(1) & If(r.GetInt64(2) = 1, " NOT NULL", "") & If(r.IsDBNull(3), "", " DEFAULT " & r.GetString(3)))
                    End If
                    If r.GetInt64(4) > 0 Then keys.Add(r.GetInt64(4), name)
                End While
            End Using
        End Using
        If names.Count = 0 Then Throw New InvalidOperationException("No such table: " & table)
        If addKey.Success Then
            defs.Add("PRIMARY KEY " & addKey.Groups(2).Value)
        ElseIf keys.Count > 0 Then
            defs.Add("PRIMARY KEY (" & String.Join(", ", keys.Values) & ")")
        End If

        Dim indexes As New List(Of String)
        Using c As New SqliteCommand("SELECT sql FROM sqlite_master WHERE type = 'index' AND tbl_name = @t AND sql IS NOT NULL", conn)
            c.Parameters.Add(New SqliteParameter("@t", table))
            Using r As SqliteDataReader = c.ExecuteReader()
                While r.Read()
                    indexes.Add(r.GetString(0))
                End While
            End Using
        End Using

        Using tr As SqliteTransaction = conn.BeginTransaction()
            Execute(conn, Translate(String.Format("CREATE TABLE [{0}_rebuilt] ({1})", table, String.Join(", ", defs))))
            Execute(conn, String.Format("INSERT INTO [{0}_rebuilt] ({1}) SELECT {1} FROM [{0}]", table, String.Join(", ", names)))
            Execute(conn, String.Format("DROP TABLE [{0}]", table))
            Execute(conn, String.Format("ALTER TABLE [{0}_rebuilt] RENAME TO [{0}]", table))
            For Each index As String In indexes
                Execute(conn, index)
            Next
            tr.Commit()
        End Using
        Return True
    End Function

    Private Sub Execute(ByVal conn As SqliteConnection, ByVal sql As String)
        Using c As New SqliteCommand(sql, conn)
            c.ExecuteNonQuery()
        End Using
    End Sub

    Private Function Unquote(ByVal name As String) As String
        Return name.Trim("["c, "]"c)
    End Function

End Module
