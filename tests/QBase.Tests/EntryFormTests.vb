''' <summary>
''' The entry dialog and the details pane on one database made through the
''' program: a list of things with a field of every type, and a list of parts its linked-entries
''' field points to, whose linked-list field shows the things that link a part.
''' </summary>
Public Class EntryFormTests
    Implements IClassFixture(Of EntryFormTests.FieldsDb)

    ''' <summary>
    ''' Made once for the class and closed at its end. The columns are built as the list designer
    ''' leaves them (ColInfo rows, ListSchemaHelper's physical columns and link partners, the view's
    ''' column, card and field rows).
    ''' </summary>
    Public Class FieldsDb
        Implements IDisposable

        ''' <summary>
        ''' Kept so a test can reload the database from its file.
        ''' </summary>
        Public ReadOnly DbPath As String
        Public ReadOnly Things, Parts, Red, Blue As Guid
        ''' <summary>
        ''' Maps each column name to its guid across both lists. PartName and UsedIn belong to
        ''' Parts, and the rest to Things, so every name is unique.
        ''' </summary>
        Public ReadOnly Col As New Dictionary(Of String, Guid)
        ''' <summary>
        ''' Fixed row guids: Box and Bag are entries of Things, and Bolt and Nut are entries of
        ''' Parts.
        ''' </summary>
        Public ReadOnly Box As Guid = Guid.NewGuid, Bag As Guid = Guid.NewGuid, Bolt As Guid = Guid.NewGuid, Nut As Guid = Guid.NewGuid

        Public Sub New()
            Dim w As MainWindow = TestSupport.MainWindow()
            DbPath = Path.Combine(NewFolder(), "Fields.qbd")
            CreateDatabase(DbPath)
            DbManager.LoadDatabase(DbPath)
            ObjectTreeEngine.AddCatList()
            ' EndEdit(True) cancels the label edit, so the category list keeps its default name.
            w.TreeViewExtObjects.SelectedNode.EndEdit(True)
            ' The new database holds only this category list, so row 0 is it.
            Dim catList As Guid = CType(TreeData.dtCatListInfo.Rows(0)("CatListGUID"), Guid)
            ' Parts is added before Things, and each name goes onto the last row. Row 0 is
            ' therefore Parts and row 1 is Things.
            For Each name As String In {"Parts", "Things"}
                ObjectTreeEngine.AddList()
                w.TreeViewExtObjects.SelectedNode.EndEdit(True)
                TreeData.dtListInfo.Rows(TreeData.dtListInfo.Rows.Count - 1)("ListName") = name
            Next
            TreeData.UpdateMasterData()
            Parts = CType(TreeData.dtListInfo.Rows(0)("ListGUID"), Guid)
            Things = CType(TreeData.dtListInfo.Rows(1)("ListGUID"), Guid)
            Dim cs As String = DbManager.DbConnStr

            Red = Guid.NewGuid
            Blue = Guid.NewGuid
            Using th As New BizSqlHelpers.SqlCeTableHelper(cs, "CategoriesAndChecklists", False, True)
                th.LoadDataTableSchema()
                ' Values are given in the table's column order: item guid, category list, name,
                ' order 1 or 2, and ARGB colour.
                th.DataTable.Rows.Add(Red, catList, "Red", 1, Color.Red.ToArgb, Nothing, False)
                th.DataTable.Rows.Add(Blue, catList, "Blue", 2, Color.Blue.ToArgb, Nothing, False)
                th.Update()
            End Using

            AddColumns(Parts, {"PartName"}, {ColTypesEnum.Text}, catList)
            ' The LinkToEntries column points at Parts, and ImplementSchemaChanges makes its
            ' partner column there.
            AddColumns(Things, {"Name", "Qty", "Price", "Due", "Done", "Colour", "Photo", "Notes", "Files", "PartsUsed"},
                       {ColTypesEnum.Text, ColTypesEnum.Int4, ColTypesEnum.Money, ColTypesEnum.DateTime, ColTypesEnum.CheckBox,
                        ColTypesEnum.Category, ColTypesEnum.Image, ColTypesEnum.Note, ColTypesEnum.Attachments, ColTypesEnum.LinkToEntries}, catList)
            ' The partner column ListSchemaHelper made in the parts list
            Dim partner As New ListData(cs, Parts, False, True)
            ' The partner's guid is only known once it exists, so it is read back by its type.
            ' Select returns the matching ColInfo rows, and the first is taken.
            partner.FeedColInfo(True)
            Col("UsedIn") = CType(partner.dtColInfo.Select("ColType = " & CInt(ColTypesEnum.LinkedList))(0)("ColGuid"), Guid)
            ' Runs after UsedIn has entered Col, because AddFields looks every name up there.
            AddFields(Parts, {"PartName", "UsedIn"})
            AddFields(Things, {"Name", "Qty", "Price", "Due", "Done", "Colour", "Photo", "Notes", "Files", "PartsUsed"})

            Using th As New BizSqlHelpers.SqlCeTableHelper(cs, Parts.ToString, False, True)
                th.LoadDataTableSchema()
                ' Values are given in the parts table's column order: row guid, then PartName.
                th.DataTable.Rows.Add(Bolt, "bolt")
                th.DataTable.Rows.Add(Nut, "nut")
                th.Update()
            End Using
            Using th As New BizSqlHelpers.SqlCeTableHelper(cs, Things.ToString, False, True)
                th.LoadDataTableSchema()
                ' Things rows are filled by column name, and every other field stays empty.
                For Each entry As Tuple(Of Guid, String) In {Tuple.Create(Box, "box"), Tuple.Create(Bag, "bag")}
                    Dim r As DataRow = th.DataTable.NewRow
                    r(ListEngine.RowGuidColName) = entry.Item1
                    r(Col("Name").ToString) = entry.Item2
                    th.DataTable.Rows.Add(r)
                Next
                th.Update()
            End Using
        End Sub

        Private Sub AddColumns(ByVal listGuid As Guid, ByVal names As String(), ByVal types As ColTypesEnum(), ByVal catList As Guid)
            Using lsh As New ListSchemaHelper(DbManager.DbConnStr, listGuid)
                ' The copy taken before the rows are added lets ImplementSchemaChanges tell which
                ' columns are new. It makes their physical columns and any link partner, and the
                ' assertion requires it to report success.
                Dim before As DataTable = lsh.dtColInfo.Copy
                For i As Integer = 0 To names.Length - 1
                    Col(names(i)) = Guid.NewGuid
                    Dim r As DataRow = lsh.dtColInfo.NewRow
                    r("ColGuid") = Col(names(i))
                    r("ColListGuid") = listGuid
                    r("ColName") = names(i)
                    r("ColType") = CInt(types(i))
                    r("ColOrder") = i
                    ' Category columns link to the category list, and linked-entries columns link
                    ' to Parts.
                    If types(i) = ColTypesEnum.Category Then r("ColLinkedList") = catList
                    If types(i) = ColTypesEnum.LinkToEntries Then r("ColLinkedList") = Parts
                    lsh.dtColInfo.Rows.Add(r)
                Next
                Assert.True(lsh.ImplementSchemaChanges(before))
            End Using
        End Sub

        ''' <summary>
        ''' One card of the list's default view holding the fields, each on its own line, with the
        ''' sizes the designer gives a new field; the grid shows the same columns. A linked-entries
        ''' field summarises its entries through the linked list's default view.
        ''' </summary>
        Private Sub AddFields(ByVal listGuid As Guid, ByVal names As String())
            Dim cs As String = DbManager.DbConnStr
            Dim ld As New ListData(cs, listGuid, False, True)
            ' The default view's guid is the list guid, which is why listGuid fills both the list
            ' and view slots below.
            ld.FeedColViewInfoByView(listGuid)
            ld.FeedCardInfo()
            Dim card As Guid = Guid.NewGuid
            ' One card, "General", ordered 1, in the list's default view.
            ld.dtCardInfo.Rows.Add(card, listGuid, listGuid, "General", 1)
            ld.UpdateCardInfo()
            Using th As New BizSqlHelpers.SqlCeTableHelper(cs, "FieldViewInfo", False, True)
                th.LoadDataTableSchema()
                For i As Integer = 0 To names.Length - 1
                    ' A grid column for each field at position i, so the grid shows the fields in
                    ' the same order.
                    ld.dtColViewInfo.Rows.Add(Col(names(i)), listGuid, listGuid, i, 90, True, False, False, Nothing)
                    ' Notes, Files, PartsUsed and UsedIn get 200 in place of 50.
                    Dim tall As Boolean = {"Notes", "Files", "PartsUsed", "UsedIn"}.Contains(names(i))
                    ' Only PartsUsed gets Parts as its last value: the view through which it
                    ' summarises its linked entries.
                    th.DataTable.Rows.Add(Col(names(i)), listGuid, listGuid, card, i, True, True, False, 0, 100, If(tall, 200, 50), 0,
                                          If(names(i) = "PartsUsed", CObj(Parts), Nothing))
                Next
                th.Update()
            End Using
            ld.UpdateColViewInfo()
            ' Turns on the details pane for the list's view, which PaneOf reads in the tests.
            TreeData.dtViewInfo.Rows.Find(listGuid)("ViewRightPaneYN") = True
            TreeData.UpdateMasterData()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            DbManager.LoadDatabase("")
        End Sub
    End Class

    ''' <summary>
    ''' The same fixture for every test, so a test that changes a shared setting puts it back.
    ''' </summary>
    Private ReadOnly Db As FieldsDb

    Public Sub New(ByVal db As FieldsDb)
        Me.Db = db
    End Sub


#Region "Helpers"

    ''' <summary>
    ''' Selects a list in the object tree, as a click does, and waits for its rows.
    ''' </summary>
    Private Shared Function OpenList(ByVal listGuid As Guid) As ListViewControl
        Dim w As MainWindow = TestSupport.MainWindow()
        ' Clearing the selection first means that choosing the list already selected still counts
        ' as a change and reloads it. The tests rely on that after a reload or a changed view
        ' setting.
        w.TreeViewExtObjects.SelectedNode = Nothing
        w.TreeViewExtObjects.SelectedNode = w.TreeViewExtObjects.Nodes("Lists").Nodes(listGuid.ToString)
        Return Loaded(w.MyListViewCtrl)
    End Function

    Private Shared Function Loaded(ByVal lvc As ListViewControl) As ListViewControl
        Dim until As Date = Now.AddSeconds(20)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While lvc.MyEngine.BW.IsBusy AndAlso Now < until
        Application.DoEvents()
        Return lvc
    End Function

    ''' <summary>
    ''' Makes an entry the grid's current row, as a click on it does; the pane shows it.
    ''' </summary>
    Private Shared Sub SelectEntry(ByVal lvc As ListViewControl, ByVal rowGuid As Guid)
        ' Finds the row by its row-guid cell. First throws if the entry is not loaded.
        Dim row As DataGridViewRow = lvc.MyDGV.Rows.Cast(Of DataGridViewRow)().First(Function(r) rowGuid.Equals(r.Cells(ListEngine.RowGuidColName).Value))
        ' CurrentCell must be a visible cell, so the row's first visible one is used. DoEvents
        ' then lets the pane show the entry.
        lvc.MyDGV.CurrentCell = row.Cells.Cast(Of DataGridViewCell)().First(Function(c) c.Visible)
        Application.DoEvents()
    End Sub

    ''' <summary>The control of a field on the entry form or pane.</summary>
    Private Function Field(ByVal host As Control, ByVal name As String) As Control
        ' Field controls are named by their column's guid and searched at every depth of host.
        Return AllControls(host).First(Function(c) c.Name = Db.Col(name).ToString)
    End Function

    Private Shared Function Inner(Of T As Control)(ByVal field As Control) As T
        Return AllControls(field).OfType(Of T)().First()
    End Function

    ''' <summary>
    ''' Matches by item name over every tool strip in host. Passing a single field as host keeps one
    ''' field's tsbtnAdd apart from another's.
    ''' </summary>
    Private Shared Function StripItem(ByVal host As Control, ByVal name As String) As ToolStripItem
        Return AllControls(host).OfType(Of ToolStrip)().SelectMany(Function(s) s.Items.Cast(Of ToolStripItem)()).First(Function(i) i.Name = name)
    End Function

    ''' <summary>A mouse click on a control: its Click, which a check box honours only with AutoCheck.</summary>
    Private Shared Sub UserClick(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' A mouse click on a strip item: the strip clicks only an enabled item (PerformClick under
    ''' Mono does not ask).
    ''' </summary>
    Private Shared Sub Press(ByVal item As ToolStripItem)
        If item.Enabled Then ClickItem(item)
    End Sub

    ''' <summary>
    ''' Reads one saved value straight from the list's table. Rows(0) throws if the entry does not
    ''' exist.
    ''' </summary>
    Private Function Stored(ByVal listGuid As Guid, ByVal rowGuid As Guid, ByVal col As String) As Object
        Using th As New BizSqlHelpers.SqlCeTableHelper(DbManager.DbConnStr, listGuid.ToString, False, True)
            th.FillByParam(ListEngine.RowGuidColName, rowGuid, True)
            Return th.DataTable.Rows(0)(Db.Col(col).ToString)
        End Using
    End Function

    ''' <summary>The stored rows of a field of an entry in the Attachments table, by AttIndex.</summary>
    Private Function StoredFiles(ByVal col As String, ByVal rowGuid As Guid) As DataRow()
        Using th As New BizSqlHelpers.SqlCeTableHelper(DbManager.DbConnStr, "Attachments", False, True)
            ' Sorted by AttIndex, so the files come back in the field's order.
            th.FillByParams("SELECT * FROM [Attachments] WHERE [AttColGuid] = @p1 AND [AttRowGuid] = @p2", {Db.Col(col), rowGuid}, True)
            Return th.DataTable.Select("", "AttIndex")
        End Using
    End Function

    Private Shared Function PaneOf() As ListEntryForm
        ' MyPreviewer is the details pane beside the grid.
        Return TestSupport.MainWindow().MyPreviewer
    End Function

#End Region

    <Fact>
    Public Sub TheEntryDialogSavesAFieldOfEveryTypeAndShowsItAfterReopening()
        ' Enters one value in every field through the entry dialog, reloads the database, and
        ' reopens the entry to read each value back.
        Dim lvc As ListViewControl = OpenList(Db.Things)
        Using New DialogAnswerer(Sub(f)
                                     Inner(Of TextBox)(Field(f, "Name")).Text = "crate"
                                     Inner(Of TextBox)(Field(f, "Qty")).Text = "1234"
                                     Inner(Of TextBox)(Field(f, "Price")).Text = "9876.5"
                                     ' VB date literals are month/day/year, so this is 6 May,
                                     ' which shows as "06/05/2024".
                                     Inner(Of DateTimePicker)(Field(f, "Due")).Value = #5/6/2024#
                                     UserClick(Inner(Of CheckBox)(Field(f, "Done")))
                                     Inner(Of ComboBox)(Field(f, "Colour")).SelectedValue = Db.Blue
                                     Dim rtb As RichTextBox = Inner(Of RichTextBox)(Field(f, "Notes"))
                                     rtb.Text = "plain bold"
                                     ' Selects "bold", characters 6 to 9, and makes only that word
                                     ' bold.
                                     rtb.Select(6, 4)
                                     rtb.SelectionFont = New Font(rtb.Font, FontStyle.Bold)
                                     PressButton(f, "OK")
                                 End Sub)
            lvc.AddRecord(False)
        End Using
        ' The new entry is found by its name in the loaded table.
        Dim crate As Guid = CType(lvc.MyEngine.myDataTable.Select(String.Format("[{0}] = 'crate'", Db.Col("Name")))(0)(ListEngine.RowGuidColName), Guid)

        ' Reloading the database means the values checked below come from storage, not from the
        ' dialog's memory.
        DbManager.LoadDatabase("")
        DbManager.LoadDatabase(Db.DbPath)
        lvc = OpenList(Db.Things)
        SelectEntry(lvc, crate)
        Dim shown As New List(Of Object)
        Using New DialogAnswerer(Sub(f)
                                     Dim rtb As RichTextBox = Inner(Of RichTextBox)(Field(f, "Notes"))
                                     rtb.Select(6, 4)
                                     Dim boldShown As Boolean = rtb.SelectionFont.Bold
                                     ' "plain", characters 0 to 4, must come back not bold.
                                     rtb.Select(0, 5)
                                     shown.AddRange({Inner(Of TextBox)(Field(f, "Name")).Text, CType(Field(f, "Qty"), NumFieldControl).ValueInt,
                                                     CType(Field(f, "Price"), NumFieldControl).ValueMoney, Inner(Of DateTimePicker)(Field(f, "Due")).Text,
                                                     Inner(Of CheckBox)(Field(f, "Done")).Checked, Inner(Of ComboBox)(Field(f, "Colour")).SelectedValue,
                                                     rtb.Text.TrimEnd(), boldShown, rtb.SelectionFont.Bold})
                                     PressButton(f, "Cancel")
                                 End Sub)
            lvc.EditRecord()
        End Using
        ' Price round-trips to the decimal 9876.5, and "plain bold" is read back with its trailing
        ' line end trimmed.
        Assert.Equal(New Object() {"crate", 1234, 9876.5D, "06/05/2024", True, Db.Blue, "plain bold", True, False}, shown.ToArray)
    End Sub

    <Fact>
    Public Sub ThePaneEditsTheSelectedEntryAcceptsAndCancels()
        SelectEntry(OpenList(Db.Things), Db.Box)
        Dim p As ListEntryForm = PaneOf()
        Dim name As TextBox = Inner(Of TextBox)(Field(p, "Name"))
        Assert.Equal("box", name.Text)
        ' Two rounds show the pane goes back to edit mode after an accept and saves each time.
        For Each value As String In {"box 2", "box 3"}
            Press(StripItem(p, "tsbtnEditMode"))
            name.Text = value
            Press(StripItem(p, "tsbtnAcceptChanges"))
            Assert.Equal(value, Stored(Db.Things, Db.Box, "Name"))
        Next
        Press(StripItem(p, "tsbtnEditMode"))
        name.Text = "lost"
        Press(StripItem(p, "tsbtnCancelChanges"))
        ' Cancel puts back the last accepted text, and the stored value stays unchanged.
        Assert.Equal("box 3", name.Text)
        Assert.Equal("box 3", Stored(Db.Things, Db.Box, "Name"))

        ' A price grouped with dots under the database's decimal comma is saved back as it was.
        Dim cs As String = DbManager.DbConnStr
        ' Sets or clears the Price column's stored thousands separator.
        Dim setPriceGrouping = Sub(sep As Object)
                                   Using th As New BizSqlHelpers.SqlCeTableHelper(cs, "ColInfo", False, True)
                                       th.FillByParam("ColGuid", Db.Col("Price"), True)
                                       th.DataTable.Rows(0)("ColThousandsSep") = sep
                                       th.Update()
                                   End Using
                               End Sub
        setPriceGrouping(".")
        Using th As New BizSqlHelpers.SqlCeTableHelper(cs, Db.Things.ToString, False, True)
            th.FillByParam(ListEngine.RowGuidColName, Db.Box, True)
            th.DataTable.Rows(0)(Db.Col("Price").ToString) = 1234.56D
            th.Update()
        End Using
        ' With a decimal comma and dot grouping, 1234.56 shows as "1.234,56".
        TreeData.SetDbParam("DecimalPoint", ",", True)
        Try
            SelectEntry(OpenList(Db.Things), Db.Box)
            Assert.Equal("1.234,56", Inner(Of TextBox)(Field(PaneOf(), "Price")).Text)
            Press(StripItem(PaneOf(), "tsbtnEditMode"))
            ' Accepting without any change must read "1.234,56" back as 1234.56.
            Press(StripItem(PaneOf(), "tsbtnAcceptChanges"))
            Assert.Equal(1234.56D, Stored(Db.Things, Db.Box, "Price"))
        Finally
            TreeData.SetDbParam("DecimalPoint", ".", True)
            setPriceGrouping(DBNull.Value)
        End Try
    End Sub

    <Fact>
    Public Sub NoFieldCanBeChangedInAReadOnlyView()
        SelectEntry(OpenList(Db.Things), Db.Box)
        Dim p As ListEntryForm = PaneOf()
        Dim done As CheckBox = Inner(Of CheckBox)(Field(p, "Done"))
        ' Outside edit mode the click must leave the check box unticked.
        UserClick(done)
        Assert.False(done.Checked)
        Assert.True(Inner(Of TextBox)(Field(p, "Name")).ReadOnly AndAlso Inner(Of TextBox)(Field(p, "Qty")).ReadOnly)
        Assert.False(Inner(Of DateTimePicker)(Field(p, "Due")).Enabled OrElse Inner(Of ComboBox)(Field(p, "Colour")).Enabled)
        ' Outside edit mode, none of the picture, file or link controls may open any dialog.
        Using a As New DialogAnswerer()
            UserClick(Inner(Of PictureBox)(Field(p, "Photo")))
            Press(StripItem(Field(p, "Files"), "tsbtnAdd"))
            Press(StripItem(Field(p, "PartsUsed"), "tsbtnAdd"))
            Assert.Empty(a.Seen)
        End Using
        Press(StripItem(p, "tsbtnEditMode"))
        ' Edit mode enables the date field and the file field's add button.
        Assert.True(Inner(Of DateTimePicker)(Field(p, "Due")).Enabled AndAlso StripItem(Field(p, "Files"), "tsbtnAdd").Enabled)
        Press(StripItem(p, "tsbtnCancelChanges"))

        ' A view that forbids editing in the pane offers no way into edit mode.
        Dim v As DataRow = TreeData.dtViewInfo.Rows.Find(Db.Things)
        ' Changed only in memory. OpenList reloads the list, so the pane reads the new setting.
        v("ViewAllowInPaneEditing") = False
        Try
            OpenList(Db.Things)
            Assert.False(StripItem(PaneOf(), "tsbtnEditMode").Enabled)
        Finally
            v("ViewAllowInPaneEditing") = DBNull.Value
        End Try
    End Sub

    <Fact>
    Public Sub APictureChosenInItsFieldIsStoredWithAPreviewInTheRow()
        ' A 60×40 picture, so its stored size can be told apart from the 32×32 preview.
        Dim png As String = Path.Combine(NewFolder(), "pic.png")
        Using bmp As New Bitmap(60, 40)
            bmp.Save(png, Imaging.ImageFormat.Png)
        End Using
        SelectEntry(OpenList(Db.Things), Db.Bag)
        ' Mono's timer does not tick again while its own reply waits in a dialog, so a dialog opened
        ' by a reply gets an answerer of its own.
        Using New DialogAnswerer(Sub(f)
                                     Using New DialogAnswerer(Sub(o) ChooseFile(o, png))
                                         UserClick(Inner(Of PictureBox)(Field(f, "Photo")))
                                     End Using
                                     PressButton(f, "OK")
                                 End Sub)
            TestSupport.MainWindow().MyListViewCtrl.EditRecord()
        End Using
        ' The full picture is stored in Attachments, and the row's own cell holds a 32×32 preview.
        Dim picture As Image = DocListView.StreamConvertHelper.BytesToImage(CType(StoredFiles("Photo", Db.Bag)(0)("AttContentBytes"), Byte()))
        Dim preview As Image = DocListView.StreamConvertHelper.BytesToImage(CType(Stored(Db.Things, Db.Bag, "Photo"), Byte()))
        Assert.Equal({New Size(60, 40), New Size(32, 32)}, {picture.Size, preview.Size})
    End Sub

    ''' <summary>The selector's caption, as PickBoltAndNut saw it.</summary>
    Private SelectorCaption As String

    ''' <summary>
    ''' Adds the bolt and the nut from the selector's list of all parts, with their add buttons, and confirms.
    ''' </summary>
    Private Sub PickBoltAndNut(ByVal s As Form)
        ' Waits for both selector panes to load. The bottom pane lists the parts on offer.
        Dim panes As ListViewControl() = AllControls(s).OfType(Of ListViewControl)().Select(AddressOf Loaded).ToArray
        Dim offered As ListViewControl = panes.First(Function(l) l.Mode = ListViewControl.ModeEnum.SelectorBottom)
        SelectorCaption = CType(s, LinkedEntriesSelectorForm).tslblCaptionText.Text
        For Each part As Guid In {Db.Bolt, Db.Nut}
            Dim ix As Integer = offered.MyDGV.Rows.Cast(Of DataGridViewRow)().First(Function(r) part.Equals(r.Cells(ListEngine.RowGuidColName).Value)).Index
            ' A click in the SelectorBtn column of the part's row adds that part.
            GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(offered.MyDGV, {New DataGridViewCellEventArgs(offered.MyDGV.Columns("SelectorBtn").Index, ix)})
            ' The top pane takes the entry in a load of its own.
            Array.ForEach(panes, Sub(p) Loaded(p))
        Next
        PressButton(s, "OK")
    End Sub

    ''' <summary>
    ''' The parts' view shows their linked-list field, which has no table column; the summary leaves
    ''' it out.
    ''' </summary>
    <Fact>
    Public Sub EntriesPickedInTheSelectorAreCountedAndShowInTheOtherListsLinkedListField()
        ' Bag gets the bolt and the nut through the selector, opened from its PartsUsed field in
        ' the entry dialog.
        Dim things As ListViewControl = OpenList(Db.Things)
        SelectEntry(things, Db.Bag)
        Using New DialogAnswerer(Sub(f)
                                     Using New DialogAnswerer(AddressOf PickBoltAndNut)
                                         Press(StripItem(Field(f, "PartsUsed"), "tsbtnAdd"))
                                     End Using
                                     PressButton(f, "OK")
                                 End Sub)
            TestSupport.MainWindow().MyListViewCtrl.EditRecord()
        End Using
        Assert.Equal("Linked Entries from: Parts ", SelectorCaption)
        ' The grid cell of a linked-entries field shows the count of its entries.
        Assert.Equal("(2 entries)", things.MyEngine.myDataTable.Rows.Find(Db.Bag)(Db.Col("PartsUsed").ToString))
        SelectEntry(OpenList(Db.Parts), Db.Bolt)
        ' The bolt's UsedIn field lists the Things entries that link to it, which here is only
        ' bag.
        Dim usedIn As ListViewControl = Loaded(Inner(Of ListViewControl)(Field(PaneOf(), "UsedIn")))
        Assert.Equal({"bag"}, usedIn.MyDGV.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(Db.Col("Name").ToString).Value)).ToArray)
    End Sub

    <Fact>
    Public Sub FilesAreAttachedDownloadedZoomedAndDeleted()
        Dim dir As String = NewFolder()
        Dim alpha As String = Path.Combine(dir, "alpha.txt"), beta As String = Path.Combine(dir, "beta.bin")
        File.WriteAllText(alpha, "alpha file")
        File.WriteAllBytes(beta, {1, 2, 3, 0, 255})
        SelectEntry(OpenList(Db.Things), Db.Box)
        Dim p As ListEntryForm = PaneOf()
        Dim files As Control = Field(p, "Files")
        Press(StripItem(p, "tsbtnEditMode"))
        ' Two replies answer the two file dialogs in turn, one per add.
        Using New DialogAnswerer(Sub(o) ChooseFile(o, alpha), Sub(o) ChooseFile(o, beta))
            Press(StripItem(files, "tsbtnAdd"))
            Press(StripItem(files, "tsbtnAdd"))
        End Using
        Press(StripItem(p, "tsbtnAcceptChanges"))
        Assert.Equal({"alpha.txt", "beta.bin"}, StoredFiles("Files", Db.Box).Select(Function(r) CStr(r("AttFileName"))))

        Dim tiles As DocListView.ItemControl() = AllControls(files).OfType(Of DocListView.ItemControl)().ToArray
        ' Selects the first tile, which the download acts on.
        UserClick(tiles(0))
        Dim target As String = NewFolder()
        ' Mono's folder dialog, as a person choosing the folder leaves it: its path set, then OK.
        Using New DialogAnswerer(Sub(fb)
                                     ' Mono shows the folder dialog as a form whose private owner
                                     ' field holds the FolderBrowserDialog. The path is set on the
                                     ' owner before OK.
                                     Dim owner As Object = fb.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(fb)
                                     CType(owner, FolderBrowserDialog).SelectedPath = target
                                     PressButton(fb, "OK")
                                 End Sub)
            Press(StripItem(files, "tsbtnDownload"))
        End Using
        Assert.Equal(File.ReadAllBytes(alpha), File.ReadAllBytes(Path.Combine(target, "alpha.txt")))

        Dim small As Integer = tiles(0).Height
        ' A larger zoom step makes the tiles taller.
        Press(StripItem(files, "tsbtnZoom3"))
        Assert.True(tiles(0).Height > small)

        Press(StripItem(p, "tsbtnEditMode"))
        ' Deleting needs edit mode and a selected tile, and the confirmation is answered Yes.
        UserClick(tiles(0))
        Using New DialogAnswerer(Sub(m) PressButton(m, "Yes"))
            Press(StripItem(files, "tsbtnX"))
        End Using
        Press(StripItem(p, "tsbtnAcceptChanges"))
        Assert.Equal({"beta.bin"}, StoredFiles("Files", Db.Box).Select(Function(r) CStr(r("AttFileName"))))
    End Sub

    <Fact>
    Public Sub NextInTheDialogSavesTheShownEntryBeforeMovingOn()
        Dim lvc As ListViewControl = OpenList(Db.Things)
        ' The first entry in the grid's current order is edited.
        Dim first As Guid = CType(lvc.MyDGV.Rows(0).Cells(ListEngine.RowGuidColName).Value, Guid)
        SelectEntry(lvc, first)
        Dim names As New List(Of String)
        Using New DialogAnswerer(Sub(f)
                                     Dim name As TextBox = Inner(Of TextBox)(Field(f, "Name"))
                                     names.Add(name.Text)
                                     Inner(Of TextBox)(Field(f, "Qty")).Text = "5"
                                     ' Next saves the shown entry and moves to another, so the
                                     ' name shown changes while Qty 5 is stored for the first
                                     ' entry, even though the dialog is then cancelled.
                                     PressButton(f, "Next >>")
                                     names.Add(name.Text)
                                     PressButton(f, "Cancel")
                                 End Sub)
            lvc.EditRecord()
        End Using
        Assert.NotEqual(names(0), names(1))
        Assert.Equal(5, Stored(Db.Things, first, "Qty"))
    End Sub

    <Fact>
    Public Sub ANoteEmptiedInThePaneLeavesNothingStored()
        SelectEntry(OpenList(Db.Things), Db.Bag)
        Dim p As ListEntryForm = PaneOf()
        Dim rtb As RichTextBox = Inner(Of RichTextBox)(Field(p, "Notes"))
        ' A note with text is stored as one Attachments row. Emptying it must leave no row for
        ' that field.
        For Each text As String In {"a short note", ""}
            Press(StripItem(p, "tsbtnEditMode"))
            rtb.Text = text
            Press(StripItem(p, "tsbtnAcceptChanges"))
            Assert.Equal(If(text = "", 0, 1), StoredFiles("Notes", Db.Bag).Length)
        Next
    End Sub

End Class
