''' <summary>
''' Import, export, print, publish and the global hot keys, on copies of one
''' database made as the program makes one: a list Books (Title, Pages, Price, Published, Read,
''' Notes and the calculated Twice) and a list Clips (Shot), both in the navigation.
''' </summary>
Public Class ExchangeTests

    ''' <summary>
    ''' Both Guids are set inside MakeTemplate and then shared by every test. They pick the list
    ''' node in the object tree and, as strings, name each list's own table for Stored.
    ''' </summary>
    Private Shared BooksGuid, ClipsGuid As Guid
    ''' <summary>
    ''' Maps a column name to the Guid that AddList gave it, across both lists, so a column name
    ''' used twice would overwrite the first entry. Col must stay declared above Template, because
    ''' shared initializers run in textual order and MakeTemplate writes into Col.
    ''' </summary>
    Private Shared ReadOnly Col As New Dictionary(Of String, Guid)
    ''' <summary>
    ''' Built once for the class. Each test copies this file and never opens it directly, so no test
    ''' sees another's rows.
    ''' </summary>
    Private Shared ReadOnly Template As String = MakeTemplate()

    Private Shared Function MakeTemplate() As String
        TestSupport.MainWindow()
        Dim file As String = Path.Combine(NewFolder(), "exchange.qbd")
        CreateDatabase(file)
        DbManager.LoadDatabase(file)
        ' Each number after the colon is stored as that column's ColType, and the position in the
        ' argument list becomes its order. Pages must come before Twice, because Twice's formula
        ' looks up Col("Pages").
        BooksGuid = AddList("Title:1", "Pages:2", "Price:3", "Published:10", "Read:12", "Notes:4", "Twice:13")
        ClipsGuid = AddList("Shot:11")
        MainTreeEngine.AddFolder(False)
        ' AddFolder leaves the new folder selected, and the node's Name holds its Guid.
        Dim folder As Guid = Guid.Parse(MainTreeEngine.MyTree.SelectedNode.Name)
        For Each g As Guid In {BooksGuid, ClipsGuid}
            ' AddNaviItem takes the list from the object tree's selection, so each list node is
            ' selected before it is added to the folder.
            ObjectTreeEngine.MyTree.SelectedNode = ListNode(g)
            MainTreeEngine.AddNaviItem(folder)
        Next
        ' Closes the template so OpenBooks can copy it with nothing holding it open.
        DbManager.LoadDatabase("")
        Return file
    End Function

    ''' <summary>
    ''' A new list with columns "Name:ColType", saved as the list designer saves them.
    ''' </summary>
    Private Shared Function AddList(ParamArray cols As String()) As Guid
        ObjectTreeEngine.AddList()
        ' EndEdit(True) cancels the label edit that AddList starts, so the new list keeps its
        ' default name.
        ObjectTreeEngine.MyTree.SelectedNode.EndEdit(True)
        Dim listGuid As Guid = Guid.Parse(ObjectTreeEngine.MyTree.SelectedNode.Name)
        Dim ci As New BizSqlHelpers.SqlCeTableHelper(DbManager.DbConnStr, "ColInfo", False, True)
        ci.SetPrimaryKey({"ColGuid"}, True)
        ' Taken before any column is added, so ImplementSchemaChanges gets the column set as it
        ' was and can work out what is new.
        Dim original As DataTable = ci.DataTable.Copy
        Dim cv As New BizSqlHelpers.SqlCeTableHelper(DbManager.DbConnStr, "ColViewInfo", False, True)
        cv.SetPrimaryKey({"ColGuid", "ViewGuid"}, True)
        For i As Integer = 0 To cols.Length - 1
            Dim p As String() = cols(i).Split(":"c)
            Col(p(0)) = Guid.NewGuid
            ' Positional values: column Guid, list Guid, name, type and order.
            ci.DataTable.Rows.Add(Col(p(0)), listGuid, p(0), CInt(p(1)), i)
            ' The formula refers to Pages by its Guid in brackets. For example, Pages 412 exports
            ' as Twice 824.
            If p(0) = "Twice" Then ci.DataTable.Rows(i)("ColFormula") = "[" & Col("Pages").ToString & "] * 2"
            Dim v As DataRow = cv.DataTable.NewRow
            ' The default view uses the list's own Guid as its ViewGuid.
            v("ColGuid") = Col(p(0)) : v("ViewGuid") = listGuid : v("ListGuid") = listGuid
            v("ColViewOrder") = i : v("ColViewWidth") = 100 : v("ColViewVisibleYN") = True
            cv.DataTable.Rows.Add(v)
        Next
        ' ColInfo is written before ColViewInfo. The schema step below then runs on what both
        ' tables hold.
        ci.Update()
        cv.Update()
        Using slh As New ListSchemaHelper(DbManager.DbConnStr, listGuid)
            ' Brings the list's data table in line with the columns added since original was
            ' copied.
            slh.ImplementSchemaChanges(original)
        End Using
        Return listGuid
    End Function

    Private Shared Function ListNode(listGuid As Guid) As TreeNode
        ' List nodes sit under the "Lists" node and are keyed by the list Guid as a string.
        Return ObjectTreeEngine.MyTree.Nodes("Lists").Nodes(listGuid.ToString)
    End Function

    ''' <summary>
    ''' Opens a fresh copy of the database with Books shown, and returns the copy's path.
    ''' </summary>
    Private Shared Function OpenBooks(ParamArray entries As Object()()) As String
        ' A fresh folder for each call means File.Copy never meets an existing books.qbd.
        Dim file As String = Path.Combine(NewFolder(), "books.qbd")
        IO.File.Copy(Template, file)
        DbManager.LoadDatabase(file)
        ' Selecting the node makes the list view load Books on its background worker.
        ObjectTreeEngine.MyTree.SelectedNode = ListNode(BooksGuid)
        ' Messages are pumped until that worker finishes; otherwise Books may still be empty or
        ' change while rows are added.
        Do While MainWindow.MyListViewCtrl.MyEngine.BW.IsBusy
            Application.DoEvents()
        Loop
        ' Each entry is added as Add Row adds one: a new row, then SaveRow works out and stores it.
        For Each b As Object() In entries
            Dim r As DataRow = Books.NewRow
            r("RowGuid") = Guid.NewGuid
            For i As Integer = 0 To b.Length - 1
                ' Values fill Title, Pages, Price, Published and Read in that order. A shorter
                ' entry, such as a title alone, leaves the later columns unset, but more than five
                ' values would index past the name array.
                r(Col({"Title", "Pages", "Price", "Published", "Read"}(i)).ToString) = b(i)
            Next
            Books.Rows.Add(r)
            ' The True argument is passed as the list view passes it on Add Row.
            MainWindow.MyListViewCtrl.SaveRow(CType(r("RowGuid"), Guid), True)
        Next
        ' Lets queued UI work from the saves run before the test goes on.
        Application.DoEvents()
        Return file
    End Function

    Private Shared ReadOnly Property Books As DataTable
        Get
            ' The list view's working table. It holds Books only while OpenBooks' selection is in
            ' place.
            Return MainWindow.MyListViewCtrl.MyEngine.myDataTable
        End Get
    End Property

    ''' <summary>
    ''' The rows a list holds in the open database file.
    ''' </summary>
    Private Shared Function Stored(listGuid As Guid) As DataTable
        ' Reads straight from the database file, so assertions check what was stored rather than
        ' what the grid shows.
        Dim th As New BizSqlHelpers.SqlCeTableHelper(DbManager.DbConnStr, listGuid.ToString, False, True)
        th.Fill()
        Return th.DataTable
    End Function

    Private Shared Function Grid(dlg As Form, name As String) As DataGridView
        ' First throws when no grid has that name, which fails the test inside the reply.
        Return AllControls(dlg).OfType(Of DataGridView)().First(Function(g) g.Name = name)
    End Function

    Private Shared Sub ShowTab(dlg As Form, index As Integer)
        ' Uses the first TabControl found in the dialog.
        AllControls(dlg).OfType(Of TabControl)().First().SelectedIndex = index
    End Sub

    ''' <summary>
    ''' Types the file's path into an import dialog and presses Refresh, as a person may instead of
    ''' Open. (Mono's timer does not tick inside its own Tick, so a dialog opened from a reply
    ''' would wait unanswered.)
    ''' </summary>
    Private Shared Sub TypePath(dlg As Form, file As String)
        AllControls(dlg).OfType(Of TextBox)().First(Function(t) t.Name = "tbFilePath").Text = file
        PressButton(dlg, "Refresh")
    End Sub

    ''' <summary>
    ''' A reply that closes its dialog when it fails, so the failure ends its own test only.
    ''' </summary>
    Private Shared Function ClosingOnFailure(reply As Action(Of Form)) As Action(Of Form)
        Return Sub(d)
                   Try
                       reply(d)
                   Catch
                       ' Closing the dialog lets the modal call under test return. Throw then
                       ' rethrows the same exception, so the test still fails.
                       d.Close()
                       Throw
                   End Try
               End Sub
    End Function

    ''' <summary>
    ''' Presses Import once the reply has returned, so the answerer closes the message it shows.
    ''' </summary>
    Private Shared Sub PressImportLater(dlg As Form)
        dlg.BeginInvoke(Sub() PressButton(dlg, "Import"))
    End Sub

    ''' <summary>
    ''' Fields are in the order OpenBooks assigns them. Emma has no Pages, and its title contains a
    ''' comma, which the CSV export test expects to come out as a colon.
    ''' </summary>
    Private Shared ReadOnly Dune As Object() = {"Dune", 412, 9.99D, #8/1/1965#, True}
    Private Shared ReadOnly Emma As Object() = {"Emma, a novel", DBNull.Value, 5.5D, #12/23/2015#, False}

    <Fact>
    Public Sub CsvImport_ReportsTheBadValueAndStoresTheRows()
        OpenBooks()
        Dim csv As String = Path.Combine(NewFolder(), "books.csv")
        ' Dates are day/month/two-digit year. Emma's row carries the bad Pages value "abc" and the
        ' word "no" in Read.
        IO.File.WriteAllText(csv, "Title,Pages,Price,Published,Read" & vbLf & "Dune,412,9.99,01/08/65,1" & vbLf &
                                  "Emma,abc,5.50,23/12/15,no" & vbLf & "Ulysses,730,12.00,02/02/22,yes" & vbLf)
        Dim errors As New List(Of String)
        Dim imported As Boolean
        Using New DialogAnswerer(ClosingOnFailure(Sub(d)
                                     TypePath(d, csv)
                                     ' Tab index 3 holds the errors grid read below.
                                     ShowTab(d, 3)
                                     For Each r As DataGridViewRow In Grid(d, "dgvErrors").Rows
                                         ' Cells 0, 1 and 4 give the row number, the column and
                                         ' the message. Emma is the second data row, so the
                                         ' expected text starts with "2 Pages".
                                         errors.Add(r.Cells(0).FormattedValue & " " & r.Cells(1).FormattedValue & " " & r.Cells(4).FormattedValue)
                                     Next
                                     PressImportLater(d)
                                 End Sub))
            ' ImportCsv shows the import dialog modally; the reply above answers it and then
            ' presses Import.
            imported = ImportExportHelper.ImportCsv()
        End Using
        ' Read before the database is closed, since Stored needs the open connection string.
        Dim rows As DataTable = Stored(BooksGuid)
        DbManager.LoadDatabase("")
        Assert.True(imported)
        Assert.Equal("2 Pages Integer Number format not recognized!", errors(0))
        ' All three rows are stored, so the bad value was reported without dropping Emma's row.
        Assert.Equal({"Dune", "Emma", "Ulysses"}, rows.AsEnumerable.Select(Function(r) r(Col("Title").ToString)).OrderBy(Function(t) t))
        Assert.Equal(730, rows.Select("[" & Col("Title").ToString & "] = 'Ulysses'")(0)(Col("Pages").ToString))
    End Sub

    <Fact>
    Public Sub SqlImport_TakesTheRowsOfAnotherDatabaseFile()
        ' This first copy is filled with Dune and Emma and becomes the source file. The second
        ' OpenBooks loads an empty copy in its place as the target.
        Dim other As String = OpenBooks(Dune, Emma)
        OpenBooks()
        Using New DialogAnswerer(ClosingOnFailure(Sub(d)
                                     TypePath(d, other)
                                     ' Both files are copies of one template, so Books has the
                                     ' same Guid, and so the same table name, in each.
                                     AllControls(d).OfType(Of ComboBox)().First(Function(c) c.Name = "ComboBoxTable").SelectedValue = BooksGuid.ToString
                                     Dim mapping As DataGridView = Grid(d, "dgvMapping")
                                     For Each r As DataGridViewRow In mapping.Rows
                                         ' Each source cell is edited through its combo box and
                                         ' given the row's ColKey value. Because both files share
                                         ' column Guids, every column is mapped onto itself.
                                         mapping.CurrentCell = r.Cells("ColNameSource")
                                         mapping.BeginEdit(False)
                                         CType(mapping.EditingControl, ComboBox).SelectedItem = r.Cells("ColKey").Value
                                         mapping.EndEdit()
                                     Next
                                     PressImportLater(d)
                                 End Sub))
            Assert.True(ImportExportHelper.ImportSql())
        End Using
        Dim rows As DataTable = Stored(BooksGuid)
        DbManager.LoadDatabase("")
        Assert.Equal({"Dune", "Emma, a novel"}, rows.AsEnumerable.Select(Function(r) r(Col("Title").ToString)).OrderBy(Function(t) t))
        Assert.Equal(9.99D, rows.Select("[" & Col("Title").ToString & "] = 'Dune'")(0)(Col("Price").ToString))
    End Sub

    <Fact>
    Public Sub CsvExport_WritesTheListsRowsAndItsCalculatedColumn()
        OpenBooks(Dune, Emma)
        Dim csv As String = Path.Combine(NewFolder(), "out.csv")
        ' ChooseFile answers the save dialog with the given path.
        Using New DialogAnswerer(Sub(d) ChooseFile(d, csv))
            ImportExportHelper.ExportCsv()
        End Using
        DbManager.LoadDatabase("")
        Dim lines As String() = IO.File.ReadAllLines(csv)
        ' Columns are joined with a comma and a space, and the calculated Twice is written as
        ' well.
        Assert.Equal("Title, Pages, Price, Published, Read, Twice", lines(0))
        ' Dune gives 412 × 2 = 824 for Twice, while Emma has no Pages and so no Twice. Read is
        ' written as 1 or 0, and dates as year/month/day with time. Lines are sorted because row
        ' order is not fixed.
        Assert.Equal({"Dune, 412, 9.99, 1965/08/01 00:00, 1, 824", "Emma: a novel, , 5.5, 2015/12/23 00:00, 0, "}, lines.Skip(1).OrderBy(Function(l) l))
    End Sub

    <Fact>
    Public Sub CsvExport_Cancelled_WritesNothing()
        OpenBooks(Dune)
        Dim csv As String = Path.Combine(NewFolder(), "out.csv")
        Using New DialogAnswerer(Sub(d)
                                     ' The one editable combo box in the save dialog is its
                                     ' file-name box; a path is typed in before Cancel.
                                     AllControls(d).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = csv
                                     PressButton(d, "Cancel")
                                 End Sub)
            ImportExportHelper.ExportCsv()
        End Using
        DbManager.LoadDatabase("")
        Assert.False(IO.File.Exists(csv))
    End Sub

    <Fact>
    Public Sub Print_BuildsTheGridsSheetAndSendsItToThePrinter()
        OpenBooks(Dune)
        Using a As New DialogAnswerer(Sub(d) PressButton(d, "OK"))
            ClickItem(MainWindow.Ribbons.tsbtnPrintList)
            ' Exactly one dialog, the print dialog, is shown.
            Assert.Single(a.Seen)
        End Using
        DbManager.LoadDatabase("")
        ' A one-space title and no subtitle put the headers on row 3, after the margin column.
        Assert.Equal("Title", PublishToExcelClass.sheet.Cells(3, 1).Value)
        Assert.Equal("Dune", PublishToExcelClass.sheet.Cells(4, 1).Value)
        ' Pages, the second column, is kept as a number.
        Assert.Equal(412, PublishToExcelClass.sheet.Cells(4, 2).Value)
    End Sub

    <Theory>
    <InlineData("xlsx")>
    <InlineData("xls")>
    Public Sub Publish_SavesTheGridAsAWorkbook(ext As String)
        OpenBooks(Dune)
        ' No title, as at the start; a print leaves a title of one space behind.
        PublishToExcelClass.Title = ""
        Dim file As String = Path.Combine(NewFolder(), "books." & ext)
        Using New DialogAnswerer(Sub(d) ChooseFile(d, file))
            ClickItem(MainWindow.Ribbons.tsbtnPublishListToExcel)
        End Using
        DbManager.LoadDatabase("")
        Using s As New FileStream(file, FileMode.Open)
            ' WorkbookFactory reads both the xlsx and the xls form, so one check serves both cases
            ' of the theory.
            Dim sheet As NPOI.SS.UserModel.ISheet = NPOI.SS.UserModel.WorkbookFactory.Create(s).GetSheetAt(0)
            ' NPOI rows are zero-based. The header is on row 1 and the data starts on row 2, with
            ' column 0 left empty.
            Dim header As NPOI.SS.UserModel.IRow = sheet.GetRow(1)
            Assert.Equal({"Title", "Pages", "Price", "Published", "Read", "Notes", "Twice"}, header.Cells.Select(Function(c) c.StringCellValue))
            Assert.Equal("Dune", sheet.GetRow(2).GetCell(1).StringCellValue)
            ' Price lands in column 3 as a number and Published in column 4 as a date cell.
            Assert.Equal(9.99, sheet.GetRow(2).GetCell(3).NumericCellValue)
            Assert.Equal(#8/1/1965#, sheet.GetRow(2).GetCell(4).DateCellValue)
        End Using
    End Sub

    <Fact>
    Public Sub Publish_StopsAtTheFreeModesRowLimitAndSaysSo()
        ' 160 books, each with a title only.
        OpenBooks(Enumerable.Range(1, 160).Select(Function(i) New Object() {"Book " & i}).ToArray)
        Dim file As String = Path.Combine(NewFolder(), "many.xlsx")
        ' The first reply closes the message and the second answers the save dialog that follows
        ' it.
        Using a As New DialogAnswerer(Sub(m) m.Close(), Sub(d) ChooseFile(d, file))
            ClickItem(MainWindow.Ribbons.tsbtnPublishListToExcel)
            ' One message, titled with the program's name, comes before the save dialog.
            Assert.Equal(2, a.Seen.Count)
            Assert.Equal("QBase: ", a.Seen(0))
        End Using
        DbManager.LoadDatabase("")
        Using s As New FileStream(file, FileMode.Open)
            ' LastRowNum is zero-based, so 149 shows that the sheet stops short of the rows all
            ' 160 books would need.
            Assert.Equal(149, NPOI.SS.UserModel.WorkbookFactory.Create(s).GetSheetAt(0).LastRowNum)
        End Using
    End Sub

    ''' <summary>
    ''' Sets both hot keys' lists and fields in Settings ▸ Hot keys and confirms with OK.
    ''' </summary>
    Private Shared Sub SetHotKeys()
        Using New DialogAnswerer(ClosingOnFailure(Sub(d)
                                     ' Switches the settings form to its Hot keys page before the
                                     ' fields on it are set.
                                     ClickItem(DirectCast(d, SettingsForm).tsbtnHotKeys)
                                     With DirectCast(d, SettingsForm).PageHotKeys
                                         .chkUse1.Checked = True
                                         ' Key 1 targets the Notes field of Books, and key 2 the
                                         ' Shot field of Clips.
                                         .cbList1.SelectedValue = BooksGuid
                                         .cbField1.SelectedValue = Col("Notes")
                                         .chkUse2.Checked = True
                                         .cbList2.SelectedValue = ClipsGuid
                                         .cbField2.SelectedValue = Col("Shot")
                                     End With
                                     PressButton(d, "OK")
                                 End Sub))
            ' PerformClick opens the settings form modally; the reply above fills it in and
            ' confirms.
            MainWindow.tsbtnSettings.PerformClick()
        End Using
    End Sub

    Private Shared Sub Press(hotKey As qbInteraction.HotKeysHelper.HotKeyConfig)
        ' Calls the non-public shared handler by reflection with the key's name, running what the
        ' key press runs without a real system-wide key.
        GetType(qbInteraction.HotKeysHelper).GetMethod("InformAboutHotKeyEvent", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, {hotKey.HotKeyName})
    End Sub

    <Fact>
    Public Sub HotKey_PutsTheCopiedSelectionIntoTheConfiguredNote()
        OpenBooks()
        SetHotKeys()
        Clipboard.SetText("copied elsewhere")
        ' Key 1 takes the clipboard text into Books' Notes field.
        Press(qbInteraction.HotKeysHelper.HotKey1)
        Dim rows As DataTable = Stored(BooksGuid)
        Dim notes As New BizSqlHelpers.SqlCeTableHelper(DbManager.DbConnStr, "Attachments", False, True)
        ' Only attachments of the Notes column are loaded.
        notes.FillByParam("AttColGuid", Col("Notes"), True)
        DbManager.LoadDatabase("")
        Assert.Equal("copied elsewhere", rows.Rows(0)(Col("Notes").ToString))
        ' The attachment is tied to the same row that holds the text.
        Assert.Equal(rows.Rows(0)("RowGuid"), notes.DataTable.Rows(0)("AttRowGuid"))
        ' Only checks that the stored bytes, read as ASCII, contain the text.
        Assert.Contains("copied elsewhere", System.Text.Encoding.ASCII.GetString(CType(notes.DataTable.Rows(0)("AttContentBytes"), Byte())))
    End Sub

    <Fact>
    Public Sub HotKey_PutsACapturedRegionIntoTheSecondKeysList()
        OpenBooks()
        SetHotKeys()
        ' Enter before any area is dragged stores nothing.
        Using New DialogAnswerer(ClosingOnFailure(Sub(d) GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(d, {New KeyEventArgs(Keys.Enter)})))
            Press(qbInteraction.HotKeysHelper.HotKey2)
        End Using
        Assert.Empty(Stored(ClipsGuid).Rows)
        Using New DialogAnswerer(ClosingOnFailure(Sub(d)
                                     ' A left-button drag from (5,5) to (60,40), then Enter to
                                     ' confirm the area.
                                     For Each e As Object() In {New Object() {"OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)},
                                                                New Object() {"OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 60, 40, 0)},
                                                                New Object() {"OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 60, 40, 0)},
                                                                New Object() {"OnKeyDown", New KeyEventArgs(Keys.Enter)}}
                                         GetType(Control).GetMethod(CStr(e(0)), BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(d, {e(1)})
                                     Next
                                 End Sub))
            Press(qbInteraction.HotKeysHelper.HotKey2)
        End Using
        Dim rows As DataTable = Stored(ClipsGuid)
        Dim pictures As New BizSqlHelpers.SqlCeTableHelper(DbManager.DbConnStr, "Attachments", False, True)
        pictures.FillByParam("AttColGuid", Col("Shot"), True)
        DbManager.LoadDatabase("")
        ' The picture is kept where the entry form reads it, with a small preview in the row.
        Assert.Equal(rows.Rows(0)("RowGuid"), pictures.DataTable.Rows(0)("AttRowGuid"))
        Using shot As Image = DocListView.StreamConvertHelper.BytesToImage(CType(pictures.DataTable.Rows(0)("AttContentBytes"), Byte()))
            ' The picture matches the dragged area: 60 − 5 = 55 wide and 40 − 5 = 35 high.
            Assert.Equal(New Size(55, 35), shot.Size)
        End Using
        Using preview As Image = DocListView.StreamConvertHelper.BytesToImage(CType(rows.Rows(0)(Col("Shot").ToString), Byte()))
            ' The row's own Shot field holds a 32 by 32 preview.
            Assert.Equal(New Size(32, 32), preview.Size)
        End Using
    End Sub

End Class
