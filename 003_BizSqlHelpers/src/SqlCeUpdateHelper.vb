''' <summary>
''' Brings an existing SQL Server Compact database file in line with a schema script; the
''' constructor stores the target connection string, the script, its version, the silent flag and a
''' log, and UpdateSchema does the work. When a positive script version is given, the "DbVer" value
''' kept in the DbInfo table is checked first, and the method stops early if the database is already
''' at or above that version. Otherwise the script is run into a temporary specimen database beside
''' the target file. The two databases are then compared table by table and column by column, only
''' for the names passed in, and the target is changed to match the specimen. GetSqlCeType maps
''' provider type names to SqlDbType and uses Xml to mark unsupported types, while every step is
''' written to Log and message boxes appear only when silent mode is off.
''' </summary>
Public Class SqlCeUpdateHelper
    ''' <summary>
    ''' "Data Source='{0}'; Password={1}; Persist Security Info = False;"
    ''' </summary>
    Public Const ConnStrTemplate As String = "Data Source='{0}'; Password={1}; Persist Security Info = False;"
    ''' <summary>
    ''' Tryb cichej pracy. Nie wyswietla dialogow.
    ''' </summary>
    Friend SilentMode As Boolean
#Region "CONSTRUCTOR"

    ''' <summary>
    ''' TargetConnStr is the database being changed and is filled only by the constructor's LicOK
    ''' check; SqlScript is the DDL that builds the specimen database.
    ''' </summary>
    Friend SourceConnStr, TargetConnStr, SqlScript As String
    ''' <summary>
    ''' Version the script represents; zero or less skips the stored-version check in UpdateSchema
    ''' entirely.
    ''' </summary>
    Friend ScriptVer As Integer
    ''' <summary>
    ''' Log of the update process
    ''' </summary>
    Public Log As Text.StringBuilder

    ''' <summary>
    ''' Log is a reference to a StringBuilder, so a caller-supplied builder receives every entry
    ''' this helper appends; Nothing gets a fresh builder instead.
    ''' </summary>
    Public Sub New(ByVal connStr As String,
                   ByVal script As String,
                   ByVal scriptVer As Integer,
                   ByVal silent As Boolean,
                    Optional ByRef log As System.Text.StringBuilder = Nothing)
        ' When LicOK is not True, TargetConnStr stays Nothing and every later use in UpdateSchema
        ' works with that value.
        If SqlCeHelperInfo.LicOK = True Then
            Me.TargetConnStr = connStr
        End If
        If ReferenceEquals(log, Nothing) = True Then
            Me.Log = New Text.StringBuilder
        Else
            Me.Log = log
        End If
        Me.SqlScript = script
        Me.ScriptVer = scriptVer
        Me.SilentMode = silent
    End Sub

#End Region

    ''' <summary>
    ''' Returns False when the version row cannot be read or the target file does not exist, and
    ''' True when the database is current or the comparison ran to the end. Tables not named in
    ''' tableNames are never created, dropped or compared. Exceptions from the helpers propagate,
    ''' but only after the specimen file has been deleted.
    ''' </summary>
    Public Function UpdateSchema(ByVal tableNames As String()) As Boolean
        Log.AppendLine("----------")
        Log.AppendLine("DATABASE UPDATE ENGINE INITIALIZED")
        'Check version
        If Me.ScriptVer > 0 Then
            Dim vh As New SqlCeDataHelper
            With vh
                .Initialize(Me.TargetConnStr, "DbInfo", Me.SilentMode)
                ' A failed lookup or a missing "DbVer" row ends with False before any file is
                ' created or changed.
                If .FillDataTableByParam("Key", "DbVer", True) Then
                    If .DataTable.Rows.Count > 0 Then
                        Dim r As DataRow = .DataTable.Rows(0)
                        ' Example: a stored 3 with ScriptVer 4 logs "Update needed" and goes on. A
                        ' stored 4 or 5, or a null Value, counts as current and returns True
                        ' without any schema comparison.
                        If IsDBNull(r("Value")) = False AndAlso CInt(r("Value")) < Me.ScriptVer Then
                            Log.AppendLine("Update needed. File db ver.: " & CInt(r("Value")) & "Required ver.: " & Me.ScriptVer)
                        Else
                            If Me.SilentMode = False Then
                                MsgBox("Db is current.")
                            End If
                            Log.AppendLine("Database version is current")
                            Return True
                        End If
                    Else
                        Log.AppendLine("Failed to find Version info. Update failed.")
                        Return False
                    End If
                Else
                    Log.AppendLine("Failed to determine Version. Update failed.")
                    Return False
                End If
            End With
        End If

        'Perform a 'rough' (column by column comparison) data schema update on the basis of the low-level .NET 'schema reader' object
        Dim tmpDbCon As New SqlServerCe.SqlCeConnection
        tmpDbCon.ConnectionString = Me.TargetConnStr
        ' The connection's Database property yields the file path from Data Source, which is used
        ' both for the existence check and for the specimen's directory.
        Dim dbFi As New IO.FileInfo(tmpDbCon.Database)
        'Check file existence
        If dbFi.Exists = False Then
            Return False
        End If
        'Create specimen database
        Dim workDir As String = dbFi.DirectoryName
        ' The GUID name keeps the specimen from clashing with other files in the target's
        ' directory; the Finally block deletes it.
        Dim spcFilePath As String = String.Format("{0}\{1}.tmp", workDir, System.Guid.NewGuid.ToString)
        Dim spcConStr As String = String.Format("Data Source='{0}'", spcFilePath)
        Dim spcIH As New SqlCeHelper(spcConStr, Me.SilentMode)
        Try
        ' The specimen is built from the script alone, so its tables and columns are the desired
        ' schema the target is compared against.
        spcIH.CreateDatabase(spcFilePath, "")
        spcIH.CreateDatabaseObjects(Me.SqlScript)
        Log.AppendLine("Specimen created")
        'Create BASELINE (using .NET data provider)
        Dim baseline As New SqlCeDataHelper
        ' Rows.Contains(t) below needs a primary key on this DataTable, so GetTableNames must key
        ' the table-name rows by name.
        baseline.Initialize(spcConStr, "TABLE_NAMES", Me.SilentMode)
        baseline.GetTableNames()
        Debug.WriteLine(baseline.DataTable.Rows.Count)
        'Create TARGET DATABSE info (using .NET data provider)
        Dim target As New SqlCeDataHelper
        target.Initialize(Me.TargetConnStr, "TABLE_NAMES", Me.SilentMode)
        target.GetTableNames()
        Debug.WriteLine(target.DataTable.Rows.Count)

        Dim dbIH As New SqlCeHelper(Me.TargetConnStr, Me.SilentMode)
        'Check tables
        For Each t As String In tableNames
            If baseline.DataTable.Rows.Contains(t) AndAlso target.DataTable.Rows.Contains(t) = False Then
                dbIH.CreateTable(t, False)
                Debug.WriteLine("Created table: " & t)
                Log.AppendLine("Created table: " & t)
            End If
        Next
        For Each t As String In tableNames
            ' A listed table that exists in the target but not in the specimen is dropped together
            ' with its data.
            If baseline.DataTable.Rows.Contains(t) = False AndAlso target.DataTable.Rows.Contains(t) Then
                dbIH.DropTable(t)
                Debug.WriteLine("Dropped table: " & t)
                Log.AppendLine("Dropped table: " & t)
            End If
        Next
        'Check columns
        For Each t As String In tableNames
            ' Only tables defined by the script get column checks; tables just dropped are skipped
            ' here.
            If baseline.DataTable.Rows.Contains(t) = False Then
                Continue For
            End If
            Dim nTable As New SqlCeDataHelper
            nTable.Initialize(spcConStr, t, Me.SilentMode)
            ' GetColumnInfo is read fresh for each table, after the creations above, so a newly
            ' created table is compared too. COLUMN_NAME must be the key, because Rows.Contains
            ' and Rows.Find below look columns up by name.
            nTable.GetColumnInfo()
            Debug.WriteLine("T:" & t & " rr: " & nTable.DataTable.Rows.Count)
            Dim oTable As New SqlCeDataHelper
            oTable.Initialize(Me.TargetConnStr, t, SilentMode)
            oTable.GetColumnInfo()
            Debug.WriteLine("T:" & t & " rr: " & oTable.DataTable.Rows.Count)

            For Each r As DataRow In nTable.DataTable.Rows
                Dim colName As String = r("COLUMN_NAME").ToString
                Dim colType As String = r("DATA_TYPE").ToString
                Dim colDbType As SqlDbType = Me.GetSqlCeType(colType)
                ' Xml is what GetSqlCeType returns for any unmapped type name, so here it means
                ' "unsupported", not an XML column.
                If colDbType = SqlDbType.Xml Then
                    If SilentMode = False Then
                        MsgBox("Column type not supported. Column will not be added.")
                    End If
                    Log.AppendLine("Datatable: " & t & " ColName: " & colName & " - Column type not supported. Column will not be added.")
                    Continue For
                End If
                Dim colLength As Integer
                ' -1 marks a null CHARACTER_MAXIMUM_LENGTH, for example an int column; the scale
                ' below uses the same convention.
                If IsDBNull(r("CHARACTER_MAXIMUM_LENGTH")) Then
                    colLength = -1
                Else
                    colLength = CInt(r("CHARACTER_MAXIMUM_LENGTH"))
                End If
                Dim numScale As Integer
                If IsDBNull(r("NUMERIC_SCALE")) Then
                    numScale = -1
                Else
                    numScale = CInt(r("NUMERIC_SCALE"))
                End If
                Dim isNullable As Boolean
                If r("IS_NULLABLE").ToString.ToUpper = "YES" Then
                    isNullable = True
                Else
                    isNullable = False
                End If

                ' Non-nullable specimen columns are never added, even when the target lacks them.
                ' If they already exist in both databases, the alter pass below still compares
                ' them.
                If isNullable = False Then
                    If SilentMode = False Then
                        MsgBox("Not nullable columns are not supported. Column will not be added.")
                    End If
                    Log.AppendLine("Datatable: " & t & " ColName: " & colName & " - Column is not nullable. Column will be skipped.")
                    Continue For
                End If

                ' Only type, length and scale are passed; nullability is not part of the add call.
                If oTable.DataTable.Rows.Contains(colName) = False Then
                    dbIH.AddColumn(t, colName, colDbType, colLength, numScale)
                    Debug.WriteLine("Added Col: " & t & " " & colName)
                    Log.AppendLine("Added column: " & colName & " in datatable: " & t)
                End If
            Next
            ' Every target column absent from the specimen is deleted, whatever its type.
            For Each r As DataRow In oTable.DataTable.Rows
                Dim colName As String = r("COLUMN_NAME").ToString
                If nTable.DataTable.Rows.Contains(colName) = False Then
                    dbIH.DeleteColumn(t, colName)
                    Debug.WriteLine("Deleted Col: " & t & " " & colName)
                    Log.AppendLine("Deleted column: " & colName & " in datatable: " & t)
                End If
            Next

            For Each r As DataRow In nTable.DataTable.Rows
                ' Rows.Find returns Nothing for columns the target lacks, such as the unsupported
                ' or non-nullable ones skipped above, so only columns present in both are
                ' compared.
                Dim rr As DataRow = oTable.DataTable.Rows.Find(r("COLUMN_NAME"))
                If rr Is Nothing Then
                    Continue For
                End If
                Dim colName As String = r("COLUMN_NAME").ToString
                Dim colType As String = r("DATA_TYPE").ToString
                Dim colLength As Integer
                If IsDBNull(r("CHARACTER_MAXIMUM_LENGTH")) Then
                    colLength = -1
                Else
                    colLength = CInt(r("CHARACTER_MAXIMUM_LENGTH"))
                End If
                Dim roldCL As Integer
                If IsDBNull(rr("CHARACTER_MAXIMUM_LENGTH")) Then
                    roldCL = -1
                Else
                    roldCL = CInt(rr("CHARACTER_MAXIMUM_LENGTH"))
                End If
                Dim numScale As Integer
                If IsDBNull(r("NUMERIC_SCALE")) Then
                    numScale = -1
                Else
                    numScale = CInt(r("NUMERIC_SCALE"))
                End If
                Dim roldCSCL As Integer
                If IsDBNull(rr("NUMERIC_SCALE")) Then
                    roldCSCL = -1
                Else
                    roldCSCL = CInt(rr("NUMERIC_SCALE"))
                End If
                Dim nullableStr As String = r("IS_NULLABLE").ToString
                Dim roldCIS As String = rr("IS_NULLABLE").ToString

                Dim colNullable As String
                If nullableStr.ToUpper = "YES" Then
                    colNullable = "NULL"
                Else
                    colNullable = "NOT NULL"
                End If

                ' A change of data type alone never triggers an ALTER. The IS_NULLABLE text is
                ' compared case-sensitively, while the NULL/NOT NULL choice uses ToUpper. Example:
                ' specimen nvarchar length 100 against target length 50 gives "ALTER TABLE [T]
                ' ALTER COLUMN [C] nvarchar(100) NULL;".
                If colLength <> roldCL OrElse numScale <> roldCSCL OrElse nullableStr <> roldCIS Then
                    Dim sql As String
                    ' Only nvarchar and money columns can be altered; any other type shows a
                    ' message when not silent and is skipped with no log entry.
                    Select Case colType.ToLower
                        Case "NVarChar".ToLower
                            sql = String.Format("ALTER TABLE [{0}] ALTER COLUMN [{1}] {2}({3}) {4};", t, colName, colType.ToLower, colLength, colNullable)
                        Case "Money".ToLower
                            sql = String.Format("ALTER TABLE [{0}] ALTER COLUMN [{1}] {2} {3};", t, colName, colType.ToLower, colNullable)
                        Case Else
                            If SilentMode = False Then
                                MsgBox("Brak obslugi typu: " & colType.ToString)
                            End If
                            Continue For
                    End Select
                    ' The statement runs against the target through the same helper used for
                    ' creates and drops.
                    dbIH.ExecuteNonQuerySql(sql)
                    Debug.WriteLine("Performed: " & sql)
                    Log.AppendLine("Altered column: " & colName & " in datatable: " & t)
                End If
            Next
        Next

        Finally
        'Now delete the specimen database file
        System.IO.File.Delete(spcFilePath)
        End Try
        ' Reached only when no exception occurred; the specimen file was deleted in the Finally
        ' block either way.
        Log.AppendLine("Specimen successfully deleted")
        Log.AppendLine("Update Finished")
        Log.AppendLine("-----------------------------")
        Return True
    End Function

    ''' <summary>
    ''' Matching is case-insensitive, so "NVarChar" lowers to "nvarchar" and maps to NVarChar. Any
    ''' name not listed, such as ntext, float, smallint, nchar or varbinary, falls through to Xml,
    ''' which UpdateSchema treats as unsupported.
    ''' </summary>
    Private Function GetSqlCeType(ByVal typeStr As String) As SqlDbType
        Select Case typeStr.ToLower
            Case "uniqueidentifier"
                Return SqlDbType.UniqueIdentifier
            Case "numeric"
                Return SqlDbType.Decimal
            Case "money"
                Return SqlDbType.Money
            Case "int"
                Return SqlDbType.Int
            Case "tinyint"
                Return SqlDbType.TinyInt
            Case "bigint"
                Return SqlDbType.BigInt
            Case "real"
                Return SqlDbType.Real
            Case "bit"
                Return SqlDbType.Bit
            Case "image"
                Return SqlDbType.Image
            Case "nvarchar".ToLower
                Return SqlDbType.NVarChar
            Case "datetime"
                Return SqlDbType.DateTime
            Case Else
                Return SqlDbType.Xml
        End Select
    End Function

End Class
