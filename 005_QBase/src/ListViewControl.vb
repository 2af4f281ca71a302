''' <summary>
''' Shows the entries of one list through one of its views: the view's columns in their order and
''' width, its sort and filter, the row colour and icon taken from a category column, and its
''' formatting rules. ListEngine loads the rows on its worker; this control raises the loading
''' events, computes the calculated columns, and adds, edits and deletes entries.
''' </summary>
Public Class ListViewControl

    ''' <summary>
    ''' Main is the editable grid of the main window. Simple and Embedded are the read-only grids of
    ''' the linked fields; SelectorTop and SelectorBottom are the two panes of the linked entries
    ''' selector, with a remove and an add button on each row.
    ''' </summary>
    Public Enum ModeEnum
        NotSet
        Main
        Simple
        Embedded
        SelectorTop
        SelectorBottom
    End Enum

    Public Class SelectedEntryEventArgs
        Inherits EventArgs
        ''' <summary>Grid row index of the selected entry, -1 when there is none.</summary>
        Public selRowIx As Integer
        Public Sub New(ByVal selRowIx As Integer)
            Me.selRowIx = selRowIx
        End Sub
    End Class

    Public Class SelectorEventArgs
        Inherits EventArgs
        Public RowGuid As Guid
        Public Sub New(ByVal rowGuid As Guid)
            Me.RowGuid = rowGuid
        End Sub
    End Class

    Public Event LoadingStarted(ByRef sender As Object, ByRef e As EventArgs)
    Public Event LoadingCompleted(ByRef sender As Object, ByRef e As EventArgs)
    Public Event SelectedEntryChanged(ByRef sender As Object, ByRef e As SelectedEntryEventArgs)
    Public Event AddButtonClicked(ByRef sender As Object, ByRef e As SelectorEventArgs)

    Public Property Mode As ModeEnum
    ''' <summary>The engine's BindingSource, which the grid is bound to; set by Initialize.</summary>
    Public Binding As BindingSource
    Public MyEngine As ListEngine
    Public dtColInfo As DataTable
    Public myListInfoRow As DataRow
    Public myViewInfoRow As DataRow
    Public Initialized As Boolean

    Private Const SelectorColName As String = "SelectorBtn"

    Private MyListData As ListData
    Private MyViewGuid As Guid
    Private WithEvents EngineBW As System.ComponentModel.BackgroundWorker
    Private thCatItems As BizSqlHelpers.SqlCeTableHelper
    Private CalcCols As New List(Of DataRow)
    Private SubListHelpers As New List(Of SubListColumnHelper)
    Private ImgHelper As ListImageColumnHelper
    Private SearchEngine As ListSearchEngine
    Private CompHelper As New ComputedColumnHelper
    ''' <summary>Each rule's filter expression with the style it gives, in FmtOrder.</summary>
    Private FmtRules As New List(Of Tuple(Of String, DataGridViewCellStyle))
    Private FmtMatches As New Dictionary(Of DataRow, DataGridViewCellStyle)
    Private RowColorCol, RowIconCol As String
    Private IconCache As New Dictionary(Of String, Image)
    Private Shared ReadOnly NoImage As New Bitmap(1, 1)
    Private CanChange As Boolean
    Private IsLoading As Boolean
    Private LastSelRowGuid As Guid
    Private FreeFilterText As String = ""
    ''' <summary>The view's filter when it is applied to the loaded rows rather than in the load.</summary>
    Private ViewFilterOnRows As String = ""

#Region "Initialize"

    ''' <summary>
    ''' Builds the grid's columns for the view and a new engine for the list; the rows come with
    ''' RefreshValues. It may run again on the same control, with the same or another list. The view
    ''' row is looked up by viewGuid, then by listGuid, which is the guid of the list's default view.
    ''' </summary>
    Public Sub Initialize(ByVal listGuid As Guid, ByVal viewGuid As Guid, ByVal mode As ModeEnum)
        Initialized = False
        IsLoading = False
        Me.Mode = mode
        MyDGV.DataSource = Nothing
        MyDGV.Columns.Clear()
        If listGuid = Guid.Empty Then Exit Sub

        myViewInfoRow = TreeData.dtViewInfo.Rows.Find(viewGuid)
        If myViewInfoRow Is Nothing Then myViewInfoRow = TreeData.dtViewInfo.Rows.Find(listGuid)
        If myViewInfoRow Is Nothing Then
            MyViewGuid = listGuid
        Else
            MyViewGuid = CType(myViewInfoRow("ViewGUID"), Guid)
        End If

        MyListData = New ListData(DbManager.DbConnStr, listGuid, False, True)
        MyListData.FeedColInfo(True)
        MyListData.FeedColViewInfoByView(MyViewGuid)
        dtColInfo = MyListData.dtColInfo
        myListInfoRow = MyListData.MyListInfoRow

        MyEngine = New ListEngine(Me)
        MyEngine.Initialize(DbManager.DbConnStr, listGuid.ToString, Not AppVars.PowerMode)
        ' The schema and key are read now, so the work columns can be added before any load.
        MyEngine.myTableHelper.SetPrimaryKey(New String() {ListEngine.RowGuidColName}, True)
        Binding = MyEngine.Binding
        EngineBW = MyEngine.BW
        SearchEngine = Nothing
        AddWorkColumns()
        LoadCategoryItems()
        LoadFormattingRules()

        CanChange = (mode = ModeEnum.Main AndAlso HasChangeRights())
        ' Set before the columns, which keep their own read-only state under it.
        MyDGV.ReadOnly = Not CanChange
        BuildColumns()

        SubListHelpers.Clear()
        ImgHelper = Nothing
        For Each col As DataGridViewColumn In MyDGV.Columns
            If TypeOf col.Tag Is ColTypesEnum Then
                Select Case CType(col.Tag, ColTypesEnum)
                    Case ColTypesEnum.LinkToEntries
                        SubListHelpers.Add(New SubListColumnHelper(DbManager.DbConnStr, MyEngine.myDataTable, MyViewGuid, Guid.Parse(col.Name)))
                    Case ColTypesEnum.Image
                        If ImgHelper Is Nothing Then ImgHelper = New ListImageColumnHelper(Me)
                End Select
            End If
        Next

        MyDGV.AutoGenerateColumns = False
        MyDGV.DataSource = Binding
        LastSelRowGuid = Guid.Empty
        Initialized = True
    End Sub

    ''' <summary>
    ''' RowFlag marks rows found by the search, RowColorInt and RowIconKey hold the row colour and
    ''' icon, and each calculated column gets a Decimal column named by its ColGuid. None of them is
    ''' in the database.
    ''' </summary>
    Private Sub AddWorkColumns()
        Dim dt As DataTable = MyEngine.myDataTable
        dt.Columns.Add(ListEngine.RowFlagColName, GetType(Boolean)).DefaultValue = False
        dt.Columns.Add(ListEngine.RowColorColName, GetType(Integer))
        dt.Columns.Add(ListEngine.RowIconColName, GetType(String))
        CalcCols.Clear()
        For Each cir As DataRow In dtColInfo.Rows
            If CInt(cir("ColType")) = ColTypesEnum.Calculation AndAlso Not dt.Columns.Contains(cir("ColGuid").ToString) Then
                dt.Columns.Add(cir("ColGuid").ToString, GetType(Decimal))
                CalcCols.Add(cir)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Items of every category list the columns link to, in one table keyed by CatItemGUID.
    ''' </summary>
    Private Sub LoadCategoryItems()
        thCatItems = New BizSqlHelpers.SqlCeTableHelper(DbManager.DbConnStr, "CategoriesAndChecklists", False, Not AppVars.PowerMode)
        thCatItems.SetPrimaryKey(New String() {"CatItemGUID"}, True)
        For Each cir As DataRow In dtColInfo.Rows
            If CInt(cir("ColType")) = ColTypesEnum.Category AndAlso Not IsDBNull(cir("ColLinkedList")) Then
                thCatItems.FillByParam("CatListGUID", cir("ColLinkedList"), False)
            End If
        Next
        RowColorCol = ViewColGuidStr("ViewRowColorByColGuid")
        RowIconCol = ViewColGuidStr("ViewRowIconByColGuid")
    End Sub

    Private Function ViewColGuidStr(ByVal field As String) As String
        If myViewInfoRow Is Nothing OrElse IsDBNull(myViewInfoRow(field)) Then Return ""
        Return myViewInfoRow(field).ToString
    End Function

    ''' <summary>
    ''' White is what the formatting page stores for a colour never picked, so it changes nothing.
    ''' </summary>
    Private Sub LoadFormattingRules()
        FmtRules.Clear()
        Dim thFmtInfo As New BizSqlHelpers.SqlCeTableHelper(DbManager.DbConnStr, "FormattingInfo", False, Not AppVars.PowerMode)
        thFmtInfo.FillByParamAndOrder("ViewGuid", MyViewGuid, "FmtOrder", False, True)
        For Each fr As DataRow In thFmtInfo.DataTable.Rows
            If IsDBNull(fr("FmtFilterSql")) OrElse fr("FmtFilterSql").ToString.Trim = "" Then Continue For
            Dim st As New DataGridViewCellStyle
            Dim fs As FontStyle = FontStyle.Regular
            If IsTrue(fr("FmtBoldYN")) Then fs = fs Or FontStyle.Bold
            If IsTrue(fr("FmtItalicsYN")) Then fs = fs Or FontStyle.Italic
            If fs <> FontStyle.Regular Then st.Font = New Font(MyDGV.Font, fs)
            If Not IsDBNull(fr("FmtFontColor")) AndAlso CInt(fr("FmtFontColor")) <> Color.White.ToArgb Then st.ForeColor = Color.FromArgb(CInt(fr("FmtFontColor")))
            If Not IsDBNull(fr("FmtRowColor")) AndAlso CInt(fr("FmtRowColor")) <> Color.White.ToArgb Then st.BackColor = Color.FromArgb(CInt(fr("FmtRowColor")))
            FmtRules.Add(Tuple.Create(fr("FmtFilterSql").ToString, st))
        Next
        thFmtInfo.Dispose()
    End Sub

    ''' <summary>
    ''' Without a login or as administrator everything may be changed; otherwise the user's ChangeYN
    ''' right on the view decides.
    ''' </summary>
    Private Function HasChangeRights() As Boolean
        If AppVars.LoggedUserGuid = Guid.Empty OrElse AppVars.LoggedAsAdmin Then Return True
        Dim pr As DataRow = UsersData.dtUserPermissions.Rows.Find(New Object() {AppVars.LoggedUserGuid, MyViewGuid, CInt(NodeStyleEnum.NaviListView)})
        Return pr IsNot Nothing AndAlso pr.RowState <> DataRowState.Deleted AndAlso IsTrue(pr("ChangeYN"))
    End Function

    ''' <summary>
    ''' The hidden RowGuid column comes first, then the selector button and the row icon where they
    ''' apply, then the view's visible columns by ColViewOrder. Without a view row every column of
    ''' the list is shown, by ColOrder.
    ''' </summary>
    Private Sub BuildColumns()
        AddColumn(New DataGridViewTextBoxColumn, ListEngine.RowGuidColName, "", True).Visible = False
        If Mode = ModeEnum.SelectorTop OrElse Mode = ModeEnum.SelectorBottom Then
            AddColumn(New DataGridViewImageColumn, SelectorColName, "", False).Width = 24
        End If
        If RowIconCol <> "" Then
            Dim ic As DataGridViewColumn = AddColumn(New DataGridViewImageColumn, ListEngine.RowIconColName, "", True)
            ic.Width = 24
            ic.DefaultCellStyle.NullValue = Nothing
        End If

        If myViewInfoRow Is Nothing Then
            For Each cir As DataRow In dtColInfo.Rows
                AddDataColumn(cir, Nothing)
            Next
        Else
            Dim dv As New DataView(MyListData.dtColViewInfo, "", "ColViewOrder ASC", DataViewRowState.CurrentRows)
            For Each cvir As DataRowView In dv
                If Not IsTrue(cvir("ColViewVisibleYN")) Then Continue For
                Dim cir As DataRow = dtColInfo.Rows.Find(cvir("ColGuid"))
                If cir IsNot Nothing Then AddDataColumn(cir, cvir.Row)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Columns that keep nothing in the list's table (linked lists, attachments) are not shown. The
    ''' grid edits text, numbers, dates and check boxes; the other types change through the entry
    ''' form. Tag holds the column type.
    ''' </summary>
    Private Sub AddDataColumn(ByVal cir As DataRow, ByVal cvir As DataRow)
        Dim name As String = cir("ColGuid").ToString
        If Not MyEngine.myDataTable.Columns.Contains(name) Then Exit Sub
        Dim colType As ColTypesEnum = CType(cir("ColType"), ColTypesEnum)
        Dim col As DataGridViewColumn
        Select Case colType
            Case ColTypesEnum.DateTime
                Dim cc As New CalendarColumn
                cc.Required = IsTrue(cir("ColRequiredYN"))
                Dim fmt As String = If(IsDBNull(cir("ColDateTimeFormat")), "dd/MM/yyyy", cir("ColDateTimeFormat").ToString)
                cc.DefaultCellStyle.Format = fmt
                col = cc
            Case ColTypesEnum.CheckBox
                col = New DataGridViewCheckBoxColumn
            Case ColTypesEnum.Image
                col = New DataGridViewImageColumn With {.ImageLayout = DataGridViewImageCellLayout.Zoom}
                col.DefaultCellStyle.NullValue = Nothing
            Case Else
                col = New DataGridViewTextBoxColumn
                col.ValueType = MyEngine.myDataTable.Columns(name).DataType
        End Select
        Select Case colType
            Case ColTypesEnum.Int4, ColTypesEnum.Money, ColTypesEnum.Calculation, ColTypesEnum.Id
                col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                col.DefaultCellStyle.Format = NumberFormat(cir, colType)
                Dim ci As Globalization.CultureInfo = CType(Globalization.CultureInfo.CurrentCulture.Clone(), Globalization.CultureInfo)
                If Not IsDBNull(cir("ColThousandsSep")) Then ci.NumberFormat.NumberGroupSeparator = cir("ColThousandsSep").ToString
                col.DefaultCellStyle.FormatProvider = ci
        End Select
        col.Tag = colType
        AddColumn(col, name, cir("ColName").ToString, True)
        col.ReadOnly = Not {ColTypesEnum.Text, ColTypesEnum.Int4, ColTypesEnum.Money, ColTypesEnum.DateTime, ColTypesEnum.CheckBox}.Contains(colType)
        If cvir IsNot Nothing Then
            If Not IsDBNull(cvir("ColViewWidth")) Then col.Width = Math.Max(CInt(cvir("ColViewWidth")), 5)
            If IsTrue(cvir("ColViewWordWrapYN")) Then col.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        End If
    End Sub

    ''' <summary>
    ''' The column's own ColFormat wins; otherwise whole numbers for Int4, ColDecimalPlaces (2 when
    ''' unset) for Money, ColDecimalPlaces or the plain value for calculations, and ids as they are.
    ''' </summary>
    Private Function NumberFormat(ByVal cir As DataRow, ByVal colType As ColTypesEnum) As String
        If Not IsDBNull(cir("ColFormat")) AndAlso cir("ColFormat").ToString.Trim <> "" Then Return cir("ColFormat").ToString
        Select Case colType
            Case ColTypesEnum.Int4
                Return "N0"
            Case ColTypesEnum.Money
                Return "N" & If(IsDBNull(cir("ColDecimalPlaces")), 2, CInt(cir("ColDecimalPlaces")))
            Case ColTypesEnum.Calculation
                If Not IsDBNull(cir("ColDecimalPlaces")) Then Return "N" & CInt(cir("ColDecimalPlaces"))
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Columns sort on a header click only when the view leaves the sort to the user.
    ''' </summary>
    Private Function AddColumn(ByVal col As DataGridViewColumn, ByVal name As String, ByVal header As String, ByVal bound As Boolean) As DataGridViewColumn
        col.Name = name
        col.HeaderText = header
        If bound Then col.DataPropertyName = name
        If myViewInfoRow IsNot Nothing AndAlso IsTrue(myViewInfoRow("ViewSortByUserYN")) Then
            col.SortMode = DataGridViewColumnSortMode.Automatic
        Else
            col.SortMode = DataGridViewColumnSortMode.NotSortable
        End If
        MyDGV.Columns.Add(col)
        Return col
    End Function

#End Region

#Region "Loading"

    ''' <summary>
    ''' Loads every row the view's filter lets through. ViewFilter is the machine form the view
    ''' settings store, and goes into the engine's WHERE clause.
    ''' </summary>
    Public Sub RefreshValues()
        If Not Initialized Then Exit Sub
        StartLoading()
        ViewFilterOnRows = ""
        If myViewInfoRow IsNot Nothing AndAlso IsTrue(myViewInfoRow("ViewFilterYN")) AndAlso _
            Not IsDBNull(myViewInfoRow("ViewFilter")) AndAlso myViewInfoRow("ViewFilter").ToString.Trim <> "" Then
            Dim filter As String = myViewInfoRow("ViewFilter").ToString
            If CalcCols.Any(Function(cir) filter.Contains(cir("ColGuid").ToString)) Then
                ' A calculated column is not in the database, so such a filter, which the view
                ' settings test as a DataColumn expression, goes on the loaded rows.
                ViewFilterOnRows = filter
                MyEngine.Load()
            Else
                MyEngine.Load(filter)
            End If
        Else
            MyEngine.Load()
        End If
    End Sub

    ''' <summary>
    ''' Shows exactly these rows; Nothing or an empty array shows none.
    ''' </summary>
    Public Sub RefreshValues(ByVal rowGuids As Guid())
        If Not Initialized Then Exit Sub
        If rowGuids Is Nothing Then rowGuids = New Guid() {}
        StartLoading()
        ViewFilterOnRows = ""
        MyEngine.Load(rowGuids, True)
    End Sub

    ''' <summary>
    ''' Adds one row to those shown; a row already shown is only reloaded.
    ''' </summary>
    Public Sub FeedSingleEntry(ByVal rowGuid As Guid)
        If Not Initialized Then Exit Sub
        StartLoading()
        MyEngine.Load(New Guid() {rowGuid}, False)
    End Sub

    Public Function GetAllRowGuids() As Guid()
        If MyEngine Is Nothing Then Return New Guid() {}
        Return (From dr As DataRow In MyEngine.myDataTable.Rows _
                Where dr.RowState <> DataRowState.Deleted _
                Select CType(dr(ListEngine.RowGuidColName), Guid)).ToArray
    End Function

    Private Sub StartLoading()
        IsLoading = True
        If ImgHelper IsNot Nothing Then ImgHelper.ClearImageRequests()
        RaiseEvent LoadingStarted(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' ListEngine's own handler runs first and binds the loaded table; when it started one more
    ''' load instead, this waits for that one.
    ''' </summary>
    Private Sub EngineBW_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles EngineBW.RunWorkerCompleted
        If IsDisposed OrElse Not Initialized OrElse MyEngine.BW.IsBusy Then Exit Sub
        If Binding.DataSource IsNot Nothing Then AfterLoad()
        IsLoading = False
        LastSelRowGuid = CurrentRowGuid()
        RaiseEvent LoadingCompleted(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Works out the calculated columns, row colours and icons, applies the view's sort, works out
    ''' the sub-list summaries and applies the free filter. The calculated values are in no database
    ''' column, so rows that came in unchanged are left unchanged by them. The grid is bound
    ''' again at the end: Mono's grid does not bind its columns to a table that reaches the
    ''' BindingSource after the grid was bound to it.
    ''' </summary>
    Private Sub AfterLoad()
        Dim clean As New List(Of DataRow)
        Binding.RaiseListChangedEvents = False
        For Each dr As DataRow In MyEngine.myDataTable.Rows
            If dr.RowState = DataRowState.Deleted Then Continue For
            If dr.RowState = DataRowState.Unchanged Then clean.Add(dr)
            ComputeRow(dr)
        Next
        For Each dr As DataRow In clean
            dr.AcceptChanges()
        Next
        If myViewInfoRow IsNot Nothing AndAlso IsTrue(myViewInfoRow("ViewSortYN")) AndAlso Not IsDBNull(myViewInfoRow("ViewSort")) Then
            Try
                ' The rows themselves take the view's order. Under a sorted BindingSource a row moves
                ' when its edit is committed, which happens while the grid is moving between cells,
                ' and Mono's grid fails there.
                For Each dr As DataRow In MyEngine.myDataTable.Select("", myViewInfoRow("ViewSort").ToString)
                    If dr.RowState <> DataRowState.Unchanged Then Continue For
                    Dim values As Object() = dr.ItemArray
                    MyEngine.myDataTable.Rows.Remove(dr)
                    MyEngine.myDataTable.Rows.Add(values).AcceptChanges()
                Next
            Catch ex As Exception
                ' A sort naming a column since deleted leaves the rows in load order.
            End Try
        End If
        ' The sub-list summaries are columns of the table, kept as changes (see SaveRow).
        For Each h As SubListColumnHelper In SubListHelpers
            h.Load()
        Next
        Binding.RaiseListChangedEvents = True
        EvaluateFormatting()
        ApplyFreeFilter()
        MyDGV.DataSource = Nothing
        MyDGV.DataSource = Binding
    End Sub

    ''' <summary>
    ''' Each calculated column is evaluated in ColOrder, so a formula can use a calculated column
    ''' before it.
    ''' </summary>
    Private Sub ComputeRow(ByVal dr As DataRow)
        For Each cir As DataRow In CalcCols
            CompHelper.Compute(dr, dtColInfo, CType(cir("ColGuid"), Guid), If(IsDBNull(cir("ColFormula")), "", cir("ColFormula").ToString))
        Next
        dr(ListEngine.RowColorColName) = CatItemValue(dr, RowColorCol, "CatItemColor")
        dr(ListEngine.RowIconColName) = CatItemValue(dr, RowIconCol, "CatItemImgKey")
    End Sub

    Private Function CatItemValue(ByVal dr As DataRow, ByVal colName As String, ByVal field As String) As Object
        If colName = "" OrElse Not dr.Table.Columns.Contains(colName) OrElse IsDBNull(dr(colName)) Then Return DBNull.Value
        Dim ci As DataRow = thCatItems.DataTable.Rows.Find(dr(colName))
        If ci Is Nothing Then Return DBNull.Value
        Return ci(field)
    End Function

    ''' <summary>
    ''' Rules are taken in FmtOrder, and the first rule a row meets formats it. The expressions are
    ''' in the DataColumn syntax the formatting page tests them with.
    ''' </summary>
    Private Sub EvaluateFormatting()
        FmtMatches.Clear()
        For Each rule As Tuple(Of String, DataGridViewCellStyle) In FmtRules
            Try
                For Each dr As DataRow In MyEngine.myDataTable.Select(rule.Item1)
                    If Not FmtMatches.ContainsKey(dr) Then FmtMatches.Add(dr, rule.Item2)
                Next
            Catch ex As Exception
                ' A rule whose expression does not fit the table formats nothing.
            End Try
        Next
    End Sub

#End Region

#Region "Entries"

    ''' <summary>
    ''' Add Item (inGrid False) opens the entry dialog on a new row, which is kept only on OK; Add
    ''' Row (inGrid True) saves a new row at once and starts editing it in the grid. Id columns take
    ''' their next values.
    ''' </summary>
    Public Sub AddRecord(ByVal inGrid As Boolean)
        If Not Initialized OrElse Not CanChange Then Exit Sub
        MyDGV.EndEdit()
        Dim dr As DataRow = MyEngine.myDataTable.NewRow
        Dim rowGuid As Guid = Guid.NewGuid
        dr(ListEngine.RowGuidColName) = rowGuid
        For Each cir As DataRow In dtColInfo.Rows
            If CInt(cir("ColType")) = ColTypesEnum.Id AndAlso dr.Table.Columns.Contains(cir("ColGuid").ToString) Then
                dr(cir("ColGuid").ToString) = IdColumnHelper.GenerateNextValue(cir, True)
            End If
        Next
        MyEngine.myDataTable.Rows.Add(dr)

        If inGrid Then
            MyListData.UpdateColInfo()
            SaveRow(rowGuid, True)
            SelectRow(rowGuid)
            ' Mono's grid returns Nothing from Columns.GetFirstColumn, so the columns are ordered here.
            Dim col As DataGridViewColumn = (From c As DataGridViewColumn In MyDGV.Columns
                                             Where c.Visible AndAlso Not c.ReadOnly Order By c.DisplayIndex).FirstOrDefault
            ' Mono's grid makes the first row of an empty list no current row, so the position is read.
            If col IsNot Nothing AndAlso Binding.Position >= 0 AndAlso Binding.Position < MyDGV.Rows.Count Then
                ' The grid takes the focus, so what the user types next goes into the new cell.
                MyDGV.Focus()
                MyDGV.CurrentCell = MyDGV(col.Index, Binding.Position)
                MyDGV.BeginEdit(True)
            End If
        Else
            Using f As New ListEntryForm
                If f.ShowDialog(Me, dr) = DialogResult.OK Then
                    f.PersistFormData()
                    MyListData.UpdateColInfo()
                    SaveRow(rowGuid, True)
                    SelectRow(rowGuid)
                    ' The pane loaded the row while it was still blank.
                    RaiseSelectedEntry(True)
                Else
                    ' The entry is dropped and its ids are given back.
                    dr.Delete()
                    dtColInfo.RejectChanges()
                End If
            End Using
        End If
    End Sub

    Public Sub EditRecord()
        If Not Initialized OrElse Not CanChange OrElse MyDGV.CurrentRow Is Nothing Then Exit Sub
        MyDGV.EndEdit()
        Dim ix As Integer = MyDGV.CurrentRow.Index
        Dim rowGuid As Guid = CurrentRowGuid()
        Using f As New ListEntryForm
            If f.ShowDialog(Me, ix) = DialogResult.OK Then
                f.PersistFormData()
                SaveRow(rowGuid, True)
                RaiseSelectedEntry(True)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Deletes the selected entries, after asking, with their links and attachments.
    ''' </summary>
    Public Sub DeleteRecord()
        If Not Initialized OrElse Not CanChange Then Exit Sub
        MyDGV.EndEdit()
        Dim rowGuids As New List(Of Guid)
        ' The grid selects cells: each row that holds one is an entry to delete.
        For Each rowIx As Integer In (From c As DataGridViewCell In MyDGV.SelectedCells Select c.RowIndex Distinct)
            rowGuids.Add(CType(MyDGV(ListEngine.RowGuidColName, rowIx).Value, Guid))
        Next
        If rowGuids.Count = 0 AndAlso MyDGV.CurrentRow IsNot Nothing Then rowGuids.Add(CurrentRowGuid())
        If rowGuids.Count = 0 Then Exit Sub
        If MsgBox(String.Format("Delete the {0} selected entries?", rowGuids.Count), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, _
                  My.Application.Info.Title) <> MsgBoxResult.Yes Then Exit Sub
        For Each rowGuid As Guid In rowGuids
            DataRemovalHelper.DeleteDataRowLinkedInfo(rowGuid)
            MyEngine.myDataTable.Rows.Find(rowGuid).Delete()
        Next
        MyEngine.myTableHelper.Update()
    End Sub

    ''' <summary>
    ''' Works out the row's calculated columns, colour, icon and sub-list summaries, and with
    ''' persist saves the list's table.
    ''' </summary>
    Public Sub SaveRow(ByVal rowGuid As Guid, ByVal persist As Boolean)
        If Not Initialized Then Exit Sub
        Dim dr As DataRow = MyEngine.myDataTable.Rows.Find(rowGuid)
        If dr Is Nothing Then Exit Sub
        Dim wasUnchanged As Boolean = (dr.RowState = DataRowState.Unchanged)
        ComputeRow(dr)
        If wasUnchanged Then dr.AcceptChanges()
        ' A sub-list summary is a column of the table: a new one goes to the database with the row,
        ' or the row's next update no longer finds the row it read.
        For Each h As SubListColumnHelper In SubListHelpers
            h.Load(rowGuid)
        Next
        If persist Then MyEngine.myTableHelper.Update()
        EvaluateFormatting()
        MyDGV.Invalidate()
    End Sub

    Private Sub SelectRow(ByVal rowGuid As Guid)
        Dim ix As Integer = Binding.Find(ListEngine.RowGuidColName, rowGuid)
        If ix >= 0 Then Binding.Position = ix
    End Sub

#End Region

#Region "Search"

    ''' <summary>
    ''' Shows only rows whose text columns hold the text, and those the search engine flags for
    ''' holding it in a note. An empty text shows every row again.
    ''' </summary>
    Public Sub SetFreeFilter(ByVal text As String)
        FreeFilterText = text
        If Not Initialized Then Exit Sub
        ApplyFreeFilter()
        If text <> "" Then
            If SearchEngine Is Nothing Then SearchEngine = New ListSearchEngine(Me)
            SearchEngine.BeginSearchAsync(text)
        End If
    End Sub

    Private Sub ApplyFreeFilter()
        If Binding.DataSource Is Nothing Then Exit Sub
        Dim viewFilter As String = If(ViewFilterOnRows = "", "", "(" & ViewFilterOnRows & ") AND ")
        If FreeFilterText = "" Then
            If viewFilter = "" Then Binding.RemoveFilter() Else Binding.Filter = ViewFilterOnRows
            Exit Sub
        End If
        ' Quotes are doubled and the LIKE wildcards bracketed, so the text matches as typed.
        Dim pat As New System.Text.StringBuilder
        For Each ch As Char In FreeFilterText
            If "[]*%".IndexOf(ch) >= 0 Then
                pat.Append("[" & ch & "]")
            ElseIf ch = "'"c Then
                pat.Append("''")
            Else
                pat.Append(ch)
            End If
        Next
        Dim parts As New List(Of String)
        For Each cir As DataRow In dtColInfo.Rows
            If CInt(cir("ColType")) = ColTypesEnum.Text AndAlso MyEngine.myDataTable.Columns.Contains(cir("ColGuid").ToString) Then
                parts.Add(String.Format("[{0}] LIKE '%{1}%'", cir("ColGuid"), pat))
            End If
        Next
        parts.Add(String.Format("[{0}] = True", ListEngine.RowFlagColName))
        Binding.Filter = viewFilter & "(" & String.Join(" OR ", parts) & ")"
    End Sub

#End Region

#Region "Grid"

    Private Function CurrentRowGuid() As Guid
        If MyDGV.CurrentRow Is Nothing Then Return Guid.Empty
        Dim v As Object = MyDGV(ListEngine.RowGuidColName, MyDGV.CurrentRow.Index).Value
        If TypeOf v Is Guid Then Return CType(v, Guid)
        Return Guid.Empty
    End Function

    ''' <summary>
    ''' Raised when the current row becomes another entry, or always with force.
    ''' </summary>
    Private Sub RaiseSelectedEntry(ByVal force As Boolean)
        Dim rowGuid As Guid = CurrentRowGuid()
        If rowGuid = LastSelRowGuid AndAlso Not force Then Exit Sub
        LastSelRowGuid = rowGuid
        Dim ix As Integer = -1
        If MyDGV.CurrentRow IsNot Nothing Then ix = MyDGV.CurrentRow.Index
        RaiseEvent SelectedEntryChanged(Me, New SelectedEntryEventArgs(ix))
    End Sub

    ''' <summary>
    ''' While loading the grid passes through empty states; LoadingCompleted follows instead.
    ''' </summary>
    Private Sub MyDGV_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyDGV.CurrentCellChanged
        If Initialized AndAlso Not IsLoading Then RaiseSelectedEntry(False)
    End Sub

    ''' <summary>
    ''' The main window's totals line, shown while the view's Totals Line is on: the aggregates of the
    ''' selected cells (the grid selects cells, as a sheet does) in the format kept in the label's
    ''' Tag. Count takes every non-empty shown cell, the others only the numeric ones.
    ''' </summary>
    Private Sub MyDGV_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyDGV.SelectionChanged
        If Mode <> ModeEnum.Main Then Exit Sub
        Dim lbl As ToolStripStatusLabel = MainWindow.tsslblAggregates
        ' A grid being replaced or disposed is no longer initialized, and hides the line.
        lbl.Visible = Initialized AndAlso myViewInfoRow IsNot Nothing AndAlso IsTrue(myViewInfoRow("ViewTotalsYN"))
        If Not lbl.Visible Then Exit Sub
        Dim values As List(Of Object) = (From c As DataGridViewCell In MyDGV.SelectedCells
                                         Where c.Visible AndAlso c.Value IsNot Nothing AndAlso Not IsDBNull(c.Value) AndAlso c.Value.ToString <> "" Select c.Value).ToList
        Dim nums As List(Of Decimal) = (From v In values Where Type.GetTypeCode(v.GetType) >= TypeCode.SByte AndAlso
                                        Type.GetTypeCode(v.GetType) <= TypeCode.Decimal Select CDec(v)).ToList
        Dim numCount As Integer = nums.Count
        If numCount = 0 Then nums.Add(0)
        lbl.Text = String.Format(lbl.Tag.ToString, nums.Min, nums.Max, Math.Round(nums.Average, 2), values.Count, numCount, nums.Sum)
    End Sub

    ''' <summary>
    ''' A cell edited in the grid is saved with its row, once the grid has finished ending the edit,
    ''' since committing it may move the row under the view's sort.
    ''' </summary>
    Private Sub MyDGV_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles MyDGV.CellEndEdit
        If Not Initialized OrElse Mode <> ModeEnum.Main OrElse e.RowIndex < 0 OrElse e.RowIndex >= Binding.Count Then Exit Sub
        Dim drv As DataRowView = TryCast(Binding(e.RowIndex), DataRowView)
        If drv IsNot Nothing Then BeginInvoke(New Action(Of DataRowView)(AddressOf SaveEditedRow), drv)
    End Sub

    Private Sub SaveEditedRow(ByVal drv As DataRowView)
        drv.EndEdit()
        SaveRow(CType(drv(ListEngine.RowGuidColName), Guid), True)
        RaiseSelectedEntry(True)
    End Sub

    ''' <summary>
    ''' Editors start from text the grid reads back in the current culture: numbers without their
    ''' display format, dates in ISO form.
    ''' </summary>
    Private Sub MyDGV_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles MyDGV.EditingControlShowing
        Dim cell As DataGridViewCell = MyDGV.CurrentCell
        If TypeOf e.Control Is CalendarEditingControl Then
            CType(e.Control, CalendarEditingControl).CustomFormat = If(cell.OwningColumn.DefaultCellStyle.Format.IndexOfAny("Hh".ToCharArray) >= 0, "yyyy-MM-dd HH:mm", "yyyy-MM-dd")
        ElseIf cell.ValueType Is GetType(Integer) OrElse cell.ValueType Is GetType(Decimal) Then
            e.Control.Text = Convert.ToString(cell.Value, cell.InheritedStyle.FormatProvider)
        End If
    End Sub

    ''' <summary>
    ''' A value the column cannot take stays in the cell for correction, without the grid's error
    ''' dialog.
    ''' </summary>
    Private Sub MyDGV_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles MyDGV.DataError
        e.ThrowException = False
    End Sub

    ''' <summary>
    ''' Category cells show the item's name, image cells the thumbnail (the row's preview until it
    ''' is loaded), and the icon column the icon of the row's category. Every cell of a row takes the
    ''' row's category colour, then the style of the first formatting rule the row meets.
    ''' </summary>
    Private Sub MyDGV_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles MyDGV.CellFormatting
        If Not Initialized OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse e.RowIndex >= Binding.Count Then Exit Sub
        Dim drv As DataRowView = TryCast(Binding(e.RowIndex), DataRowView)
        If drv Is Nothing Then Exit Sub
        Dim col As DataGridViewColumn = MyDGV.Columns(e.ColumnIndex)

        If col.Name = SelectorColName Then
            e.Value = If(Mode = ModeEnum.SelectorTop, My.Resources.sel_remove_16, My.Resources.sel_add_16)
        ElseIf col.Name = ListEngine.RowIconColName Then
            e.Value = GetIcon(e.Value)
            e.FormattingApplied = True
        ElseIf TypeOf col.Tag Is ColTypesEnum AndAlso CType(col.Tag, ColTypesEnum) = ColTypesEnum.Category Then
            Dim ci As DataRow = Nothing
            If TypeOf e.Value Is Guid Then ci = thCatItems.DataTable.Rows.Find(e.Value)
            e.Value = If(ci Is Nothing, "", ci("CatItemName").ToString)
            e.FormattingApplied = True
        ElseIf TypeOf col.Tag Is ColTypesEnum AndAlso CType(col.Tag, ColTypesEnum) = ColTypesEnum.Image Then
            ImgHelper.RegisterImageRequest(e.RowIndex, e.ColumnIndex, e.Value)
            If TypeOf e.Value Is Byte() Then e.Value = StreamConvertHelper.BytesToImage(CType(e.Value, Byte()))
            e.FormattingApplied = True
        End If
        ' Mono paints a red cross in an image cell without an image, where .NET paints nothing.
        If TypeOf col Is DataGridViewImageColumn AndAlso e.Value Is Nothing Then e.Value = NoImage

        Dim dr As DataRow = drv.Row
        If Not IsDBNull(dr(ListEngine.RowColorColName)) Then e.CellStyle.BackColor = Color.FromArgb(CInt(dr(ListEngine.RowColorColName)))
        Dim st As DataGridViewCellStyle = Nothing
        If FmtMatches.TryGetValue(dr, st) Then
            If st.Font IsNot Nothing Then e.CellStyle.Font = st.Font
            If Not st.ForeColor.IsEmpty Then e.CellStyle.ForeColor = st.ForeColor
            If Not st.BackColor.IsEmpty Then e.CellStyle.BackColor = st.BackColor
        End If
    End Sub

    Private Function GetIcon(ByVal key As Object) As Image
        If key Is Nothing OrElse IsDBNull(key) OrElse key.ToString = "" Then Return Nothing
        Dim img As Image = Nothing
        If Not IconCache.TryGetValue(key.ToString, img) Then
            img = IconRetrievalHelper.GetCatIcon(key.ToString)
            IconCache.Add(key.ToString, img)
        End If
        Return img
    End Function

    ''' <summary>
    ''' The selector's buttons: the top pane drops the row from the shown set only (the entry stays
    ''' in the database), the bottom pane hands the row to the host.
    ''' </summary>
    Private Sub MyDGV_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles MyDGV.CellClick
        If Not Initialized OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse MyDGV.Columns(e.ColumnIndex).Name <> SelectorColName Then Exit Sub
        Dim rowGuid As Guid = CType(MyDGV(ListEngine.RowGuidColName, e.RowIndex).Value, Guid)
        If Mode = ModeEnum.SelectorTop Then
            MyEngine.myDataTable.Rows.Remove(MyEngine.myDataTable.Rows.Find(rowGuid))
        Else
            RaiseEvent AddButtonClicked(Me, New SelectorEventArgs(rowGuid))
        End If
    End Sub

    Private Shared Function IsTrue(ByVal v As Object) As Boolean
        Return Not IsDBNull(v) AndAlso CBool(v)
    End Function

#End Region

End Class
