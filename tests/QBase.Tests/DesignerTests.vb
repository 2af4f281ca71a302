''' <summary>
''' The designers on one database made through the program: lists designed in the list
''' designer from the Design ribbon, a view set in its settings dialog, a category list with items,
''' colours and an imported icon, and user icons imported, exported and removed in the icon picker.
''' </summary>
Public Class DesignerTests
    Implements IClassFixture(Of DesignerTests.Db)

    Public Class Db
        Implements IDisposable

        ''' <summary>
        ''' Holds the database file and every picture that Picture writes, for the class's whole
        ''' run. The icon tests therefore use different names, "star" and "moon", so their files
        ''' stay apart.
        ''' </summary>
        Public ReadOnly Folder As String = NewFolder()

        ''' <summary>
        ''' xUnit builds this fixture once before the class's first test and disposes it after the
        ''' last one. Every test works on this one database, so each test makes lists with names of
        ''' its own and reads back only the rows of its own list or category list.
        ''' </summary>
        Public Sub New()
            ' The main window is fetched before any database exists. Its result is not kept here,
            ' so the call is made only for its effect.
            TestSupport.MainWindow()
            Dim dbPath As String = Path.Combine(Folder, "Designer.qbd")
            ' The file is created first and then loaded. From then on DbManager.DbConnStr, which
            ' every Stored read uses, points at it.
            CreateDatabase(dbPath)
            DbManager.LoadDatabase(dbPath)
        End Sub

        ''' <summary>A small picture file to import as an icon.</summary>
        Public Function Picture(ByVal name As String, ByVal clr As Color) As String
            ' Writes a 16×16 PNG filled with one colour and named after name. The icon tests later
            ' look up the imported icon by that same name, as in Items("star").
            Dim file As String = Path.Combine(Folder, name & ".png")
            Using b As New Bitmap(16, 16)
                Using g As Graphics = Graphics.FromImage(b)
                    g.Clear(clr)
                End Using
                ' Saved only after the Graphics is disposed, so the file holds the finished fill.
                b.Save(file, Drawing.Imaging.ImageFormat.Png)
            End Using
            Return file
        End Function

        ''' <summary>
        ''' Runs once, after the class's last test.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            DbManager.LoadDatabase("")
            ' Back on the File ribbon, as a start leaves it; and the forms and controls the jobs
            ' left to the collector are finalized while the display is still there: Mono's
            ' finalizers fail once the tests' domain unloads without it.
            Dim w As MainWindow = TestSupport.MainWindow()
            w.SwitchMainPanel(w.tsbtnFile)
            GC.Collect()
            ' Collect only queues the unreachable objects' finalizers. Waiting here makes them run
            ' before Dispose returns, while the display the comment above needs is still there.
            GC.WaitForPendingFinalizers()
        End Sub
    End Class

    ''' <summary>
    ''' xUnit makes a new instance of the test class for each test but hands every one the same
    ''' fixture.
    ''' </summary>
    Private ReadOnly fix As Db
    ''' <summary>
    ''' Read when each instance is built. The same main window serves every test.
    ''' </summary>
    Private ReadOnly w As MainWindow = TestSupport.MainWindow()

    Public Sub New(ByVal fix As Db)
        Me.fix = fix
    End Sub

#Region "Helpers"

    ''' <summary>A new list, named as given, selected in the object tree.</summary>
    Private Function NewList(ByVal name As String) As Guid
        ' AddList leaves the new node in label edit. EndEdit(False) ends that edit without
        ' cancelling it. The name is then written straight into the in-memory list row and saved
        ' through UpdateMasterData. The new list is the current object, so its guid is what gets
        ' returned and what the designer opened next works on.
        ObjectTreeEngine.AddList()
        w.TreeViewExtObjects.SelectedNode.EndEdit(False)
        ' Rows.Find needs dtListInfo to have a primary key, which is the list guid here.
        TreeData.dtListInfo.Rows.Find(w.CurObjectGuid)("ListName") = name
        TreeData.UpdateMasterData()
        Return w.CurObjectGuid
    End Function

    ''' <summary>Opens the list designer from the Design ribbon; the reply works it and closes it.</summary>
    Private Function Design(ByVal reply As Action(Of ListColumnsAndFieldsForm)) As DialogAnswerer
        ' The answerer is made before the click, so it is already waiting when the designer opens.
        ' The click returns only after the reply has closed the designer.
        Dim a As New DialogAnswerer(Sub(d) reply(CType(d, ListColumnsAndFieldsForm)))
        ClickItem(w.Ribbons.tsbtnColumnsAndFields)
        ' The designer has closed by the time the click returns, so the answerer is disposed at
        ' once.
        a.Dispose()
        Return a
    End Function

    ''' <summary>The value cell of a property row of the designer.</summary>
    Private Shared Function Prop(ByVal f As ListColumnsAndFieldsForm, ByVal key As String) As DataGridViewCell
        ' Finds the first property row whose key cell reads key and returns that row's value cell.
        ' First throws if the grid lists no such key, so the right column or card must already be
        ' selected, for example "ColName" right after a column is added.
        Return f.dgvFieldProperties.Rows.Cast(Of DataGridViewRow)().First(Function(r) r.Cells(f.PropertyKey.Index).Value.ToString = key).Cells(f.PropertyValue.Index)
    End Function

    ''' <summary>Types into a property's cell and leaves it.</summary>
    Private Shared Sub TypeProp(ByVal f As ListColumnsAndFieldsForm, ByVal key As String, ByVal text As String)
        ' BeginEdit(True) selects all the text, so the assignment replaces the old value. EndEdit
        ' then commits it through the grid's normal path, just as leaving the cell would.
        f.dgvFieldProperties.CurrentCell = Prop(f, key)
        f.dgvFieldProperties.BeginEdit(True)
        f.dgvFieldProperties.EditingControl.Text = text
        f.dgvFieldProperties.EndEdit()
    End Sub

    ''' <summary>Clicks a cell, as the mouse does.</summary>
    Private Shared Sub ClickCell(ByVal c As DataGridViewCell)
        c.DataGridView.CurrentCell = c
        ' OnCellClick is protected, so it is called through reflection. This raises CellClick,
        ' which setting CurrentCell alone does not do. The tests rely on that click to open the
        ' allowed-values and formula editors and to start combo editing.
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c.DataGridView, {New DataGridViewCellEventArgs(c.ColumnIndex, c.RowIndex)})
    End Sub

    ''' <summary>Picks an item from the combo box the grid is editing with; committing it leaves the cell.</summary>
    Private Shared Function PickInCombo(ByVal dgv As DataGridView, ByVal text As String, Optional ByVal commit As Boolean = True) As ComboBox
        ' Works only while the grid is editing a combo cell. FindStringExact returns -1 for text
        ' it does not find, and that clears the selection. Passing commit False keeps the editor
        ' open, so the caller can still raise events on the live combo.
        Dim cb As ComboBox = CType(dgv.EditingControl, ComboBox)
        cb.SelectedIndex = cb.FindStringExact(text)
        If commit Then dgv.EndEdit()
        Return cb
    End Function

    Private Shared Sub SelectNode(ByVal f As ListColumnsAndFieldsForm, ByVal text As String)
        ' Searches every level of the designer's tree and picks the first node with that text. The
        ' tests then read and type properties of that node, so they rely on selection to change
        ' what the property grid lists.
        f.TreeViewExtColumns.SelectedNode = AllNodes(f.TreeViewExtColumns.Nodes).First(Function(n) n.Text = text)
    End Sub

    Private Shared Function AllNodes(ByVal nodes As TreeNodeCollection) As IEnumerable(Of TreeNode)
        ' Pre-order walk: each node is followed by all its descendants, built lazily through
        ' recursion.
        Return nodes.Cast(Of TreeNode)().SelectMany(Function(n) {n}.Concat(AllNodes(n.Nodes)))
    End Function

    ''' <summary>Opens a drop-down button and clicks its item with the given text.</summary>
    Private Shared Sub Pick(ByVal button As ToolStripDropDownItem, ByVal text As String)
        ' The drop-down is opened as a user would open it before its items are searched. It is
        ' hidden again before the click, so no menu is left open. First throws if no item has that
        ' text.
        button.ShowDropDown()
        Dim item As ToolStripItem = button.DropDownItems.Cast(Of ToolStripItem)().First(Function(i) i.Text = text)
        button.HideDropDown()
        ClickItem(item)
    End Sub

    ''' <summary>The stored rows of a table that belong to the given list, view or category list.</summary>
    Private Shared Function Stored(ByVal table As String, ByVal key As String, ByVal value As Guid) As DataRow()
        ' A fresh helper reads straight from the database, so only saved data is seen, never
        ' unsaved rows in memory. FillByParam keeps the rows whose key column equals value.
        Using th As New BizSqlHelpers.SqlCeTableHelper(DbManager.DbConnStr, table, False, True)
            th.FillByParam(key, value, True)
            Return th.DataTable.Rows.Cast(Of DataRow)().ToArray
        End Using
    End Function

    Private Shared Function ColGuid(ByVal listGuid As Guid, ByVal name As String) As Guid
        ' Takes the first stored column of the list with that name and throws if there is none.
        ' Names within one list must be distinct for this to pick the column meant.
        Return CType(Stored("ColInfo", "ColListGuid", listGuid).First(Function(r) r("ColName").ToString = name)("ColGuid"), Guid)
    End Function

    ''' <summary>The list view once its rows are loaded.</summary>
    Private Function LoadedList() As ListViewControl
        ' Pumps messages for up to 20 seconds while the list's background loader is busy. The last
        ' DoEvents handles whatever the loader posted as it finished. Past the limit it returns
        ' anyway, and the assertions see whatever has loaded by then.
        Dim until As Date = Now.AddSeconds(20)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While w.MyListViewCtrl.MyEngine.BW.IsBusy AndAlso Now < until
        Application.DoEvents()
        Return w.MyListViewCtrl
    End Function

    ''' <summary>Designs a list with the given text, integer and number columns, all shown in the list.</summary>
    Private Sub DesignColumns(ByVal text As String, ByVal int As String, ByVal num As String)
        ' Each column is renamed right after it is added, because TypeProp acts on the column the
        ' add left selected. In list-column mode each column is then added by its new name to the
        ' grid's shown columns, in the order given.
        Design(Sub(f)
                   For Each c As Tuple(Of ToolStripItem, String) In {Tuple.Create(CType(f.tsmiText, ToolStripItem), text),
                           Tuple.Create(CType(f.tsmiInt4, ToolStripItem), int), Tuple.Create(CType(f.tsmiMoney, ToolStripItem), num)}
                       ClickItem(c.Item1)
                       TypeProp(f, "ColName", c.Item2)
                   Next
                   ClickItem(f.tsbtnStyleForListColumns)
                   For Each n As String In {text, int, num}
                       Pick(f.tsddbtnAddListColumn, n)
                   Next
                   PressButton(f, "OK")
               End Sub)
    End Sub

#End Region

    <Fact>
    Public Sub DataColumnsOfEachTypeGetAFormulaAndAllowedValues()
        ' Adds one column of each of twelve kinds. It names the text column, gives it two allowed
        ' values, and gives the number column a formula built on the integer column.
        Dim listGuid As Guid = NewList("Orders")
        Design(Sub(f)
                   For Each item As ToolStripItem In {f.tsmiText, f.tsmiInt4, f.tsmiMoney, f.tsmiNote, f.tsmiDateTime, f.tsmiLink,
                                                       f.tsmiCategory, f.tsmiImage, f.tsmiCheckBox, f.tsmiAttachments, f.tsmiId, f.tsmiCalculation}
                       ClickItem(item)
                   Next
                   ' Columns added without a name carry the designer's default names, which the
                   ' test selects by.
                   SelectNode(f, "New Text Column")
                   TypeProp(f, "ColName", "Title")
                   ' The answerer's timer does not tick inside its own reply: nested dialogs get their own.
                   Using New DialogAnswerer(Sub(v)
                                                ' The editor takes one allowed value per line. They
                                                ' are stored joined as "High|Low".
                                                CType(v, ValidationStrEditorForm).tbValidationStr.Text = "High" & Environment.NewLine & "Low"
                                                PressButton(v, "OK")
                                            End Sub)
                       ClickCell(Prop(f, "ColValidationStr"))
                   End Using
                   SelectNode(f, "New Number Column")
                   Using New DialogAnswerer(Sub(fe)
                                                ' Clicking a column in the formula editor writes a
                                                ' reference to it into the formula. The formula is
                                                ' stored with the column's guid in brackets, for
                                                ' example "[<integer column guid>] * 2".
                                                ClickItem(CType(fe, FormulaEditorForm).tsColumns.Items.Cast(Of ToolStripItem).First(Function(i) i.Text = "New Integer Column"))
                                                CType(fe, FormulaEditorForm).rtbFormula.AppendText(" * 2")
                                                PressButton(fe, "OK")
                                            End Sub)
                       ClickCell(Prop(f, "ColFormula"))
                   End Using
                   PressButton(f, "OK")
               End Sub)

        Dim cols As DataRow() = Stored("ColInfo", "ColListGuid", listGuid)
        ' Twelve items give twelve distinct stored type codes. They are sorted first, so the order
        ' of adding does not matter.
        Assert.Equal({1, 2, 3, 4, 5, 8, 10, 11, 12, 13, 14, 15}, cols.Select(Function(r) CInt(r("ColType"))).OrderBy(Function(t) t))
        Assert.Equal("High|Low", cols.First(Function(r) r("ColName").ToString = "Title")("ColValidationStr"))
        Assert.Equal(String.Format("[{0}] * 2", ColGuid(listGuid, "New Integer Column")),
                     cols.First(Function(r) r("ColName").ToString = "New Number Column")("ColFormula"))
        ' The list's own table got a column for each stored value.
        Using th As New BizSqlHelpers.SqlCeTableHelper(DbManager.DbConnStr, listGuid.ToString, False, True)
            th.LoadDataTableSchema()
            Assert.Contains(ColGuid(listGuid, "Title").ToString, th.DataTable.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
        End Using
    End Sub

    <Fact>
    Public Sub ViewColumnsAreOrderedAndFieldsLaidOutOnCards()
        ' DesignColumns leaves the grid showing Name, Qty, Price. Moving Price up one place gives
        ' Name, Price, Qty.
        Dim listGuid As Guid = NewList("Stock")
        DesignColumns("Name", "Qty", "Price")
        Design(Sub(f)
                   ClickItem(f.tsbtnStyleForListColumns)
                   SelectNode(f, "Price")
                   ClickItem(f.tsbtnColOrderUp)
                   ClickItem(f.tsbtnStyleForEntryFields)
                   ' All three fields are added onto the "Main" card, the card just added.
                   ClickItem(f.tsbtnAddCard)
                   TypeProp(f, "CardName", "Main")
                   For Each n As String In {"Name", "Qty", "Price"}
                       Pick(f.tsddbtnAddField, n)
                   Next
                   ClickItem(f.tsbtnAddCard)
                   TypeProp(f, "CardName", "More")
                   ' The last field of a card moves down onto the next card...
                   SelectNode(f, "Price")
                   ClickItem(f.tsbtnFieldOrderDown)
                   ' ...and a field whose On Card combo chooses another card goes to its end.
                   SelectNode(f, "Name")
                   ClickCell(Prop(f, "FieldViewOnCardGuid"))
                   Dim cb As ComboBox = PickInCombo(f.dgvFieldProperties, "More", False)
                   ' Setting SelectedIndex in code does not raise SelectionChangeCommitted, so it
                   ' is raised through reflection. The combo was left open (commit False) so the
                   ' event fires on the live editor.
                   GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(cb, {EventArgs.Empty})
                   PressButton(f, "OK")
               End Sub)

        Dim grid As DataGridView = LoadedList().MyDGV
        Assert.Equal({"Name", "Price", "Qty"}, grid.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).Select(Function(c) c.HeaderText))
        ' Cards are stored by view. The list's default view shares the list's guid, so listGuid is
        ' the key here.
        Dim cards As DataRow() = Stored("CardInfo", "ViewGUID", listGuid).OrderBy(Function(r) CInt(r("CardOrder"))).ToArray
        Assert.Equal({"Main", "More"}, cards.Select(Function(r) r("CardName").ToString))
        Dim fields As DataRow() = Stored("FieldViewInfo", "ViewGuid", listGuid)
        ' For a column name, finds its field row by column guid, takes the card guid that field is
        ' on, and returns that card's name.
        Dim onCard = Function(name As String) cards.First(Function(c) c("CardGUID").Equals(fields.First(Function(r) r("ColGuid").Equals(ColGuid(listGuid, name)))("FieldViewOnCardGuid")))("CardName").ToString
        Assert.Equal({"Main", "More", "More"}, {"Qty", "Price", "Name"}.Select(onCard))
    End Sub

    <Fact>
    Public Sub ASortAFilterAndAFormattingRuleChangeTheGrid()
        ' Three rows are written straight into the list's table: High 5, Low 7, Medium 3. Count is
        ' left empty.
        Dim listGuid As Guid = NewList("Tasks")
        DesignColumns("Title", "Count", "Price")
        Using th As New BizSqlHelpers.SqlCeTableHelper(DbManager.DbConnStr, listGuid.ToString, False, True)
            th.LoadDataTableSchema()
            For Each t As Tuple(Of String, Decimal) In {Tuple.Create("High", 5D), Tuple.Create("Low", 7D), Tuple.Create("Medium", 3D)}
                Dim r As DataRow = th.DataTable.NewRow
                ' The row guid is set by hand because these rows bypass the program's own adding
                ' of entries.
                r("RowGuid") = Guid.NewGuid
                r(ColGuid(listGuid, "Title").ToString) = t.Item1
                r(ColGuid(listGuid, "Price").ToString) = t.Item2
                th.DataTable.Rows.Add(r)
            Next
            th.Update()
        End Using

        Using New DialogAnswerer(
            Sub(d)
                Dim v As ViewSettingsForm = CType(d, ViewSettingsForm)
                ' The first sort key is Price, descending.
                v.cbColumn1.SelectedIndex = v.cbColumn1.FindStringExact("Price")
                v.rbtnDesc1.Checked = True
                v.TabControlViewSettings.SelectedTab = v.TabPageFilter
                ' A Between with one value adds no condition.
                For Each cond As String() In {New String() {"Price", "Greater than", "4"}, New String() {"Count", "Between", "1"}}
                    v.btnAddCondition.PerformClick()
                    ' The condition just added is the last row.
                    Dim row As Integer = v.dgvFilter.Rows.Count - 1
                    ' Each combo is committed on pick, so the next cell starts a fresh edit.
                    For Each c As Tuple(Of DataGridViewColumn, String) In {Tuple.Create(CType(v.FilterColName, DataGridViewColumn), cond(0)), Tuple.Create(CType(v.FilterCondition, DataGridViewColumn), cond(1))}
                        v.dgvFilter.CurrentCell = v.dgvFilter(c.Item1.Index, row)
                        v.dgvFilter.BeginEdit(True)
                        PickInCombo(v.dgvFilter, c.Item2)
                    Next
                    ' The click enters the value cell, and the test then types into the editing
                    ' control that the click left open.
                    ClickCell(v.dgvFilter(v.FilterValue.Index, row))
                    v.dgvFilter.EditingControl.Text = cond(2)
                    v.dgvFilter.EndEdit()
                Next
                v.TabControlViewSettings.SelectedTab = v.TabPageFormatting
                Dim fmt As ViewSettingsPageFormatting = v.TabPageFormatting.Controls.OfType(Of ViewSettingsPageFormatting).First
                fmt.btnAddCondition.PerformClick()
                fmt.dgvFilters(fmt.FmtBoldYN.Index, 0).Value = True
                ' The rule's row is selected before its filter text is set, so the filter box
                ' below works on this rule.
                fmt.dgvFilters.Rows(0).Selected = True
                fmt.tbSqlFilter.Text = "[Title] = 'High'"
                ' Setting Text does not validate the box, so Validated is raised through
                ' reflection for the page to take the filter.
                GetType(Control).GetMethod("OnValidated", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(fmt.tbSqlFilter, {EventArgs.Empty})
                PressButton(v, "OK")
            End Sub)
            ' The ribbon opens the view settings dialog that the reply above fills and confirms.
            ClickItem(w.Ribbons.tsbtnDesignViewSettings)
        End Using

        Dim lvc As ListViewControl = LoadedList()
        Dim titleCol As String = ColGuid(listGuid, "Title").ToString
        Assert.Equal({"Low", "High"}, lvc.MyDGV.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(titleCol).FormattedValue)))
        ' The grid raises CellFormatting on a copy of the cell's style as it paints it.
        Dim cell As DataGridViewCell = lvc.MyDGV(titleCol, 1)
        Dim e As New DataGridViewCellFormattingEventArgs(cell.ColumnIndex, 1, cell.Value, GetType(String), cell.InheritedStyle.Clone)
        ' OnCellFormatting is protected. Invoking it runs the list's handlers on the event args,
        ' and the assertion then reads the style they left.
        GetType(DataGridView).GetMethod("OnCellFormatting", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(lvc.MyDGV, {e})
        Assert.True(e.CellStyle.Font.Bold)
    End Sub

    ''' <summary>Adds a category item through the ribbon, types its name into the edit the ribbon
    ''' opened and presses Return, which the grid handles as a dialog key.</summary>
    Private Sub AddCatItem(ByVal name As String)
        ClickItem(w.Ribbons.tsbtnAddCatItem)
        ' The ribbon leaves the grid editing the new item's name cell, so EditingControl is not
        ' Nothing here.
        w.MyCategoriesCtrl.MyDGV.EditingControl.Text = name
        GetType(DataGridView).GetMethod("ProcessDialogKey", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(w.MyCategoriesCtrl.MyDGV, {Keys.Enter})
    End Sub

    Private Sub SelectCatItem(ByVal name As String)
        Dim c As CategoriesControl = w.MyCategoriesCtrl
        ' The ribbon's item commands act on the selection, so the name cell is both made current
        ' and marked selected. First throws if no item has that name.
        c.MyDGV.CurrentCell = c.MyDGV.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(c.CatItemName.Index).Value) = name).Cells(c.CatItemName.Index)
        c.MyDGV.CurrentCell.Selected = True
    End Sub

    <Fact>
    Public Sub CategoryItemsGetColoursAndAnIconAndACategoryFieldOffersThem()
        ObjectTreeEngine.AddCatList()
        ' The new category list's name edit is ended without cancelling, which keeps its default
        ' name.
        w.TreeViewExtObjects.SelectedNode.EndEdit(False)
        Dim catListGuid As Guid = w.CurObjectGuid
        For Each n As String In {"Open", "Done", "Later", "Spare"}
            AddCatItem(n)
        Next
        ' Items are stored in the order they were added, read through CatItemOrder.
        Assert.Equal({"Open", "Done", "Later", "Spare"}, Stored("CategoriesAndChecklists", "CatListGUID", catListGuid).OrderBy(Function(r) CInt(r("CatItemOrder"))).Select(Function(r) r("CatItemName").ToString))
        SelectCatItem("Open")
        ' Mono's colour dialog: a click on its red swatch, then OK.
        Using New DialogAnswerer(Sub(cd)
                                     ' The swatch's type and colour are internal, so both are
                                     ' reached through reflection. ToArgb is compared because
                                     ' Color equality also compares names, and a named red would
                                     ' not equal the same value built from a number.
                                     Dim swatch As Control = AllControls(cd).First(Function(x) x.GetType.Name = "SmallColorControl" AndAlso
                                         CType(x.GetType.GetProperty("InternalColor").GetValue(x), Color).ToArgb = Color.Red.ToArgb)
                                     GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(swatch, {EventArgs.Empty})
                                     PressButton(cd, "OK")
                                 End Sub)
            ClickItem(w.Ribbons.tsbtnEditCatColor)
        End Using
        Dim star As String = fix.Picture("star", Color.Orange)
        Using New DialogAnswerer(Sub(d)
                                     Dim ipd As IconPickerDialog = CType(d, IconPickerDialog)
                                     ' The import button opens a file dialog inside this reply, so
                                     ' it gets an answerer of its own.
                                     Using New DialogAnswerer(Sub(fd) ChooseFile(fd, star))
                                         ipd.btnImport.PerformClick()
                                     End Using
                                     ' An imported icon is keyed by its file's name without the
                                     ' extension. Choosing it and pressing OK gives it to "Open",
                                     ' the selected item.
                                     ClickItem(ipd.ToolStripIcons.Items("star"))
                                     PressButton(ipd, "OK")
                                 End Sub)
            ClickItem(w.Ribbons.tsbtnEditCatIcon)
        End Using
        SelectCatItem("Later")
        ' Open, Done, Later, Spare becomes Open, Later, Done, Spare. Deleting Spare below leaves
        ' Open, Later, Done.
        ClickItem(w.Ribbons.tsbtnCatItemUp)
        ' An item deleted while its name is open for editing stays deleted.
        SelectCatItem("Spare")
        w.MyCategoriesCtrl.MyDGV.BeginEdit(True)
        ClickItem(w.Ribbons.tsbtnDelCatItem)
        ' Both ribbon toggles change the category list's stored type and style. The test checks
        ' them as 1 and 1 in the in-memory row.
        w.Ribbons.tsbtnCatMultipleChoice.PerformClick()
        w.Ribbons.tsbtnCatIcon.PerformClick()

        Dim items As DataRow() = Stored("CategoriesAndChecklists", "CatListGUID", catListGuid).OrderBy(Function(r) CInt(r("CatItemOrder"))).ToArray
        Assert.Equal({"Open", "Later", "Done"}, items.Select(Function(r) r("CatItemName").ToString))
        ' The colour is stored as an ARGB integer.
        Assert.Equal(Color.Red.ToArgb, CInt(items(0)("CatItemColor")))
        Assert.Equal("star", items(0)("CatItemImgKey"))
        Dim catList As DataRow = TreeData.dtCatListInfo.Rows.Find(catListGuid)
        Assert.Equal({1, 1}, {CInt(catList("CatListType")), CInt(catList("CatListStyle"))})

        ' A list's category column, linked to the category list in the designer, offers its items.
        NewList("Jobs")
        Design(Sub(f)
                   ClickItem(f.tsmiCategory)
                   ClickCell(Prop(f, "ColLinkedList"))
                   ' The link is chosen by the category list's stored name, which its new node
                   ' kept.
                   PickInCombo(f.dgvFieldProperties, TreeData.dtCatListInfo.Rows.Find(catListGuid)("CatListName").ToString)
                   ClickItem(f.tsbtnStyleForEntryFields)
                   ' The category column is added as an entry field, so the entry dialog shows a
                   ' control for it.
                   Pick(f.tsddbtnAddField, "New Category Column")
                   PressButton(f, "OK")
               End Sub)
        LoadedList()
        Dim offered As String() = Nothing
        Using New DialogAnswerer(Sub(d)
                                     ' Single requires exactly one category field on the dialog.
                                     ' The items are read as the combo displays them, and Cancel
                                     ' saves nothing.
                                     Dim cb As ComboBox = AllControls(d).OfType(Of SimpleCategoryFieldControl).Single.myComboBox
                                     offered = cb.Items.Cast(Of Object).Select(Function(i) cb.GetItemText(i)).ToArray
                                     PressButton(d, "Cancel")
                                 End Sub)
            ClickItem(w.Ribbons.tsbtnAddItem)
        End Using
        ' The items come in their stored order, so they reflect both the move and the deletion.
        Assert.Equal({"Open", "Later", "Done"}, offered)
    End Sub

    <Fact>
    Public Sub AUserIconIsImportedExportedAndRemoved()
        ' A new folder in the main tree is the node whose icon the picker edits. Its name edit is
        ' ended without cancelling.
        ClickItem(w.Ribbons.tsbtnAddFolder)
        MainTreeEngine.MyTree.SelectedNode.EndEdit(False)
        Dim moon As String = fix.Picture("moon", Color.Silver)
        Dim exported As String = Path.Combine(fix.Folder, "exported.png")
        Dim removed As Boolean
        Using New DialogAnswerer(Sub(d)
                                     Dim ipd As IconPickerDialog = CType(d, IconPickerDialog)
                                     ' Importing and exporting each open a file dialog within this
                                     ' reply, so each gets an answerer of its own.
                                     Using New DialogAnswerer(Sub(fd) ChooseFile(fd, moon))
                                         ipd.btnImport.PerformClick()
                                     End Using
                                     ClickItem(ipd.ToolStripIcons.Items("moon"))
                                     Using New DialogAnswerer(Sub(fd) ChooseFile(fd, exported))
                                         ipd.btnExport.PerformClick()
                                     End Using
                                     ipd.btnRemove.PerformClick()
                                     ' Checked while the picker is still open, before Cancel.
                                     removed = Not ipd.ToolStripIcons.Items.ContainsKey("moon")
                                     PressButton(ipd, "Cancel")
                                 End Sub)
            ClickItem(w.Ribbons.tsbtnEditNodeIcon)
        End Using
        ' The exported file has exactly the imported file's bytes.
        Assert.Equal(File.ReadAllBytes(moon), File.ReadAllBytes(exported))
        Assert.True(removed)
        Using th As New BizSqlHelpers.SqlCeTableHelper(DbManager.DbConnStr, "UserIcons", False, True)
            th.Fill()
            ' Removal reaches the database even though the picker was closed with Cancel.
            Assert.DoesNotContain("moon", th.DataTable.Rows.Cast(Of DataRow).Select(Function(r) r("IconKey").ToString))
        End Using
    End Sub

    <Fact>
    Public Sub AllowedValuesThatDoNotFitTheColumnAreRefused()
        ' An integer column is given the allowed values "one" and "2", and "one" cannot be read as
        ' an integer.
        Dim listGuid As Guid = NewList("Counts")
        Dim refused As Boolean
        Design(Sub(f)
                   ClickItem(f.tsmiInt4)
                   Using New DialogAnswerer(Sub(v)
                                                CType(v, ValidationStrEditorForm).tbValidationStr.Text = "one" & Environment.NewLine & "2"
                                                ' OK shows a message and keeps the editor open.
                                                Using m As New DialogAnswerer()
                                                    PressButton(v, "OK")
                                                    ' Refused means exactly one message appeared and the
                                                    ' editor is still showing after OK.
                                                    refused = m.Seen.Count = 1 AndAlso v.Visible
                                                End Using
                                                PressButton(v, "Cancel")
                                            End Sub)
                       ClickCell(Prop(f, "ColValidationStr"))
                   End Using
                   PressButton(f, "OK")
               End Sub)
        Assert.True(refused)
        ' The list has only this column, and its allowed values stay empty because the editor was
        ' cancelled.
        Assert.True(IsDBNull(Stored("ColInfo", "ColListGuid", listGuid).Single()("ColValidationStr")))
    End Sub

    <Fact>
    Public Sub ClosingTheDesignerAndAnsweringNoKeepsTheListAsItWas()
        ' Adding a text column and then cancelling raises a question. Answering No saves nothing,
        ' so the list keeps no columns.
        Dim listGuid As Guid = NewList("Drafts")
        Design(Sub(f)
                   ClickItem(f.tsmiText)
                   Using New DialogAnswerer(Sub(m) PressButton(m, "No"))
                       PressButton(f, "Cancel")
                   End Using
               End Sub)
        Assert.Empty(Stored("ColInfo", "ColListGuid", listGuid))
    End Sub

    <Fact>
    Public Sub ALinkedListColumnNamesTheListThatLinksToIt()
        ' Parts is made first. Machines, made next, is current when the designer opens and
        ' receives the link column.
        Dim parts As Guid = NewList("Parts")
        NewList("Machines")
        Design(Sub(f)
                   ClickItem(f.tsmiLink)
                   ClickCell(Prop(f, "ColLinkedList"))
                   PickInCombo(f.dgvFieldProperties, "Parts")
                   PressButton(f, "OK")
               End Sub)
        ' List nodes sit under "Lists" and are keyed by the list guid's text. This makes Parts
        ' current for the next designer.
        w.TreeViewExtObjects.SelectedNode = w.TreeViewExtObjects.Nodes("Lists").Nodes(parts.ToString)
        Dim parent As Object = Nothing
        Design(Sub(f)
                   ' The partner column the link made in Parts is named after the list that links
                   ' to it.
                   SelectNode(f, "Link to Machines")
                   parent = Prop(f, "ColParentList").Value
                   PressButton(f, "Cancel")
               End Sub)
        Assert.Equal("Machines", parent)
    End Sub

End Class
