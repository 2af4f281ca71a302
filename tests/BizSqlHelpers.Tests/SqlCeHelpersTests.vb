''' <summary>
''' The SQL helpers on real database files in a temp folder. One class, so its tests run one after
''' another and the shared LicOK, which the constructor opens, doesn't race.
''' </summary>
Public Class SqlCeHelpersTests
    Implements IDisposable

    ' DbManager's connection string
    Private Const ConnStrTemplate As String = "Data Source='{0}'; Max Database Size=4091; Password={1}; Persist Security Info=False;"

    ''' <summary>
    ''' The first schema, at DbVer 0: Items has Name as nvarchar(50) and an OldCol, and the key of
    ''' Tags is added by ALTER TABLE in a later batch. The Tags row holds a semicolon inside a
    ''' quoted value, and TableAndColumnNamesAreRead reads it back as "a;b", so that test passes
    ''' only if the statements are not cut inside that literal. Batches are split by GO lines, and
    ''' the last batch has two statements.
    ''' </summary>
    Private Const Script As String =
"-- Items: it's the test table
CREATE TABLE [Items] ([RowGuid] uniqueidentifier NOT NULL PRIMARY KEY, [Name] nvarchar(50) NULL, [Done] bit NULL,
  [Due] datetime NULL, [Price] money NULL, [Qty] int NULL, [Pic] image NULL, [OldCol] int NULL);
GO
CREATE TABLE [Tags] ([TagGuid] uniqueidentifier NOT NULL, [Tag] nvarchar(20) NULL)
GO
ALTER TABLE [Tags] ADD CONSTRAINT [PK_Tags] PRIMARY KEY ([TagGuid]); INSERT INTO [Tags] ([TagGuid], [Tag]) VALUES ('6f9619ff-8b86-d011-b42d-00c04fc964ff', 'a;b')
GO
CREATE TABLE [DbInfo] ([Key] nvarchar(100) NOT NULL PRIMARY KEY, [Value] int NULL);
INSERT INTO [DbInfo] ([Key], [Value]) VALUES ('DbVer', 0);"

    ''' <summary>
    ''' The second schema, at DbVer 1, differs from Script in the ways
    ''' UpdateSchemaBringsDatabaseToScript checks: Name widens from 50 to 100, OldCol goes, NewCol
    ''' and the Extra table are new, and Tags is absent. A file at DbVer 0 is therefore older than
    ''' this script, while a file made from it is current.
    ''' </summary>
    Private Const NewScript As String =
"CREATE TABLE [Items] ([RowGuid] uniqueidentifier NOT NULL PRIMARY KEY, [Name] nvarchar(100) NULL, [Done] bit NULL,
  [Due] datetime NULL, [Price] money NULL, [Qty] int NULL, [Pic] image NULL, [NewCol] datetime NULL)
GO
CREATE TABLE [Extra] ([ExtraGuid] uniqueidentifier NOT NULL PRIMARY KEY, [Note] nvarchar(200) NULL)
GO
CREATE TABLE [DbInfo] ([Key] nvarchar(100) NOT NULL PRIMARY KEY, [Value] int NULL)
GO
INSERT INTO [DbInfo] ([Key], [Value]) VALUES ('DbVer', 1)"

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own folder of database
    ''' files, and Dispose removes that folder.
    ''' </summary>
    Private ReadOnly dir As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString)

    Public Sub New()
        IO.Directory.CreateDirectory(dir)
        ' LicOK is static and RefusedKeyLeavesEveryHelperAnsweringFalse sets it to False, so each
        ' test sets it back before it runs.
        SetLicOK(True)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        IO.Directory.Delete(dir, True)
    End Sub

    Private Shared Sub SetLicOK(ByVal value As Boolean)
        ' GetField returns Nothing if the private static field is renamed, and SetValue then
        ' throws, so the test fails at construction.
        GetType(SqlCeHelperInfo).GetField("LicOK", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, value)
    End Sub

    ' Creates a database file from a script as DbManager.CreateDbFile does; returns its connection string.
    Private Function NewDatabase(ByVal sql As String, Optional ByRef path As String = Nothing) As String
        ' Each call makes a fresh file name, so a test can hold several databases; the path goes
        ' back ByRef so a caller can open the file with another connection string.
        path = IO.Path.Combine(dir, Guid.NewGuid.ToString & ".qbd")
        ' The same password goes into the connection string and into CreateDatabase, so the file
        ' can be opened with the returned string afterwards.
        Dim connStr As String = String.Format(ConnStrTemplate, path, "secret")
        Dim h As New SqlCeHelper(connStr, True)
        Assert.True(h.CreateDatabase(path, "secret"))
        ' Asserting each step stops the test at creation, instead of at a later query against a
        ' missing table.
        Assert.True(h.CreateDatabaseObjects(sql))
        Return connStr
    End Function

    Private Shared Function ColumnInfo(ByVal connStr As String, ByVal table As String) As DataTable
        Dim dh As New SqlCeDataHelper
        ' The lookups below call Rows.Find by column name, so the returned table is keyed on
        ' COLUMN_NAME; a lower-case table name such as "items" still finds the columns.
        dh.Initialize(connStr, table, True)
        Assert.True(dh.GetColumnInfo())
        Return dh.DataTable
    End Function

    <Fact>
    Public Sub ChangedRowsAreSavedAndReadBack()
        Dim connStr As String = NewDatabase(Script)
        Dim g1 As Guid = Guid.NewGuid, g2 As Guid = Guid.NewGuid
        Using th As New SqlCeTableHelper(connStr, "Items", False, True)
            ' Rows.Find below needs a primary key on the in-memory table.
            th.SetPrimaryKey({"RowGuid"})
            ' The values follow the column order of Items: RowGuid, Name, Done, Due, Price, Qty,
            ' Pic, OldCol.
            th.DataTable.Rows.Add(g1, "one", True, New DateTime(2024, 5, 6, 7, 8, 9), 12.5D, 3, New Byte() {1, 2}, 7)
            ' The columns left out stay DBNull, so this row is inserted with only its key and
            ' name.
            th.DataTable.Rows.Add(g2, "two")
            Assert.True(th.Update())
            th.DataTable.Rows.Find(g1)("Price") = 13.75D
            th.DataTable.Rows.Find(g2).Delete()
            ' The second Update sends one change and one delete, so afterwards the file holds only
            ' g1, priced 13.75.
            Assert.True(th.Update())
        End Using
        ' A new helper reads from the file, so the asserts check what was stored rather than the
        ' rows still held in memory.
        Using th As New SqlCeTableHelper(connStr, "Items", False, True)
            Assert.True(th.Fill())
            Assert.Equal(1, th.DataTable.Rows.Count)
            Dim r As DataRow = th.DataTable.Rows(0)
            Assert.Equal(g1, DirectCast(r("RowGuid"), Guid))
            Assert.Equal("one", DirectCast(r("Name"), String))
            Assert.True(DirectCast(r("Done"), Boolean))
            ' The time part survives to the second.
            Assert.Equal(New DateTime(2024, 5, 6, 7, 8, 9), DirectCast(r("Due"), DateTime))
            Assert.Equal(13.75D, DirectCast(r("Price"), Decimal))
            Assert.Equal(3, DirectCast(r("Qty"), Integer))
            Assert.Equal(New Byte() {1, 2}, DirectCast(r("Pic"), Byte()))
        End Using
    End Sub

    <Fact>
    Public Sub ParameterQueryFindsRows()
        Dim connStr As String = NewDatabase(Script)
        Dim g1 As Guid = Guid.NewGuid, g2 As Guid = Guid.NewGuid
        Using th As New SqlCeTableHelper(connStr, "Items", False, True)
            th.SetPrimaryKey({"RowGuid"})
            th.DataTable.Rows.Add(g1, "Anna", Nothing, Nothing, Nothing, 1)
            th.DataTable.Rows.Add(g2, "Bert", Nothing, Nothing, Nothing, 2)
            Assert.True(th.Update())
            ' FillByParam reloads DataTable with the rows whose RowGuid equals g2; Single passes
            ' only if the two rows added before are no longer in it.
            Assert.True(th.FillByParam("RowGuid", g2, True))
            Assert.Equal("Bert", th.DataTable.Rows.Cast(Of DataRow).Single()("Name"))
        End Using
    End Sub

    <Fact>
    Public Sub TableAndColumnNamesAreRead()
        Dim path As String = Nothing
        Dim connStr As String = NewDatabase(Script, path)
        Dim dh As New SqlCeDataHelper
        ' ImportSqlCeDialog's connection string
        dh.Initialize("Data Source = " & path, "TABLE_NAMES", True)
        Assert.True(dh.GetTableNames())
        ' The three tables are Items, Tags and DbInfo from the script; Rows.Contains needs the
        ' result to be keyed on the table name.
        Assert.Equal(3, dh.DataTable.Rows.Count)
        Assert.True(dh.DataTable.Rows.Contains("Items") AndAlso dh.DataTable.Rows.Contains("Tags"))

        Dim cols As DataTable = ColumnInfo(connStr, "items")
        ' Columns come back in CREATE TABLE order, and ORDINAL_POSITION counts from 1.
        Assert.Equal({"RowGuid", "Name", "Done", "Due", "Price", "Qty", "Pic", "OldCol"}, cols.Rows.Cast(Of DataRow).Select(Function(r) r("COLUMN_NAME").ToString))
        Assert.Equal(1, CInt(cols.Rows(0)("ORDINAL_POSITION")))
        Assert.Equal("NO", cols.Rows.Find("RowGuid")("IS_NULLABLE"))
        Dim name As DataRow = cols.Rows.Find("Name")
        Assert.Equal({"nvarchar", "50", "YES"}, {name("DATA_TYPE").ToString, name("CHARACTER_MAXIMUM_LENGTH").ToString, name("IS_NULLABLE").ToString})
        Assert.Equal("money", cols.Rows.Find("Price")("DATA_TYPE"))
        ' The money type is reported with a scale of 4.
        Assert.Equal(4, CInt(cols.Rows.Find("Price")("NUMERIC_SCALE")))
        ' the key the script added after creating the table
        Using th As New SqlCeTableHelper(connStr, "Tags", False, True)
            ' LoadDataTableSchema reads the key from the file, so no SetPrimaryKey call is needed
            ' here.
            Assert.True(th.LoadDataTableSchema())
            Assert.Equal("TagGuid", th.DataTable.PrimaryKey.Single().ColumnName)
            Assert.True(th.Fill())
            Assert.Equal("a;b", th.DataTable.Rows(0)("Tag"))
        End Using
    End Sub

    <Fact>
    Public Sub HelperChangesSchemaAndDeletesRows()
        Dim connStr As String = NewDatabase(Script)
        Dim h As New SqlCeHelper(connStr, True)
        Dim list As String = Guid.NewGuid.ToString, textCol As String = Guid.NewGuid.ToString
        ' The new table is named by a GUID string and gets a RowGuid primary key, as the schema
        ' check below shows.
        Assert.True(h.CreateTable(list, True))
        Assert.True(h.AddColumn(list, textCol, SqlDbType.NVarChar, -1, -1))
        Assert.True(h.AddColumn(list, "Amount", SqlDbType.Money, -1, -1))
        Assert.True(h.AddColumn(list, "Gone", SqlDbType.Bit, -1, -1))
        ' This removes a column that was just added; the column list below shows that only
        ' RowGuid, the text column and Amount remain.
        Assert.True(h.DeleteColumn(list, "Gone"))
        Using th As New SqlCeTableHelper(connStr, list, False, True)
            Assert.True(th.LoadDataTableSchema())
            Assert.Equal("RowGuid", th.DataTable.PrimaryKey.Single().ColumnName)
            Assert.Equal({"RowGuid", textCol, "Amount"}, th.DataTable.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
            th.DataTable.Rows.Add(Guid.NewGuid, "x", 1D)
            th.DataTable.Rows.Add(Guid.NewGuid, "x", 2D)
            th.DataTable.Rows.Add(Guid.NewGuid, "y", 3D)
            Assert.True(th.Update())
            ' DeleteDataRows removes both rows whose text column equals "x" directly in the file,
            ' so Fill must read back only the "y" row.
            Assert.True(h.DeleteDataRows(list, textCol, "x"))
            Assert.True(th.Fill())
            Assert.Equal("y", th.DataTable.Rows.Cast(Of DataRow).Single()(textCol))
        End Using
        Assert.True(h.DropTable(list))
        ' The table is gone after the first drop, so the second drop returns False.
        Assert.False(h.DropTable(list))
        ' opening a missing file is an error, and doesn't make the file
        Dim missing As String = IO.Path.Combine(dir, "missing.qbd")
        ' The empty password fills the same template, and the call returns False rather than
        ' throwing.
        Assert.False(New SqlCeHelper(String.Format(ConnStrTemplate, missing, ""), True).ExecuteNonQuerySql("CREATE TABLE [T] ([A] int)"))
        Assert.False(IO.File.Exists(missing))
    End Sub

    <Fact>
    Public Sub UpdateSchemaBringsDatabaseToScript()
        Dim connStr As String = NewDatabase(Script)
        Dim g As Guid = Guid.NewGuid
        ' A row saved before the update shows that the update keeps the data of a table it
        ' reshapes.
        Using th As New SqlCeTableHelper(connStr, "Items", False, True)
            th.SetPrimaryKey({"RowGuid"})
            th.DataTable.Rows.Add(g, "kept")
            Assert.True(th.Update())
        End Using
        ' the file's DbVer 0 is below the script's version
        Dim up As New SqlCeUpdateHelper(connStr, NewScript, SqlCeHelper.DbInitOptions.ReplaceOnVersionChange, True)
        ' Only Items and Extra are named; Tags is in neither the list nor the script.
        Assert.True(up.UpdateSchema({"Items", "Extra"}))

        Dim items As DataTable = ColumnInfo(connStr, "Items")
        Assert.NotNull(items.Rows.Find("NewCol"))
        Assert.Null(items.Rows.Find("OldCol"))
        ' Name has been widened from 50 to 100.
        Assert.Equal(100, CInt(items.Rows.Find("Name")("CHARACTER_MAXIMUM_LENGTH")))
        ' the updater adds nullable columns only, so the new table has no key column
        Assert.Equal({"Note"}, ColumnInfo(connStr, "Extra").Rows.Cast(Of DataRow).Select(Function(r) r("COLUMN_NAME").ToString))
        Using th As New SqlCeTableHelper(connStr, "Items", False, True)
            Assert.True(th.FillByParam("RowGuid", g, True))
            Assert.Equal("kept", th.DataTable.Rows(0)("Name"))
        End Using
        ' The update leaves no file matching *.tmp in the database's folder.
        Assert.Empty(IO.Directory.GetFiles(dir, "*.tmp"))
    End Sub

    <Fact>
    Public Sub CreatedDatabaseOpens()
        ' DbManager: a file made from the script is current for the schema update run on opening
        Dim connStr As String = NewDatabase(NewScript)
        ' The file's DbVer and the script's are both 1, so UpdateSchema logs that the version is
        ' current and still returns True.
        Dim up As New SqlCeUpdateHelper(connStr, NewScript, SqlCeHelper.DbInitOptions.ReplaceOnVersionChange, True)
        Assert.True(up.UpdateSchema({"Items", "Extra"}))
        Assert.Contains("Database version is current", up.Log.ToString)
    End Sub

    <Fact>
    Public Sub RefusedKeyLeavesEveryHelperAnsweringFalse()
        ' The database is made while LicOK is still True.
        Dim connStr As String = NewDatabase(Script)
        SetLicOK(False)
        ' After this call, every helper call below is asserted to return False; the next test's
        ' constructor sets LicOK back to True.
        SqlCeHelperInfo.SetLicence("LICENSE-KEY")

        Dim h As New SqlCeHelper(connStr, True)
        Dim path As String = IO.Path.Combine(dir, "new.qbd")
        Assert.False(h.CreateDatabase(path, ""))
        ' CreateDatabase returns False without creating the file.
        Assert.False(IO.File.Exists(path))
        Assert.False(h.CreateDatabaseObjects(NewScript))
        Assert.False(h.CreateTable("T", True))
        Assert.False(h.AddColumn("Items", "C", SqlDbType.Int, -1, -1))
        Assert.False(h.DeleteColumn("Items", "Qty"))
        Assert.False(h.DeleteDataRows("Items", "Qty", 1))
        Assert.False(h.ExecuteNonQuerySql("DELETE FROM [Items]"))
        Assert.False(h.DropTable("Items"))

        Dim dh As New SqlCeDataHelper
        dh.Initialize(connStr, "Items", True)
        Assert.False(dh.LoadDataTableSchema())
        Assert.False(dh.FillDataTable())
        Assert.False(dh.UpdateDataBase())
        Assert.False(dh.GetTableNames())
        Using th As New SqlCeTableHelper(connStr, "Items", False, True)
            Assert.False(th.Fill())
            Assert.False(th.FillByParam("Qty", 1, True))
            Assert.False(th.Update())
            ' Reading calls fail as well as writing ones, on each helper class, through to
            ' SqlCeUpdateHelper below.
            Assert.False(th.GetColumnInfo("Items"))
        End Using
        Assert.False(New SqlCeUpdateHelper(connStr, NewScript, SqlCeHelper.DbInitOptions.ReplaceOnVersionChange, True).UpdateSchema({"Items"}))
    End Sub

End Class
