''' <summary>
''' The list grid on one database made through the program: a list of items with text,
''' number, money, date, check box, category, id, image, note, calculated and linked-entries
''' columns, whose default view sorts by name, drops negative quantities, colours rows by their
''' status and makes done rows bold; and a list of parts the items link to.
''' </summary>
Public Class ListGridTests
    Implements IClassFixture(Of ListGridTests.ItemsDb)

    ''' <summary>
    ''' Made once for the class and closed at its end. The lists are made as the object tree and
    ''' the list designer leave them: ColInfo rows, their columns through ListSchemaHelper, and the
    ''' default view's grid columns, one card and its fields.
    ''' </summary>
    Public Class ItemsDb
        Implements IDisposable

        Public ReadOnly DbPath As String = Path.Combine(NewFolder(), "Items.qbd")
        Public ReadOnly ItemsGuid, PartsGuid, ThingsGuid As Guid
        Public ReadOnly Col As New Dictionary(Of String, Guid)

        Public Sub New()
            Dim w As MainWindow = TestSupport.MainWindow()
            CreateDatabase(DbPath)
            DbManager.LoadDatabase(DbPath)
            ObjectTreeEngine.AddCatList()
            w.TreeViewExtObjects.SelectedNode.EndEdit(True)
            Dim cats As Guid = CType(TreeData.dtCatListInfo.Rows(0)("CatListGUID"), Guid)
            Dim openItem As Guid = Guid.NewGuid, doneItem As Guid = Guid.NewGuid
            Insert("CategoriesAndChecklists", {openItem, cats, "Open", 1, Color.White.ToArgb}, {doneItem, cats, "Done", 2, Color.LightGreen.ToArgb})

            PartsGuid = AddList("Parts", Sub(r) Return, "Part", ColTypesEnum.Text)
            ' A list that holds no row yet.
            ThingsGuid = AddList("Things", Sub(r) Return, "Thing", ColTypesEnum.Text)
            ItemsGuid = AddList("Items",
                Sub(rows)
                    rows.Find(Col("Status"))("ColLinkedList") = cats
                    rows.Find(Col("No"))("ColIdSeed") = 1
                    rows.Find(Col("No"))("ColIdIncrement") = 1
                    rows.Find(Col("No"))("ColIdLastVal") = -1
                    rows.Find(Col("Total"))("ColFormula") = String.Format("[{0}] * [{1}]", Col("Qty"), Col("Price"))
                    rows.Find(Col("Days"))("ColFormula") = String.Format("DDays([{0}], [{1}])", Col("Start"), Col("Due"))
                    rows.Find(Col("Parts"))("ColLinkedList") = PartsGuid
                End Sub,
                "Name", ColTypesEnum.Text, "Qty", ColTypesEnum.Int4, "Price", ColTypesEnum.Money, "Start", ColTypesEnum.DateTime,
                "Due", ColTypesEnum.DateTime, "Done", ColTypesEnum.CheckBox, "Status", ColTypesEnum.Category, "No", ColTypesEnum.Id,
                "Photo", ColTypesEnum.Image, "Total", ColTypesEnum.Calculation, "Days", ColTypesEnum.Calculation,
                "Memo", ColTypesEnum.Note, "Parts", ColTypesEnum.LinkToEntries)
            ' The parts' card gets the field of the items linking to them, which the schema change made.
            Dim itemCols As New ListData(DbManager.DbConnStr, ItemsGuid, False, True)
            itemCols.FeedColInfo(False)
            Col("Link to Items") = CType(itemCols.dtColInfo.Rows.Find(Col("Parts"))("ColLinkedColumn"), Guid)
            Dim card As Object = New ListData(DbManager.DbConnStr, PartsGuid, True, True).dtCardInfo.Rows(0)("CardGUID")
            Insert("FieldViewInfo", {Col("Link to Items"), PartsGuid, PartsGuid, card, 9, True, True, False, 0, 100, 200, 0, ItemsGuid})

            Dim v As DataRow = TreeData.dtViewInfo.Rows.Find(ItemsGuid)
            v("ViewSort") = String.Format("[{0}] ASC", Col("Name"))
            v("ViewSortYN") = True
            v("ViewFilter") = String.Format("([{0}] >= 0)", Col("Qty"))
            v("ViewFilterYN") = True
            v("ViewRowColorByColGuid") = Col("Status")
            TreeData.UpdateMasterData()
            ' A rule made bold only: the formatting page stores white for the colours not picked.
            Insert("FormattingInfo", {ItemsGuid, 1, ItemsGuid, "Done", True, False, Color.White.ToArgb, Color.White.ToArgb, False, "", String.Format("[{0}] = True", Col("Done"))})
            ' Name, Qty, Price, Start, Due, Done, Status, No, Photo, Memo
            Insert(ItemsGuid.ToString, {Guid.NewGuid, "pear", 3, 1.5D, #1/1/2024#, #1/31/2024#, True, doneItem, Nothing, Nothing, "ripe and sweet"},
                   {Guid.NewGuid, "apple", 2, 2.25D, #3/1/2024#, #3/11/2024#, False, openItem},
                   {Guid.NewGuid, "lost", -1, 1D, #3/1/2024#, #3/2/2024#, False, openItem})
            Insert(PartsGuid.ToString, {Guid.NewGuid, "bolt"}, {Guid.NewGuid, "nut"})
        End Sub

        Private Shared Sub Insert(ByVal table As String, ByVal ParamArray rows As Object()())
            Using th As New BizSqlHelpers.SqlCeTableHelper(DbManager.DbConnStr, table, False, True)
                th.LoadDataTableSchema()
                For Each r As Object() In rows
                    th.DataTable.Rows.Add(r)
                Next
                th.Update()
            End Using
        End Sub

        ''' <summary>
        ''' A new list from the object tree, named, with these name and type pairs as its columns;
        ''' setup sets what the designer's properties would before the schema changes are made.
        ''' </summary>
        Private Function AddList(ByVal name As String, ByVal setup As Action(Of DataRowCollection), ByVal ParamArray cols As Object()) As Guid
            Dim w As MainWindow = TestSupport.MainWindow()
            ObjectTreeEngine.AddList()
            w.TreeViewExtObjects.SelectedNode.EndEdit(True)
            Dim listGuid As Guid = CType(w.TreeViewExtObjects.SelectedNode.Tag, ObjectTreeEngine.ObjectNodeInfo).ObjectGUID
            w.TreeViewExtObjects.SelectedNode.Text = name
            TreeData.dtListInfo.Rows.Find(listGuid)("ListName") = name
            TreeData.UpdateMasterData()
            Using lsh As New ListSchemaHelper(DbManager.DbConnStr, listGuid)
                Dim before As DataTable = lsh.dtColInfo.Copy
                For i As Integer = 0 To cols.Length - 1 Step 2
                    Col(CStr(cols(i))) = Guid.NewGuid
                    lsh.dtColInfo.Rows.Add(Col(CStr(cols(i))), listGuid, cols(i), CInt(cols(i + 1)), i \ 2)
                Next
                setup(lsh.dtColInfo.Rows)
                Assert.True(lsh.ImplementSchemaChanges(before))
            End Using
            Dim card As Guid = Guid.NewGuid
            Insert("CardInfo", {card, listGuid, listGuid, "General", 1})
            Dim ld As New ListData(DbManager.DbConnStr, listGuid, False, True)
            ld.FeedColInfo(True)
            For Each cir As DataRow In ld.dtColInfo.Rows
                Dim t As ColTypesEnum = CType(cir("ColType"), ColTypesEnum)
                Insert("ColViewInfo", {cir("ColGuid"), listGuid, listGuid, cir("ColOrder"), 60, True})
                ' The designer's sizes for a new field: a whole line, a check box 200 wide, a note
                ' 200 high; a linked field shows the linked list's default view.
                Insert("FieldViewInfo", {cir("ColGuid"), listGuid, listGuid, card, cir("ColOrder"), True, True, False, If(t = ColTypesEnum.CheckBox, 200, 0),
                                         If(t = ColTypesEnum.CheckBox, 0, 100), If(t = ColTypesEnum.Note, 200, 50), 0, If(t = ColTypesEnum.LinkToEntries, cir("ColLinkedList"), Nothing)})
            Next
            Return listGuid
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            DbManager.LoadDatabase("")
        End Sub
    End Class

    Private ReadOnly Db As ItemsDb
    Private ReadOnly w As MainWindow = TestSupport.MainWindow()

    Public Sub New(ByVal db As ItemsDb)
        Me.Db = db
    End Sub

    ''' <summary>
    ''' Selects a list in the object tree, as a click does, and waits for its rows.
    ''' </summary>
    Private Function OpenList(ByVal listGuid As Guid) As ListViewControl
        ' A message nobody expects, such as a failed load's, is closed rather than waited on.
        Using New DialogAnswerer()
            w.TreeViewExtObjects.SelectedNode = Nothing
            w.TreeViewExtObjects.SelectedNode = w.TreeViewExtObjects.Nodes("Lists").Nodes(listGuid.ToString)
            Return Loaded(w.MyListViewCtrl)
        End Using
    End Function

    Private Shared Function Loaded(ByVal lvc As ListViewControl) As ListViewControl
        Dim until As Date = Now.AddSeconds(20)
        Do
            Pump(10)
        Loop While lvc.MyEngine.BW.IsBusy AndAlso Now < until
        Pump(10)
        Return lvc
    End Function

    Private Shared Sub Pump(ByVal ms As Integer)
        Dim until As Date = Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop While Now < until
    End Sub

    ''' <summary>The grid's shown values of one column, top to bottom.</summary>
    Private Function Shown(ByVal lvc As ListViewControl, ByVal colName As String) As String()
        Return (From r As DataGridViewRow In lvc.MyDGV.Rows Select CStr(r.Cells(Db.Col(colName).ToString).FormattedValue)).ToArray
    End Function

    ''' <summary>
    ''' The style a cell is painted with: the grid raises CellFormatting on a copy of its inherited style.
    ''' </summary>
    Private Function Painted(ByVal lvc As ListViewControl, ByVal colName As String, ByVal rowIx As Integer) As DataGridViewCellFormattingEventArgs
        Dim cell As DataGridViewCell = lvc.MyDGV(Db.Col(colName).ToString, rowIx)
        Dim e As New DataGridViewCellFormattingEventArgs(cell.ColumnIndex, rowIx, cell.Value, GetType(String), cell.InheritedStyle.Clone)
        GetType(DataGridView).GetMethod("OnCellFormatting", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(lvc.MyDGV, {e})
        Return e
    End Function

    <Fact>
    Public Sub AViewShowsItsColumnsSortFilterColoursAndRules()
        Dim lvc As ListViewControl = OpenList(Db.ItemsGuid)
        Assert.Equal({"Name", "Qty", "Price", "Start", "Due", "Done", "Status", "No", "Photo", "Total", "Days", "Memo", "Parts"},
                     (From c As DataGridViewColumn In lvc.MyDGV.Columns Where c.Visible Select c.HeaderText).ToArray)
        Assert.Equal({"apple", "pear"}, Shown(lvc, "Name").Where(Function(n) {"apple", "pear", "lost"}.Contains(n)))
        Assert.Equal("Done", Painted(lvc, "Status", RowOf(lvc, "pear")).Value)
        Dim pear As DataGridViewCellStyle = Painted(lvc, "Name", RowOf(lvc, "pear")).CellStyle
        Assert.Equal(Color.LightGreen.ToArgb, pear.BackColor.ToArgb)
        Assert.True(pear.Font.Bold)
        Assert.NotEqual(Color.White.ToArgb, pear.ForeColor.ToArgb)
        Assert.False(Painted(lvc, "Name", RowOf(lvc, "apple")).CellStyle.Font.Bold)
    End Sub

    Private Function Field(Of T As Control)(ByVal form As Control, ByVal colName As String) As T
        Return AllControls(form).OfType(Of T)().First(Function(c) c.Name = Db.Col(colName).ToString)
    End Function

    Private Function RowOf(ByVal lvc As ListViewControl, ByVal name As String) As Integer
        Return Array.IndexOf(Shown(lvc, "Name"), name)
    End Function

    ''' <summary>The entry of that name as the database holds it.</summary>
    Private Function Stored(ByVal name As String) As DataRow
        Dim th As New BizSqlHelpers.SqlCeTableHelper(DbManager.DbConnStr, Db.ItemsGuid.ToString, False, True)
        th.FillByParam(Db.Col("Name").ToString, name, True)
        Return th.DataTable.Rows.Cast(Of DataRow).FirstOrDefault
    End Function

    Private Sub Fill(ByVal f As Form, ByVal name As String, ByVal qty As Integer, ByVal price As Decimal)
        Field(Of TextFieldControl)(f, "Name").value = name
        Field(Of NumFieldControl)(f, "Qty").ValueInt = qty
        Field(Of NumFieldControl)(f, "Price").ValueMoney = price
    End Sub

    <Fact>
    Public Sub EntriesAddedWithBothButtonsAreThereAfterReopening()
        ' The first Add Row of an empty list takes what is typed, as the later ones do.
        Dim lvc As ListViewControl = OpenList(Db.ThingsGuid)
        w.TreeViewExtObjects.Focus()
        ClickItem(w.Ribbons.tsbtnAddRow)
        Assert.True(lvc.MyDGV.EditingControl.Focused)
        lvc.MyDGV.EditingControl.Text = "bag"
        lvc.MyDGV.EndEdit()
        Pump(100)
        lvc = OpenList(Db.ItemsGuid)
        Using New DialogAnswerer(Sub(f)
                                     Fill(f, "kiwi", 4, 0.5D)
                                     PressButton(f, "OK")
                                 End Sub)
            ClickItem(w.Ribbons.tsbtnAddItem)
        End Using
        ' The list was chosen in the object tree, which keeps the focus until Add Row.
        w.TreeViewExtObjects.Focus()
        ClickItem(w.Ribbons.tsbtnAddRow)
        ' What the user types next goes into the new row's first cell.
        Assert.True(lvc.MyDGV.EditingControl.Focused)
        lvc.MyDGV.EditingControl.Text = "fig"
        lvc.MyDGV.CurrentCell = lvc.MyDGV(Db.Col("Qty").ToString, lvc.MyDGV.CurrentRow.Index)
        lvc.MyDGV.BeginEdit(True)
        lvc.MyDGV.EditingControl.Text = "2"
        lvc.MyDGV.EndEdit()
        Pump(100)
        DbManager.LoadDatabase("")
        DbManager.LoadDatabase(Db.DbPath)
        lvc = OpenList(Db.ItemsGuid)
        Assert.Equal("2.0", Shown(lvc, "Total")(RowOf(lvc, "kiwi")))
        Assert.Equal("2", Shown(lvc, "Qty")(RowOf(lvc, "fig")))
        Assert.Equal({"bag"}, Shown(OpenList(Db.ThingsGuid), "Thing"))
    End Sub

    <Fact>
    Public Sub IdsCountUpAndAnEntryCancelledGivesItsIdBack()
        Dim lvc As ListViewControl = OpenList(Db.ItemsGuid)
        Dim id As Func(Of Long) = Function() CLng(lvc.MyDGV(Db.Col("No").ToString, lvc.MyDGV.CurrentRow.Index).Value)
        lvc.AddRecord(True)
        Dim first As Long = id()
        Using New DialogAnswerer(Sub(f) PressButton(f, "Cancel"))
            lvc.AddRecord(False)
        End Using
        lvc.AddRecord(True)
        lvc.MyDGV.CancelEdit()
        Assert.Equal(first + 1, id())
        Dim ld As New ListData(DbManager.DbConnStr, Db.ItemsGuid, False, True)
        ld.FeedColInfo(False)
        Assert.Equal(first + 1, CLng(ld.dtColInfo.Rows.Find(Db.Col("No"))("ColIdLastVal")))
    End Sub

    <Fact>
    Public Sub EditItemChangesAnEntryAndDeleteEntryRemovesIt()
        Dim lvc As ListViewControl = OpenList(Db.ItemsGuid)
        Using New DialogAnswerer(Sub(f)
                                     Fill(f, "quince", 1, 1D)
                                     PressButton(f, "OK")
                                 End Sub,
                                 Sub(f)
                                     Fill(f, "plum", 1, 1D)
                                     PressButton(f, "OK")
                                 End Sub)
            ClickItem(w.Ribbons.tsbtnAddItem)
            ClickItem(w.Ribbons.tsbtnAddItem)
        End Using
        Using New DialogAnswerer(Sub(f)
                                     Field(Of NumFieldControl)(f, "Qty").ValueInt = 6
                                     PressButton(f, "OK")
                                 End Sub)
            ClickItem(w.Ribbons.tsbtnEditItem)
        End Using
        Assert.Equal("6", Shown(lvc, "Total")(RowOf(lvc, "plum")))
        Assert.Equal(6, Stored("plum")(Db.Col("Qty").ToString))
        ' A cell of each of two rows is selected: both entries go, the others stay.
        lvc.MyDGV.ClearSelection()
        lvc.MyDGV(Db.Col("Name").ToString, RowOf(lvc, "plum")).Selected = True
        lvc.MyDGV(Db.Col("Qty").ToString, RowOf(lvc, "quince")).Selected = True
        Using New DialogAnswerer(Sub(f) PressButton(f, "Yes"))
            ClickItem(w.Ribbons.tsbtnDelItem)
        End Using
        Assert.Equal({-1, -1}, {RowOf(lvc, "plum"), RowOf(lvc, "quince")})
        Assert.Null(Stored("plum"))
        Assert.Null(Stored("quince"))
        Assert.NotNull(Stored("apple"))
    End Sub

    <Fact>
    Public Sub ThePaneShowsTheSelectedEntryAndAcceptsOrCancelsItsEdit()
        Dim lvc As ListViewControl = OpenList(Db.ItemsGuid)
        lvc.MyDGV.CurrentCell = lvc.MyDGV(Db.Col("Name").ToString, RowOf(lvc, "pear"))
        Pump(50)
        Dim pane As ListEntryForm = w.MyPreviewer
        Assert.Equal("pear", Field(Of TextFieldControl)(pane, "Name").value)
        pane.tsbtnEditMode.PerformClick()
        Field(Of NumFieldControl)(pane, "Qty").ValueInt = 5
        pane.tsbtnCancelChanges.PerformClick()
        Assert.Equal(3, Field(Of NumFieldControl)(pane, "Qty").ValueInt)
        pane.tsbtnEditMode.PerformClick()
        Field(Of NumFieldControl)(pane, "Qty").ValueInt = 4
        pane.tsbtnAcceptChanges.PerformClick()
        Assert.Equal("6.0", Shown(lvc, "Total")(RowOf(lvc, "pear")))
        Assert.Equal(4, Stored("pear")(Db.Col("Qty").ToString))
    End Sub

    <Fact>
    Public Sub ASearchFindsAWordInOneEntryOfSeveral()
        Dim lvc As ListViewControl = OpenList(Db.ItemsGuid)
        w.Ribbons.tsTextBoxFind.Text = "APPL"
        Assert.Equal({"apple"}, Shown(lvc, "Name"))
        ' The search engine's worker, after its delay, adds no entry whose note lacks the word.
        Dim searched As Date = Now.AddSeconds(10)
        Do
            Pump(50)
        Loop Until w.tsslStatus.Text = "Ready" OrElse Now > searched
        Assert.Equal({"apple"}, Shown(lvc, "Name"))
        ' A word in a note only is found by the search engine's worker, after its delay.
        w.Ribbons.tsTextBoxFind.Text = "sweet"
        Dim until As Date = Now.AddSeconds(10)
        Do
            Pump(50)
        Loop Until Shown(lvc, "Name").Length > 0 OrElse Now > until
        Assert.Equal({"pear"}, Shown(lvc, "Name"))
        w.Ribbons.tsbtnClear.PerformClick()
        Assert.Contains("apple", Shown(lvc, "Name"))
        ' The VIEW ribbon's box and clear button work as HOME's.
        w.Ribbons.tsTextBoxFind2.Text = "PEA"
        Assert.Equal({"pear"}, Shown(lvc, "Name"))
        w.Ribbons.tsbtnClear2.PerformClick()
        Assert.Contains("apple", Shown(lvc, "Name"))
    End Sub

    ''' <summary>
    ''' The status bar's totals line while the view's Totals Line is on: the aggregates of the
    ''' selected cells, where a text cell counts but adds no number. Off, the line is hidden.
    ''' </summary>
    <Fact>
    Public Sub TheTotalsLineSumsTheSelectedCellsWhileTheViewAsksForIt()
        Dim view As DataRow = TreeData.dtViewInfo.Rows.Find(Db.ItemsGuid)
        Dim lvc As ListViewControl = Nothing
        ' Adds a cell to the selection as a Ctrl+click does.
        Dim pick As Action(Of String, String) = Sub(col, name) GetType(DataGridView).GetMethod("SetSelectedCellCore", BindingFlags.NonPublic Or BindingFlags.Instance).
            Invoke(lvc.MyDGV, {lvc.MyDGV.Columns(Db.Col(col).ToString).Index, RowOf(lvc, name), True})
        view("ViewTotalsYN") = True
        Try
            lvc = OpenList(Db.ItemsGuid)
            lvc.MyDGV.ClearSelection()
            pick("Qty", "apple")
            pick("Qty", "pear")
            pick("Name", "pear")
            Assert.True(w.tsslblAggregates.Visible)
            Assert.Equal(String.Format(CStr(w.tsslblAggregates.Tag), 2, 3, 2.5, 3, 2, 5), w.tsslblAggregates.Text)
        Finally
            view("ViewTotalsYN") = False
        End Try
        lvc = OpenList(Db.ItemsGuid)
        pick("Qty", "apple")
        Assert.False(w.tsslblAggregates.Visible)
    End Sub

    <Fact>
    Public Sub CalculatedColumnsMultiplyAndCountDays()
        Dim lvc As ListViewControl = OpenList(Db.ItemsGuid)
        Assert.Equal("4.50", Shown(lvc, "Total")(RowOf(lvc, "apple")))
        Assert.Equal("10", Shown(lvc, "Days")(RowOf(lvc, "apple")))
    End Sub

    ''' <summary>
    ''' Today and the dates the date functions make reach DDays as dates from a column do; a
    ''' formula that can't be worked out, or names an empty value, leaves its cell empty.
    ''' </summary>
    <Fact>
    Public Sub FormulasUseTodayThroughTheDateFunctionsAndFailToEmpty()
        Dim d As Guid = Guid.NewGuid, n As Guid = Guid.NewGuid
        Dim colInfo As New DataTable
        colInfo.Columns.Add("ColGuid", GetType(Guid))
        colInfo.Columns.Add("ColType", GetType(Integer))
        colInfo.Rows.Add(d, ColTypesEnum.DateTime)
        colInfo.Rows.Add(n, ColTypesEnum.Calculation)
        Dim dt As New DataTable
        dt.Columns.Add(d.ToString, GetType(Date))
        dt.Columns.Add(n.ToString, GetType(Decimal))
        Dim dr As DataRow = dt.Rows.Add(Date.Today, DBNull.Value)
        Dim calc As New ComputedColumnHelper
        Assert.Equal(ComputeResultEnum.OK, calc.Compute(dr, colInfo, n, String.Format("DDays([{0}], AddDays(Today(), 3)) + DDays(Today(), TodayPlus(2))", d)))
        Assert.Equal(5D, dr(n.ToString))
        Assert.Equal(ComputeResultEnum.Err1, calc.Compute(dr, colInfo, n, String.Format("[{0}] * 2", d)))
        Assert.Equal(DBNull.Value, dr(n.ToString))
        dr(d.ToString) = DBNull.Value
        Assert.Equal(ComputeResultEnum.Err1, calc.Compute(dr, colInfo, n, String.Format("DDays([{0}], Today())", d)))
    End Sub

    ''' <summary>
    ''' A calculated column is not in the database: a view filter naming one is applied to the
    ''' loaded rows, and the free search narrows them further.
    ''' </summary>
    <Fact>
    Public Sub AViewFilterOnACalculatedColumnIsAppliedToTheLoadedRows()
        Dim v As DataRow = TreeData.dtViewInfo.Rows.Find(Db.ItemsGuid)
        Dim before As Object = v("ViewFilter")
        v("ViewFilter") = String.Format("[{0}] > 4.4", Db.Col("Total"))
        Try
            Dim lvc As ListViewControl = OpenList(Db.ItemsGuid)
            Assert.Contains("apple", Shown(lvc, "Name"))
            Assert.All(Shown(lvc, "Total"), Sub(t) Assert.True(Decimal.Parse(t) > 4.4D))
            w.Ribbons.tsTextBoxFind.Text = "pp"
            Assert.Equal({"apple"}, Shown(lvc, "Name"))
            w.Ribbons.tsbtnClear.PerformClick()
        Finally
            v("ViewFilter") = before
        End Try
    End Sub

    <Fact>
    Public Sub ADateEditedInTheGridIsSavedAndCountedAgain()
        Dim lvc As ListViewControl = OpenList(Db.ItemsGuid)
        Dim pear As Integer = RowOf(lvc, "pear")
        lvc.MyDGV.CurrentCell = lvc.MyDGV(Db.Col("Due").ToString, pear)
        lvc.MyDGV.BeginEdit(True)
        CType(lvc.MyDGV.EditingControl, DateTimePicker).Value = #2/10/2024#
        lvc.MyDGV.EndEdit()
        Pump(100)
        Assert.Equal("40", Shown(lvc, "Days")(pear))
        Assert.Equal(#2/10/2024#, Stored("pear")(Db.Col("Due").ToString))
    End Sub

    <Fact>
    Public Sub APictureChosenInThePaneShowsInItsImageColumn()
        Dim lvc As ListViewControl = OpenList(Db.ItemsGuid)
        lvc.MyDGV.CurrentCell = lvc.MyDGV(Db.Col("Name").ToString, RowOf(lvc, "apple"))
        Pump(50)
        Dim pic As String = Path.Combine(NewFolder(), "pic.png")
        Using b As New Bitmap(40, 30)
            b.Save(pic, Imaging.ImageFormat.Png)
        End Using
        w.MyPreviewer.tsbtnEditMode.PerformClick()
        Using New DialogAnswerer(Sub(d) ChooseFile(d, pic))
            Field(Of PictureFieldControl)(w.MyPreviewer, "Photo").OpenImageFile()
        End Using
        w.MyPreviewer.tsbtnAcceptChanges.PerformClick()
        Assert.IsAssignableFrom(Of Image)(Painted(lvc, "Photo", RowOf(lvc, "apple")).Value)
        Assert.IsType(Of Byte())(Stored("apple")(Db.Col("Photo").ToString))
    End Sub

    ''' <summary>
    ''' The selector's lower grid hands a part to the upper one; the entry keeps it, its sub-list
    ''' column sums it up, and the part's linked-list field shows the entry.
    ''' </summary>
    <Fact>
    Public Sub APartPickedInTheSelectorShowsInTheSubListColumnAndTheLinkedListField()
        Dim lvc As ListViewControl = OpenList(Db.ItemsGuid)
        lvc.MyDGV.CurrentCell = lvc.MyDGV(Db.Col("Name").ToString, RowOf(lvc, "apple"))
        Dim appleGuid As Guid = CType(lvc.MyDGV(ListEngine.RowGuidColName, RowOf(lvc, "apple")).Value, Guid)
        ' The selector is opened from the entry dialog's own loop, where the answerer reaches it.
        Using New DialogAnswerer(Sub(f) f.BeginInvoke(Sub()
                                                          Field(Of LinkedEntriesFieldControl)(f, "Parts").MyGridPanel.tsbtnAdd.PerformClick()
                                                          PressButton(f, "OK")
                                                      End Sub),
                                 Sub(f)
                                     Dim sel As LinkedEntriesSelectorForm = CType(f, LinkedEntriesSelectorForm)
                                     Dim all As DataGridView = Loaded(sel.MyLVC2).MyDGV
                                     Dim bolt As Integer = (From r As DataGridViewRow In all.Rows Where CStr(r.Cells(Db.Col("Part").ToString).Value) = "bolt" Select r.Index).First
                                     GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(all, {New DataGridViewCellEventArgs(all.Columns("SelectorBtn").Index, bolt)})
                                     Loaded(sel.MyLVC1)
                                     PressButton(f, "OK")
                                 End Sub)
            lvc.EditRecord()
        End Using
        Assert.Equal("bolt", Shown(lvc, "Parts")(RowOf(lvc, "apple")))
        Dim parts As ListViewControl = OpenList(Db.PartsGuid)
        parts.MyDGV.CurrentCell = parts.MyDGV(Db.Col("Part").ToString, Array.IndexOf(Shown(parts, "Part"), "bolt"))
        Pump(50)
        Dim linked As ListViewControl = Loaded(Field(Of LinkedListFieldControl)(w.MyPreviewer, "Link to Items").MyLinkedListCtrl.MyLVC)
        Assert.Equal({appleGuid}, linked.GetAllRowGuids)
    End Sub

End Class
