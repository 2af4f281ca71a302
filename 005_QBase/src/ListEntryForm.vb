''' <summary>
''' Shows one list entry as card tabs of typed field controls, either as a modal dialog or docked
''' inside a host with the tabs at the bottom. On Shown, Initialize loads the view's cards, column
''' info and field settings. It builds one tab button and one hidden FlowLayoutPanel per card,
''' matched by card Guid, and fills each panel with controls named by column Guid. A tab click shows
''' its panel, sizes its fields per flow line and loads row values into it once, flagging the
''' panel's Tag. PersistFormData writes only flagged panels back to the row, and EditMode decides
''' the read-only state.
''' </summary>
Public Class ListEntryForm

    ''' <summary>
    ''' Host list view whose grid, data engine, list row and view row this form reads. It is
    ''' declared WithEvents, so the loading and selection handlers at the end of the class attach
    ''' whenever it is assigned.
    ''' </summary>
    Public WithEvents MyListViewCtrl As ListViewControl

    ''' <summary>
    ''' Grid of the host list view. RefreshValues reads the "RowGuid" cell of row MySelRowIx from it
    ''' and treats any index outside its row range as no current row.
    ''' </summary>
    Public MyGrid As DataGridView
    ''' <summary>
    ''' Index of the current row in the grid. It is -1 when the dialog was opened with a DataRow,
    ''' which RefreshValues treats in modal mode as "keep the row already set".
    ''' </summary>
    Public MySelRowIx As Integer
    ''' <summary>
    ''' Column metadata of the list, rebuilt in Initialize. Its dtColInfo table is searched by
    ''' column Guid with Rows.Find to learn each control's column type.
    ''' </summary>
    Public MyListData As ListData
    ''' <summary>
    ''' Data table of the list engine. Rows.Find on it needs a primary key, which RefreshValues
    ''' checks before looking a row up by its Guid.
    ''' </summary>
    Public MyDataTable As DataTable
    Public myListInfoRow As DataRow
    Public myViewInfoRow As DataRow
    ''' <summary>
    ''' Entry shown now. It is Nothing when there is no current row; the controls then get
    ''' placeholder values and SaveFieldChange returns False.
    ''' </summary>
    Public MyDataRow As DataRow
    ''' <summary>
    ''' Guid of MyDataRow. It is passed to the Note, Image, Attachments and link controls, which
    ''' fetch and store their own content for this entry by it.
    ''' </summary>
    Public MyDataRowGuid As Guid

    ''' <summary>
    ''' Table helper over the CardInfo table. Its DataTable, captured in dtCardInfo below, is filled
    ''' in Initialize with the view's cards and then read by RefreshCards through that same
    ''' reference.
    ''' </summary>
    Private thCardInfo As New BizSqlHelpers.SqlCeTableHelper(DbManager.DbConnStr, "CardInfo", False, Not AppVars.PowerMode)
    Private dtCardInfo As DataTable = Me.thCardInfo.DataTable
    ''' <summary>
    ''' Per-view field settings: visibility, card, order, widths, heights and flow breaks.
    ''' Initialize keys this table on ColGuid, so PopulateWithFields, CalculateCurrentSizeTotals and
    ''' PerformFieldSizing can find a field's settings with Rows.Find by the Guid held in the
    ''' control's name.
    ''' </summary>
    Private thFieldViewInfo As New BizSqlHelpers.SqlCeTableHelper(DbManager.DbConnStr, "FieldViewInfo", False, Not AppVars.PowerMode)
    Private dtFieldViewInfo As DataTable = Me.thFieldViewInfo.DataTable
    ''' <summary>
    ''' View over the same field settings rows. PopulateWithFields sorts it by FieldViewOrder so
    ''' each card's controls are added in display order.
    ''' </summary>
    Private dvFieldViewInfo As New DataView(Me.dtFieldViewInfo)

    'This structure contains cumulative information about the fields visible on a specific card
    Structure FieldInfo
        Dim fGuid As Guid           'field Guid in ListColumnsInfo
        Dim fOrder As Integer       'field relative order within the card
        Dim fType As ColTypesEnum         'field type
        Dim fName As String         'field name caption
        Dim fModified As Boolean    'signals whether the page engine system has modified the value assigned to this field
        Dim fWidthPer As Integer
        Dim fLinkedList As Guid
        Dim fParentList As Guid
        Dim fHint As String
    End Structure

    'Const for Field Margins
    Private Const hMrg As Integer = 0
    ''' <summary>
    ''' Margins are applied on both sides of each field: PerformFieldSizing subtracts twice the
    ''' margin from every width and height. With both margins at zero, the computed sizes are used
    ''' unchanged.
    ''' </summary>
    Private Const vMrg As Integer = 0

    'Working vars for the redraw procedure
    Dim fixedHeightTotal As Integer
    ''' <summary>
    ''' The two totals sum, over all flow lines of the card, each line's tallest fixed height and
    ''' each line's largest height percentage. CalculateCurrentSizeTotals computes them for the
    ''' visible card, and PerformFieldSizing uses them to share out the parent's height.
    ''' </summary>
    Dim scaledHeightTotal As Integer
    ''' <summary>
    ''' The first index is the flow line number stored in each field control's Tag. ReDim in
    ''' CalculateCurrentSizeTotals resizes the array per card, so it describes the card last shown
    ''' by a tab click.
    ''' </summary>
    Dim totalFieldWidthArray(0, 0) As Integer      'element:0 for fixed size; element:1 for scaled size

    ''' <summary>
    ''' Panel of the card now shown. Because it is WithEvents, assigning a new panel moves the
    ''' Layout and MouseEnter handlers to it. It stays Nothing until the first tab click, which
    ''' keeps sizing and refreshing idle until then.
    ''' </summary>
    Dim WithEvents VisibleFieldFlowPanel As FlowLayoutPanel
    ''' <summary>
    ''' While True, RefreshValues treats every row as missing and shows the empty preview.
    ''' Initialize sets it to False at its end.
    ''' </summary>
    Public EventLock As Boolean

    ''' <summary>
    ''' Docked over the whole form. BringToFront hides the card area when there is no current row,
    ''' and SendToBack reveals it again.
    ''' </summary>
    Dim EmptyPreviewCtrl As New EmptyPreviewControl
    ''' <summary>
    ''' Created only for the modal dialog, where it binds the caption label and the minimize,
    ''' maximize, restore and close buttons of the custom title bar.
    ''' </summary>
    Dim bf As BorderlessFormHelper

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Guards Initialize against running twice. It stays False if Initialize leaves early because
    ''' the host has no view row.
    ''' </summary>
    Private IsInitialized As Boolean

    Private b_EditMode As Boolean = False
    ''' <summary>
    ''' The setter acts only on a real change: it also sets the application-wide
    ''' AppVars.AppInEditMode and shows either the Edit button or the Accept and Cancel pair.
    ''' Controls do not change their read-only state here; that happens on the next RefreshValues.
    ''' </summary>
    Public Property EditMode As Boolean
        Get
            Return Me.b_EditMode
        End Get

        Set(value As Boolean)
            If Me.b_EditMode <> value Then 'property change
                AppVars.AppInEditMode = value
                Me.b_EditMode = value
                Me.tsbtnEditMode.Visible = Not value
                Me.tsbtnAcceptChanges.Visible = value
                Me.tsbtnCancelChanges.Visible = value
            End If
        End Set

    End Property

    ''' <summary>
    ''' Embedded use records only the host here. The data table, grid, list row and view row are
    ''' read from it in Initialize once the form is shown.
    ''' </summary>
    Public Shadows Sub Show(ByVal myLVCtrl As ListViewControl)
        Me.MyListViewCtrl = myLVCtrl

        MyBase.Show()
    End Sub

    ''' <summary>
    ''' Opens the dialog on a grid row. MyDataRow is cleared so RefreshValues later resolves the row
    ''' from the grid's "RowGuid" cell at selRowIx.
    ''' </summary>
    Public Shadows Function ShowDialog(ByVal myLVCtrl As ListViewControl, selRowIx As Integer) As DialogResult

        Me.MyListViewCtrl = myLVCtrl
        Me.MySelRowIx = selRowIx

        ' The table and grid are taken from the host here as well; Initialize reads them again
        ' from the same host when the form is shown.
        Me.MyDataTable = myLVCtrl.MyEngine.myDataTable
        Me.MyGrid = myLVCtrl.MyDGV

        Me.MyDataRowGuid = Nothing
        Me.MyDataRow = Nothing

        Return MyBase.ShowDialog()
    End Function

    ''' <summary>
    ''' Opens the dialog on a given row. MySelRowIx = -1 makes RefreshValues keep this preset row in
    ''' modal mode instead of reading the grid.
    ''' </summary>
    Public Shadows Function ShowDialog(ByVal myLVCtrl As ListViewControl, ByVal dataRow As DataRow) As DialogResult

        Me.MyListViewCtrl = myLVCtrl
        Me.MySelRowIx = -1

        Me.MyDataTable = myLVCtrl.MyEngine.myDataTable
        Me.MyGrid = myLVCtrl.MyDGV

        ' The row must have a "RowGuid" column. Its value becomes MyDataRowGuid for the controls
        ' that load their content by row.
        Me.MyDataRowGuid = dataRow.Item("RowGuid")
        Me.MyDataRow = dataRow

        Return MyBase.ShowDialog()
    End Function

    ''' <summary>
    ''' Arranges the form for its two uses before it is shown. Me.Modal is True only inside
    ''' ShowDialog, so the same form becomes either a dialog with tabs on top or a borderless child
    ''' docked in its host with tabs at the bottom.
    ''' </summary>
    Private Sub MyBase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The borderless helper exists only for the dialog; the embedded form has neither border
        ' nor title bar.
        If Me.Modal Then
            bf = New BorderlessFormHelper(Me, Me.tslblCaptionText, Me.tsbtnMin, Me.tsbtnMax, Me.tsbtnRes, Me.tsbtnX, Nothing)
        End If
        Me.BackColor = My.Settings.ThemeWndActiveColor

        ' The title bar renderer uses one theme color for both ends of its gradient, giving a flat
        ' bar.
        Dim mymy As New RibbonStripRenderer
        mymy.BackColor = My.Settings.ThemeWndActiveColor
        mymy.BackColorTop = mymy.BackColor
        mymy.BackColorBottom = mymy.BackColor
        mymy.BtnSelBackColor = Color.LightSteelBlue
        mymy.TabSelForeColor = Color.White
        mymy.TabTransForeColor = Color.White
        With Me.tsTitleBar
            .Renderer = mymy
            .BackColor = My.Settings.ThemeWndActiveColor
        End With

        If Me.Modal Then
            ' EditMode changes from False to True here, so the setter shows Accept and Cancel. The
            ' next lines hide them again because the dialog works with its OK and Cancel buttons
            ' instead.
            Me.EditMode = True
            Me.tsbtnEditMode.Visible = False
            Me.tsbtnAcceptChanges.Visible = False
            Me.tsbtnCancelChanges.Visible = False
            Me.Padding = New Padding(2)
            ' Row 3 holds the tab strip in embedded use. The dialog collapses it and moves the
            ' strip into row 1.
            Me.TableLayoutPanel1.RowStyles(3).Height = 0
            Me.TableLayoutPanel1.SetRow(Me.TabStripCards, 1)
            Me.AcceptButton = Me.btnOK
            Me.CancelButton = Me.btnCancel

            With Me.TabStripCards.MyRenderer
                .TabSelForeColor = Color.White
                .TabTransForeColor = Color.White
                .TabSelBackColor = Color.LightSteelBlue
                .TabCheckedBackColor = My.Settings.ThemeWndActiveColor
                .TabCheckedForeColor = Color.White
                .BtnSelBackColor = Color.LightSteelBlue
                .BtnCheckedBackColor = Color.White
                .OutlineColor = My.Settings.ThemeWndActiveColor

            End With
            With Me.TabStripCards
                .BackColor = My.Settings.ThemeWndActiveColor
                .BackColorTop = .BackColor
                .BackColorBottom = .BackColor
            End With

        Else

            ' b_EditMode is already False, so this setter call changes nothing. The next three
            ' lines therefore set the toolbar state for view mode explicitly.
            Me.EditMode = False
            Me.tsbtnEditMode.Visible = True
            Me.tsbtnAcceptChanges.Visible = False
            Me.tsbtnCancelChanges.Visible = False
            Me.Padding = New Padding(0)
            ' A form can be added to another control's Controls only when it is not top level.
            ' With no border and Dock Fill, it then fills its host like a panel.
            Me.TopLevel = False
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            Me.MinimumSize = New Size(0, 0)
            Me.Dock = DockStyle.Fill
            Me.Text = ""
            Me.ControlBox = False
            ' Rows 0, 1 and 4 are collapsed and the tab strip moves to row 3. That row starts at
            ' 30 pixels until TabStripCards_SizeChanged matches it to the strip's height.
            Me.TableLayoutPanel1.RowStyles(0).Height = 0
            Me.TableLayoutPanel1.RowStyles(1).Height = 0
            Me.TableLayoutPanel1.RowStyles(3).Height = 30
            Me.TableLayoutPanel1.RowStyles(4).Height = 0
            Me.TableLayoutPanel1.SetRow(Me.TabStripCards, 3)

            Me.AcceptButton = Nothing
            Me.CancelButton = Nothing

            With Me.TabStripCards.MyRenderer

                .TabCheckedBackColor = Color.White
                .TabSelBackColor = Color.GhostWhite
                .BtnCheckedBackColor = My.Settings.ThemeWndColor
                .OutlineColor = My.Settings.ThemeWndActiveColor
                .FullyTabbed = True
            End With
            With Me.TabStripCards
                .Dock = DockStyle.Bottom
                .ShowItemToolTips = False
                .TabsLocatedAtBottom = True
                .BackColor = MainWindow.BackColor
                .BackColorTop = .BackColor
                .BackColorBottom = .BackColor
            End With

            With Me.pnlExternal
                .BackColor = My.Settings.ThemeWndActiveColor
                .Padding = New Padding(1, 0, 1, 0)
                .Margin = New Padding(0)
            End With

        End If

        Me.EmptyPreviewCtrl.Dock = DockStyle.Fill
        ' Added after the designer controls and docked Fill. Whether it covers them is decided
        ' later by BringToFront and SendToBack in Initialize and RefreshValues.
        Me.Controls.Add(Me.EmptyPreviewCtrl)

        Me.Panel2.BackColor = Color.White

    End Sub

    Private Sub InputForm_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown

        ' Runs after Load, so the Modal-dependent layout set there is already in place when cards
        ' are built and the first tab is clicked.
        Me.Initialize(Me.MyListViewCtrl)

    End Sub


    ''' <summary>
    ''' Builds the whole card area for the host's current view, and the order of steps matters. Card
    ''' rows must be loaded before RefreshCards makes panels from them, and column info and keyed
    ''' field settings must exist before PopulateWithFields looks fields up. Panels must be filled
    ''' before a tab click sizes and loads them. It leaves early, uninitialized, when the host has
    ''' no view row.
    ''' </summary>
    Private Sub Initialize(ByVal myLVCtrl As ListViewControl)

        If Me.IsInitialized Then
            MsgBox("Error: ListEntryForm already initialized")
            Exit Sub
        End If

        Me.MyListViewCtrl = myLVCtrl
        Me.MyDataTable = myLVCtrl.MyEngine.myDataTable
        ' List and view rows come from the host; a view row of Nothing means there is no card
        ' layout to build.
        Me.myListInfoRow = myLVCtrl.myListInfoRow
        Me.myViewInfoRow = myLVCtrl.myViewInfoRow

        If Me.myViewInfoRow Is Nothing Then
            Exit Sub
        End If

        Me.MyGrid = myLVCtrl.MyDGV

        If Not Me.Modal Then
            ' In embedded use, the Edit button is enabled only when the user may edit in this
            ' pane, and the empty preview covers the cards until a row is loaded.
            Me.tsbtnEditMode.Enabled = Me.GetEditPanePermission()
            Me.EmptyPreviewCtrl.BringToFront()
        End If

        'Retrieve information on fields visible on cards
        Me.thCardInfo.SetPrimaryKey(New String() {"CardGUID"}, True)
        ' Card rows are filtered by the view's Guid and ordered by CardOrder, which becomes the
        ' order of the tab buttons.
        Me.thCardInfo.FillByParamAndOrder("ViewGUID", CType(Me.myViewInfoRow.Item("ViewGUID"), Guid), "CardOrder", False, True)

        'Read column info
        Me.MyListData = Nothing
        ' A new ListData replaces any previous one. FeedColInfo fills dtColInfo, which must be
        ' searchable by column Guid for PopulateWithFields, RefreshValues and SaveFieldChange.
        Me.MyListData = New ListData(DbManager.DbConnStr, Me.myListInfoRow.Item("ListGUID"), False, True)
        Me.MyListData.FeedColInfo(True)
        Me.MyListData.FeedCardInfo()

        'Retrieve user entered information about fields on each card
        Me.thFieldViewInfo.SetPrimaryKey(New String() {"ColGuid"}, True)
        ' Keyed on ColGuid, so each column has one settings row for this view; every lookup by a
        ' control's name relies on this key.
        Me.thFieldViewInfo.FillByParam("ViewGuid", Me.myViewInfoRow.Item("ViewGUID"), True)

        'Display Fields in card area
        Me.RefreshCards()
        Me.PopulateWithFields()

        'Display the first available card
        For Each tsbtn As ToolStripItem In Me.TabStripCards.Items
            ' Clicks the first card button, tagged "1", through the normal click path, so
            ' TabStripCards_ItemClicked shows, sizes and loads that card. With no cards, nothing
            ' is clicked and VisibleFieldFlowPanel stays Nothing.
            If tsbtn.Tag IsNot Nothing AndAlso tsbtn.Tag.ToString = "1" Then
                CommonFunctionsHelper.PerformItemClick(tsbtn)
                Exit For
            End If
        Next tsbtn

        If Me.Modal Then
            ' The tab click above has already marked the visible panel as loaded, so this call
            ' does not reload values. It resolves the current row again and reapplies the
            ' read-only state.
            Me.RefreshValues(Me.MySelRowIx, True)
        End If

        ' Both panels take the host grid's background color, as RefreshCards and the tab click do
        ' for the card panels.
        Me.TableLayoutPanel1.BackColor = Me.MyGrid.BackgroundColor
        Me.Panel2.BackColor = Me.MyGrid.BackgroundColor

        ' From here on, RefreshValues loads rows; whenever EventLock is True, it shows the empty
        ' preview instead.
        Me.EventLock = False
        Me.IsInitialized = True

        Me.Refresh()
    End Sub

    ''' <summary>
    ''' For each card row, in CardOrder, creates a tab button and a hidden FlowLayoutPanel, both
    ''' named with the card Guid string. TabStripCards_ItemClicked finds the panel through the
    ''' button's name. Panel1 is cleared first, so it holds only these card panels, which
    ''' PopulateWithFields and PersistFormData rely on when they cast its controls.
    ''' </summary>
    Private Sub RefreshCards()
        'remove all controls & reinit objects

        Me.Panel1.Controls.Clear()

        For Each cir As DataRow In Me.dtCardInfo.Rows

            Dim newButton As New ToolStripButton
            newButton.Name = cir.Item("CardGUID").ToString
            newButton.Text = cir.Item("CardName").ToString
            ' Tag 1 marks card buttons. ItemClicked and Initialize compare Tag.ToString with "1",
            ' so strip items without this tag are ignored.
            newButton.Tag = 1
            newButton.Padding = New Padding(2)
            newButton.Margin = New Padding(6, 0, 0, 0)
            Me.TabStripCards.Items.Add(newButton)

            Dim newPanel As New FlowLayoutPanel
            With newPanel
                .Name = newButton.Name
                ' AutoSize with GrowAndShrink and Dock Top make the panel as tall as its wrapped
                ' fields need at its docked width.
                .AutoSize = True
                .AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink
                .Dock = System.Windows.Forms.DockStyle.Top
                .FlowDirection = FlowDirection.LeftToRight
                If Me.MyGrid IsNot Nothing Then
                    .BackColor = Me.MyGrid.BackgroundColor
                End If
                ' Each panel stays hidden until its tab is clicked, so only one card panel is
                ' visible at a time.
                .Visible = False
            End With
            Me.Panel1.Controls.Add(newPanel)
        Next cir
    End Sub

    ''' <summary>
    ''' Shows the clicked card: it hides every panel, shows the one named like the button and makes
    ''' it the visible panel, which rewires its events. The size totals are built before sizing
    ''' because PerformFieldSizing reads the line totals and each control's line index from Tag.
    ''' </summary>
    Private Sub TabStripCards_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles TabStripCards.ItemClicked
        If e.ClickedItem.Tag IsNot Nothing AndAlso e.ClickedItem.Tag.ToString = "1" Then

            For Each ctrl As Control In Me.Panel1.Controls
                ctrl.Visible = False
            Next

            Me.Panel1.Controls(e.ClickedItem.Name).Visible = True
            Me.VisibleFieldFlowPanel = Me.Panel1.Controls(e.ClickedItem.Name)
            Me.CalculateCurrentSizeTotals(Me.VisibleFieldFlowPanel)
            Me.PerformFieldSizing(Me.VisibleFieldFlowPanel)
            If Me.MyGrid IsNot Nothing Then
                Me.VisibleFieldFlowPanel.BackColor = Me.MyGrid.BackgroundColor
                Me.Panel1.BackColor = Me.VisibleFieldFlowPanel.BackColor
            End If
            ' Reloads values only if the panel's Tag is not yet True. Switching back to a card
            ' already loaded keeps any unsaved edits in its controls.
            Me.RefreshValues(Me.MySelRowIx, True)
        End If

    End Sub

    ''' <summary>
    ''' Moves to another row. It clears the loaded flag of every card panel, so each card reloads
    ''' its values when next shown, and reloads the visible card at once.
    ''' </summary>
    Sub LoadRecord(selRowIx As Integer, force As Boolean)
        Me.MySelRowIx = selRowIx

        'Force reload on all tabs (empty tags value causes future reload)
        For Each fglp As Control In Me.Panel1.Controls
            ' False rather than Nothing; either makes RefreshValues treat the panel as not loaded,
            ' and makes PersistFormData skip it.
            fglp.Tag = False
        Next

        Me.RefreshValues(Me.MySelRowIx, True)

    End Sub

    Sub PopulateWithFields()

        ' Sorting the shared view makes each card's controls follow FieldViewOrder. In an
        ' ascending DataView sort, DBNull orders come first.
        Me.dvFieldViewInfo.Sort = "FieldViewOrder ASC"

        ' Every settings row is checked against every card panel, and a field is added only to the
        ' panel whose name equals its FieldViewOnCardGuid. Example: with 3 cards and 10 settings
        ' rows, the inner loop runs 30 times, but each visible field lands on one card.
        For Each flp As FlowLayoutPanel In Me.Panel1.Controls

            flp.Controls.Clear()

            ' Loop through all field ordered by card view order
            For Each fvRv As DataRowView In Me.dvFieldViewInfo

                'read listcolumninfo for basic parameters
                Dim colInfoRow As DataRow = Me.MyListData.dtColInfo.Rows.Find(fvRv.Item("ColGuid"))
                ' Settings that refer to a column missing from this list's column info are
                ' skipped.
                If colInfoRow Is Nothing Then
                    'no such column
                    Continue For
                End If

                'read current fieldviewinfo for current card parameters (visibility/multiline)
                Dim fieldViewInfoRow As DataRow = Me.dtFieldViewInfo.Rows.Find(fvRv.Item("ColGuid"))

                'check if field visible in current view
                If fieldViewInfoRow Is Nothing _
                    OrElse
                    Information.IsDBNull(fieldViewInfoRow.Item("FieldViewVisibleYN")) _
                    OrElse
                     CBool(fieldViewInfoRow.Item("FieldViewVisibleYN")) = False _
                    OrElse
                        Information.IsDBNull(fieldViewInfoRow.Item("FieldViewOnCardGuid")) _
                    Then
                    ' A field is hidden when its settings row is missing, its visible flag is
                    ' DBNull or False, or it has no card. The DBNull checks come before CBool and
                    ' CType because those cannot convert DBNull, and OrElse stops at the first
                    ' true test.
                    Continue For
                End If

                'check if field in current card
                If CType(fieldViewInfoRow.Item("FieldViewOnCardGuid"), Guid) <> Guid.Parse(flp.Name) Then
                    ' Guid.Parse(flp.Name) turns the panel name back into the card Guid. This
                    ' works because RefreshCards named each panel from a Guid string.
                    Continue For
                End If

                'Get new card control
                Dim ctrl As Control = Me.CreateFieldControl(colInfoRow, fieldViewInfoRow)

                'Assign to flowpanel
                If ctrl IsNot Nothing Then
                    ' Controls take the panel's color and a zero margin, so the widths computed by
                    ' PerformFieldSizing are not widened by margins.
                    ctrl.BackColor = flp.BackColor
                    ctrl.Margin = New Padding(0, 0, 0, 0)
                    flp.Controls.Add(ctrl)
                    ' A flow break ends the line after this control. CalculateCurrentSizeTotals
                    ' counts these breaks to split the card into lines for sizing.
                    If Not Information.IsDBNull(fieldViewInfoRow.Item("FieldViewFlowBreakYN")) _
                        AndAlso CBool(fieldViewInfoRow.Item("FieldViewFlowBreakYN")) Then
                        flp.SetFlowBreak(ctrl, True)
                    End If
                End If

            Next fvRv

        Next flp

    End Sub

    ''' <summary>
    ''' Builds one field control for a column from its column row (cir) and its view settings row
    ''' (fvir). Every type gets the same defaults when settings are DBNull: order Int32.MaxValue,
    ''' empty name and width 100. Each control starts read-only with a placeholder value that
    ''' RefreshValues replaces when a row is loaded. Calculation and unknown types return Nothing,
    ''' which PopulateWithFields skips.
    ''' </summary>
    Private Function CreateFieldControl(ByVal cir As DataRow, _
                                        ByVal fvir As DataRow _
                                    ) As System.Windows.Forms.Control

        'Local variables
        Dim ctrl As Control = Nothing

        Select Case CType(cir.Item("ColType"), ColTypesEnum)

            ' Id fields stay read-only in every mode. -1 is the placeholder shown when no row
            ' supplies an id, the same value RefreshValues uses.
            Case ColTypesEnum.Id

                ctrl = New IdFieldControl
                With DirectCast(ctrl, IdFieldControl)
                    .fGuid = cir.Item("ColGuid")
                    .fType = CInt(cir.Item("ColType"))
                    ' Every typed branch repeats this pattern. The f-prefixed properties describe
                    ' the field, while the sizing code reads widths and heights from
                    ' dtFieldViewInfo rather than from fWidthPer.
                    If Information.IsDBNull(fvir.Item("FieldViewOrder")) Then
                        .fOrder = Int32.MaxValue
                    Else
                        .fOrder = fvir.Item("FieldViewOrder")
                    End If
                    If Information.IsDBNull(cir.Item("ColName")) Then
                        .fName = ""
                    Else
                        .fName = cir.Item("ColName").ToString
                    End If
                    If Information.IsDBNull(fvir.Item("FieldViewWidthPer")) Then
                        .fWidthPer = 100
                    Else
                        .fWidthPer = CInt(fvir.Item("FieldViewWidthPer"))
                    End If
                    .fReadOnly = True
                    .Value = -1
                End With

            ' Text also takes word wrap from the view settings, False when unset.
            Case ColTypesEnum.Text

                ctrl = New TextFieldControl
                With DirectCast(ctrl, TextFieldControl)
                    .fGuid = cir.Item("ColGuid")
                    .fType = CInt(cir.Item("ColType"))
                    If Information.IsDBNull(fvir.Item("FieldViewOrder")) Then
                        .fOrder = Int32.MaxValue
                    Else
                        .fOrder = fvir.Item("FieldViewOrder")
                    End If
                    If Information.IsDBNull(cir.Item("ColName")) Then
                        .fName = ""
                    Else
                        .fName = cir.Item("ColName").ToString
                    End If
                    If Information.IsDBNull(fvir.Item("FieldViewWidthPer")) Then
                        .fWidthPer = 100
                    Else
                        .fWidthPer = CInt(fvir.Item("FieldViewWidthPer"))
                    End If
                    If Information.IsDBNull(fvir.Item("FieldViewWordWrapYN")) Then
                        .fWordWrap = False
                    Else
                        .fWordWrap = CBool(fvir.Item("FieldViewWordWrapYN"))
                    End If
                    .fReadOnly = True
                    .value = String.Empty
                End With

            ' Int4 and Money share NumFieldControl and are told apart by the FieldTypeEnum passed
            ' to its constructor. Both read a hint and a thousands separator from the column, each
            ' empty when DBNull.
            Case ColTypesEnum.Int4

                ctrl = New NumFieldControl(NumFieldControl.FieldTypeEnum.Int4)
                With DirectCast(ctrl, NumFieldControl)
                    .fGuid = cir.Item("ColGuid")
                    .fType = CInt(cir.Item("ColType"))
                    If Information.IsDBNull(fvir.Item("FieldViewOrder")) Then
                        .fOrder = Int32.MaxValue
                    Else
                        .fOrder = fvir.Item("FieldViewOrder")
                    End If
                    If Information.IsDBNull(cir.Item("ColName")) Then
                        .fName = ""
                    Else
                        .fName = cir.Item("ColName").ToString
                    End If
                    If Information.IsDBNull(fvir.Item("FieldViewWidthPer")) Then
                        .fWidthPer = 100
                    Else
                        .fWidthPer = CInt(fvir.Item("FieldViewWidthPer"))
                    End If
                    If Information.IsDBNull(cir.Item("ColHint")) Then
                        .fHint = ""
                    Else
                        .fHint = cir.Item("ColHint").ToString
                    End If
                    If Information.IsDBNull(cir.Item("ColThousandsSep")) Then
                        .fThousandSep = ""
                    Else
                        .fThousandSep = cir.Item("ColThousandsSep").ToString
                    End If
                    .fReadOnly = True
                    .ValueInt = 0
                End With

            Case ColTypesEnum.Money

                ctrl = New NumFieldControl(NumFieldControl.FieldTypeEnum.Money)
                With DirectCast(ctrl, NumFieldControl)
                    .fGuid = cir.Item("ColGuid")
                    .fType = CInt(cir.Item("ColType"))
                    If Information.IsDBNull(fvir.Item("FieldViewOrder")) Then
                        .fOrder = Int32.MaxValue
                    Else
                        .fOrder = fvir.Item("FieldViewOrder")
                    End If
                    If Information.IsDBNull(cir.Item("ColName")) Then
                        .fName = ""
                    Else
                        .fName = cir.Item("ColName").ToString
                    End If
                    If Information.IsDBNull(fvir.Item("FieldViewWidthPer")) Then
                        .fWidthPer = 100
                    Else
                        .fWidthPer = CInt(fvir.Item("FieldViewWidthPer"))
                    End If
                    If Information.IsDBNull(cir.Item("ColHint")) Then
                        .fHint = ""
                    Else
                        .fHint = cir.Item("ColHint").ToString
                    End If
                    If Information.IsDBNull(cir.Item("ColThousandsSep")) Then
                        .fThousandSep = ""
                    Else
                        .fThousandSep = cir.Item("ColThousandsSep").ToString
                    End If
                    .fReadOnly = True
                    .ValueMoney = 0
                End With

            ' The empty byte array is only a placeholder. RefreshValues fills a Note through Feed
            ' with the column, row and list Guids rather than from the row cell.
            Case ColTypesEnum.Note

                ctrl = New RichTextFieldControl
                With DirectCast(ctrl, RichTextFieldControl)
                    .fGuid = cir.Item("ColGuid")
                    .fType = CInt(cir.Item("ColType"))
                    If Information.IsDBNull(fvir.Item("FieldViewOrder")) Then
                        .fOrder = Int32.MaxValue
                    Else
                        .fOrder = fvir.Item("FieldViewOrder")
                    End If
                    If Information.IsDBNull(cir.Item("ColName")) Then
                        .fName = ""
                    Else
                        .fName = cir.Item("ColName").ToString
                    End If
                    If Information.IsDBNull(fvir.Item("FieldViewWidthPer")) Then
                        .fWidthPer = 100
                    Else
                        .fWidthPer = CInt(fvir.Item("FieldViewWidthPer"))
                    End If
                    If Information.IsDBNull(cir.Item("ColHint")) Then
                        .fHint = ""
                    Else
                        .fHint = cir.Item("ColHint").ToString
                    End If
                    .fReadOnly = True
                    .Value = New Byte(-1) {}
                End With

            ' The DateTime placeholder is 1 January 2000, the same value RefreshValues shows when
            ' the row's date is DBNull.
            Case ColTypesEnum.DateTime

                ctrl = New DateTimeFieldControl
                With DirectCast(ctrl, DateTimeFieldControl)
                    .fGuid = cir.Item("ColGuid")
                    .fType = CInt(cir.Item("ColType"))
                    If Information.IsDBNull(fvir.Item("FieldViewOrder")) Then
                        .fOrder = Int32.MaxValue
                    Else
                        .fOrder = fvir.Item("FieldViewOrder")
                    End If
                    If Information.IsDBNull(cir.Item("ColName")) Then
                        .fName = ""
                    Else
                        .fName = cir.Item("ColName").ToString
                    End If
                    If Information.IsDBNull(fvir.Item("FieldViewWidthPer")) Then
                        .fWidthPer = 100
                    Else
                        .fWidthPer = CInt(fvir.Item("FieldViewWidthPer"))
                    End If
                    If Information.IsDBNull(cir.Item("ColHint")) Then
                        .fHint = ""
                    Else
                        .fHint = cir.Item("ColHint").ToString
                    End If
                    If Information.IsDBNull(cir.Item("ColDateTimeFormat")) Then
                        ' The grid's format for a column with none: an empty custom format shows
                        ' no date at all.
                        .fFormat = "dd/MM/yyyy"
                    Else
                        .fFormat = cir.Item("ColDateTimeFormat").ToString
                    End If
                    .fReadOnly = True
                    .Value = New Date(2000, 1, 1)
                End With

            ' All link properties are assigned before Initialize is called at the end. DBNull
            ' column settings give Nothing, and a DBNull linked view gives Guid.Empty.
            Case ColTypesEnum.LinkToEntries

                ctrl = New LinkedEntriesFieldControl
                With DirectCast(ctrl, LinkedEntriesFieldControl)
                    .fGuid = cir.Item("ColGuid")
                    .fType = CInt(cir.Item("ColType"))
                    If Information.IsDBNull(fvir.Item("FieldViewOrder")) Then
                        .fOrder = Int32.MaxValue
                    Else
                        .fOrder = fvir.Item("FieldViewOrder")
                    End If
                    If Information.IsDBNull(cir.Item("ColName")) Then
                        .fName = ""
                    Else
                        .fName = cir.Item("ColName").ToString
                    End If
                    If Information.IsDBNull(fvir.Item("FieldViewWidthPer")) Then
                        .fWidthPer = 100
                    Else
                        .fWidthPer = CInt(fvir.Item("FieldViewWidthPer"))
                    End If
                    If Information.IsDBNull(cir.Item("ColHint")) Then
                        .fHint = ""
                    Else
                        .fHint = cir.Item("ColHint").ToString
                    End If
                    If Information.IsDBNull(cir.Item("ColLinkedList")) Then
                        .fLinkedList = Nothing
                    Else
                        .fLinkedList = cir.Item("ColLinkedList")
                    End If
                    If Information.IsDBNull(cir.Item("ColLinkedColumn")) Then
                        .fLinkedColumn = Nothing
                    Else
                        .fLinkedColumn = cir.Item("ColLinkedColumn")
                    End If
                    If Information.IsDBNull(fvir.Item("FieldViewLinkedListView")) Then
                        .fLinkedView = Guid.Empty
                    Else
                        .fLinkedView = fvir.Item("FieldViewLinkedListView")
                    End If
                    ' Only LinkToEntries receives this list's own Guid, through fmyList.
                    .fmyList = Me.MyListData.MyListGuid

                    .fReadOnly = True
                    .Initialize()
                End With

            ' Follows the LinkToEntries pattern, but with the parent list in place of the linked
            ' list and without this list's own Guid.
            Case ColTypesEnum.LinkedList

                ctrl = New LinkedListFieldControl
                With DirectCast(ctrl, LinkedListFieldControl)
                    .fGuid = cir.Item("ColGuid")
                    .fType = CInt(cir.Item("ColType"))
                    If Information.IsDBNull(fvir.Item("FieldViewOrder")) Then
                        .fOrder = Int32.MaxValue
                    Else
                        .fOrder = fvir.Item("FieldViewOrder")
                    End If
                    If Information.IsDBNull(cir.Item("ColName")) Then
                        .fName = ""
                    Else
                        .fName = cir.Item("ColName").ToString
                    End If
                    If Information.IsDBNull(fvir.Item("FieldViewWidthPer")) Then
                        .fWidthPer = 100
                    Else
                        .fWidthPer = CInt(fvir.Item("FieldViewWidthPer"))
                    End If
                    If Information.IsDBNull(cir.Item("ColHint")) Then
                        .fHint = ""
                    Else
                        .fHint = cir.Item("ColHint").ToString
                    End If
                    If Information.IsDBNull(cir.Item("ColParentList")) Then
                        .fParentList = Nothing
                    Else
                        .fParentList = cir.Item("ColParentList")
                    End If
                    If Information.IsDBNull(cir.Item("ColLinkedColumn")) Then
                        .fLinkedColumn = Nothing
                    Else
                        .fLinkedColumn = cir.Item("ColLinkedColumn")
                    End If
                    If Information.IsDBNull(fvir.Item("FieldViewLinkedListView")) Then
                        .fLinkedView = Guid.Empty
                    Else
                        .fLinkedView = fvir.Item("FieldViewLinkedListView")
                    End If
                    .fReadOnly = True
                    .Initialize()
                End With

            ' Category holds a Guid value; Guid.Empty is the placeholder, as in RefreshValues for
            ' DBNull.
            Case ColTypesEnum.Category

                ctrl = New SimpleCategoryFieldControl
                With DirectCast(ctrl, SimpleCategoryFieldControl)
                    .fGuid = cir.Item("ColGuid")
                    .fType = CInt(cir.Item("ColType"))
                    If Information.IsDBNull(fvir.Item("FieldViewOrder")) Then
                        .fOrder = Int32.MaxValue
                    Else
                        .fOrder = fvir.Item("FieldViewOrder")
                    End If
                    If Information.IsDBNull(cir.Item("ColName")) Then
                        .fName = ""
                    Else
                        .fName = cir.Item("ColName").ToString
                    End If
                    If Information.IsDBNull(fvir.Item("FieldViewWidthPer")) Then
                        .fWidthPer = 100
                    Else
                        .fWidthPer = CInt(fvir.Item("FieldViewWidthPer"))
                    End If
                    If Information.IsDBNull(cir.Item("ColHint")) Then
                        .fHint = ""
                    Else
                        .fHint = cir.Item("ColHint").ToString
                    End If
                    If Information.IsDBNull(cir.Item("ColLinkedList")) Then
                        .fLinkedList = Nothing
                    Else
                        .fLinkedList = cir.Item("ColLinkedList")
                    End If
                    .fReadOnly = True
                    .Value = Guid.Empty

                End With

            ' The empty byte array is a placeholder; the picture arrives through Feed in
            ' RefreshValues.
            Case ColTypesEnum.Image

                ctrl = New PictureFieldControl
                With DirectCast(ctrl, PictureFieldControl)
                    .fGuid = cir.Item("ColGuid")
                    .fType = CInt(cir.Item("ColType"))
                    If Information.IsDBNull(fvir.Item("FieldViewOrder")) Then
                        .fOrder = Int32.MaxValue
                    Else
                        .fOrder = fvir.Item("FieldViewOrder")
                    End If
                    If Information.IsDBNull(cir.Item("ColName")) Then
                        .fName = ""
                    Else
                        .fName = cir.Item("ColName").ToString
                    End If
                    If Information.IsDBNull(fvir.Item("FieldViewWidthPer")) Then
                        .fWidthPer = 100
                    Else
                        .fWidthPer = CInt(fvir.Item("FieldViewWidthPer"))
                    End If
                    If Information.IsDBNull(cir.Item("ColHint")) Then
                        .fHint = ""
                    Else
                        .fHint = cir.Item("ColHint").ToString
                    End If
                    .fReadOnly = True
                    .Value = New Byte(-1) {}
                End With

            Case ColTypesEnum.CheckBox

                ctrl = New CheckBoxFieldControl
                With DirectCast(ctrl, CheckBoxFieldControl)
                    .fGuid = cir.Item("ColGuid")
                    .fType = CInt(cir.Item("ColType"))
                    If Information.IsDBNull(fvir.Item("FieldViewOrder")) Then
                        .fOrder = Int32.MaxValue
                    Else
                        .fOrder = fvir.Item("FieldViewOrder")
                    End If
                    If Information.IsDBNull(cir.Item("ColName")) Then
                        .fName = ""
                    Else
                        .fName = cir.Item("ColName").ToString
                    End If
                    If Information.IsDBNull(fvir.Item("FieldViewWidthPer")) Then
                        .fWidthPer = 100
                    Else
                        .fWidthPer = CInt(fvir.Item("FieldViewWidthPer"))
                    End If
                    If Information.IsDBNull(cir.Item("ColHint")) Then
                        .fHint = ""
                    Else
                        .fHint = cir.Item("ColHint").ToString
                    End If
                    .fReadOnly = True
                    .value = False
                End With

            ' Attachments start cleared; Feed fills them once a row is loaded.
            Case ColTypesEnum.Attachments

                ctrl = New AttachmentsFieldControl

                With DirectCast(ctrl, AttachmentsFieldControl)
                    .fGuid = cir.Item("ColGuid")
                    .fType = CInt(cir.Item("ColType"))
                    If Information.IsDBNull(fvir.Item("FieldViewOrder")) Then
                        .fOrder = Int32.MaxValue
                    Else
                        .fOrder = fvir.Item("FieldViewOrder")
                    End If
                    If Information.IsDBNull(cir.Item("ColName")) Then
                        .fName = ""
                    Else
                        .fName = cir.Item("ColName").ToString
                    End If
                    If Information.IsDBNull(fvir.Item("FieldViewWidthPer")) Then
                        .fWidthPer = 100
                    Else
                        .fWidthPer = CInt(fvir.Item("FieldViewWidthPer"))
                    End If
                    If Information.IsDBNull(cir.Item("ColHint")) Then
                        .fHint = ""
                    Else
                        .fHint = cir.Item("ColHint").ToString
                    End If
                    .fReadOnly = True
                    .Clear()
                End With

            ' Calculation columns get no control, so ctrl stays Nothing and the column appears on
            ' no card.
            Case ColTypesEnum.Calculation

            Case Else
                ctrl = Nothing

        End Select

        'Name the control after the column Guid
        If ctrl IsNot Nothing Then
            ' The name carries the column Guid. Sizing, refresh and save all parse it back with
            ' Guid.Parse to find the column and settings rows, so it must stay a Guid string.
            ctrl.Name = cir.Item("ColGuid").ToString
        End If

        'Return the control
        Return ctrl

    End Function

    ''' <summary>
    ''' Splits the card into flow lines and totals their sizes, giving each control's Tag its line
    ''' number as counted by flow breaks. Example: A (break), B, C (break), D get 0, 1, 1, 2, and
    ''' the arrays get 3 lines. If the last control has a break, idx ends one past it and that extra
    ''' line stays all zero.
    ''' </summary>
    Private Sub CalculateCurrentSizeTotals(ByVal flp As FlowLayoutPanel)

        Dim idx As Integer = 0

        For Each ctrl As Control In flp.Controls
            ' This Tag is the line index read by PerformFieldSizing. Card panels keep their own
            ' Tag for the loaded flag, so the two uses never fall on the same object.
            ctrl.Tag = idx

            If flp.GetFlowBreak(ctrl) Then
                idx += 1
            End If

        Next ctrl

        ' ReDim(idx, 1) gives idx + 1 lines, with column 0 for fixed values and column 1 for
        ' scaled values, all starting at zero.
        ReDim Me.totalFieldWidthArray(idx, 1)
        Dim currentTotalFieldHeight(idx, 1) As Integer

        For Each ctrl As Control In flp.Controls
            idx = CInt(ctrl.Tag)

            Dim cGuid As Guid = Guid.Parse(ctrl.Name)
            Dim currentFieldInfo As DataRow = Me.dtFieldViewInfo.Rows.Find(cGuid)

            If currentFieldInfo IsNot Nothing Then

                'analyze width
                If Information.IsDBNull(currentFieldInfo.Item("FieldViewWidthPer")) _
                        OrElse CInt(currentFieldInfo.Item("FieldViewWidthPer")) = 0 Then 'if no scaled value
                    'check fixed and min values; fix to min if necessary
                    If Information.IsDBNull(currentFieldInfo.Item("FieldViewWidth")) Then
                        ' Widths add up along a line. A field without a percentage adds its fixed
                        ' width, or 20 pixels when unset, to column 0; a field with one adds the
                        ' percentage to column 1. Example: fixed widths 100 and 50 plus
                        ' percentages 40 and 60 give 150 fixed and 100 scaled.
                        Me.totalFieldWidthArray(idx, 0) += 20
                    Else
                        Me.totalFieldWidthArray(idx, 0) += CInt(currentFieldInfo.Item("FieldViewWidth"))
                    End If
                Else 'if scaled value present
                    Me.totalFieldWidthArray(idx, 1) += CInt(currentFieldInfo.Item("FieldViewWidthPer"))
                End If 'width

                'analyze height
                If Information.IsDBNull(currentFieldInfo.Item("FieldViewHeightPer")) _
                        OrElse CInt(currentFieldInfo.Item("FieldViewHeightPer")) = 0 Then 'if no scaled value
                    'check fixed and min values; fix to min if necessary
                    If Information.IsDBNull(currentFieldInfo.Item("FieldViewHeight")) Then
                        ' Heights take the maximum per line, because the fields of one line sit
                        ' side by side. A fixed field raises column 0 to its height, 38 when
                        ' unset, and a scaled field raises column 1 to its percentage. Example:
                        ' fixed heights 38 and 60 give 60.
                        If currentTotalFieldHeight(idx, 0) < 38 Then currentTotalFieldHeight(idx, 0) = 38
                    Else
                        If currentTotalFieldHeight(idx, 0) < CInt(currentFieldInfo.Item("FieldViewHeight")) Then
                            currentTotalFieldHeight(idx, 0) = currentFieldInfo.Item("FieldViewHeight")
                        End If
                    End If
                Else 'if scaled value present
                    If currentTotalFieldHeight(idx, 1) < CInt(currentFieldInfo.Item("FieldViewHeightPer")) Then currentTotalFieldHeight(idx, 1) = currentFieldInfo.Item("FieldViewHeightPer")
                End If 'height

            End If
        Next ctrl

        Me.fixedHeightTotal = 0
        Me.scaledHeightTotal = 0
        For idx = 0 To currentTotalFieldHeight.GetLength(0) - 1
            Me.fixedHeightTotal += currentTotalFieldHeight(idx, 0)
            Me.scaledHeightTotal += currentTotalFieldHeight(idx, 1)
        Next
    End Sub

    ''' <summary>
    ''' Sizing reruns whenever Panel1 lays out or resizes, so scaled widths and heights follow the
    ''' window. It does nothing until a card is visible.
    ''' </summary>
    Private Sub Panel1_Layout(ByVal sender As Object, ByVal e As LayoutEventArgs) Handles Panel1.Layout
        Me.PerformFieldSizing(Me.VisibleFieldFlowPanel)
    End Sub
    Private Sub Panel1_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Panel1.SizeChanged
        Me.PerformFieldSizing(Me.VisibleFieldFlowPanel)
    End Sub

    ''' <summary>
    ''' The visible card's own Layout event also reruns the sizing.
    ''' </summary>
    Private Sub VisibleFieldFlowPanel_Layout(sender As Object, e As System.Windows.Forms.LayoutEventArgs) Handles VisibleFieldFlowPanel.Layout
        Me.PerformFieldSizing(Me.VisibleFieldFlowPanel)
    End Sub

    ''' <summary>
    ''' Sets each field's pixel size from its view settings and from the totals built by
    ''' CalculateCurrentSizeTotals. Fixed fields get their fixed size, 20 wide or 38 tall when
    ''' unset. Scaled fields share the rest of their line's width, or of the parent's height, in
    ''' proportion to their percentage, but never fall below their fixed size. It needs a parent
    ''' because heights come from flp.Parent.Height.
    ''' </summary>
    Private Sub PerformFieldSizing(ByVal flp As FlowLayoutPanel)
        If flp IsNot Nothing AndAlso flp.Parent IsNot Nothing Then
            For Each ctrl As Control In flp.Controls

                Dim idx As Integer = CInt(ctrl.Tag)
                Dim fvInfoGuid As Guid = Guid.Parse(ctrl.Name)
                Dim fvInfoRow As DataRow = Me.dtFieldViewInfo.Rows.Find(fvInfoGuid)

                If fvInfoRow IsNot Nothing Then

                    'If no scaled values were found in fvInfoRow
                    If Information.IsDBNull(fvInfoRow.Item("FieldViewWidthPer")) OrElse CInt(fvInfoRow.Item("FieldViewWidthPer")) = 0 Then

                        'Set the current width to minimal fixed values
                        If Information.IsDBNull(fvInfoRow.Item("FieldViewWidth")) Then ' the field specifies no fixed Width
                            ctrl.Width = Math.Max(20, Me.hMrg)
                        Else
                            'set the width at the proper next point
                            ctrl.Width = Math.Max(CInt(fvInfoRow.Item("FieldViewWidth")) - (2 * Me.hMrg), 0)
                        End If

                    Else 'some percentage width was found

                        ' A DBNull fixed width is stored as 0 in the in-memory settings row, so
                        ' the Math.Max below can read it as a minimum; this changes the row in
                        ' dtFieldViewInfo.
                        If Information.IsDBNull(fvInfoRow.Item("FieldViewWidth")) Then
                            fvInfoRow.Item("FieldViewWidth") = 0
                        End If

                        ' With no scaled fields on this line, the field gets 10 pixels. Example
                        ' otherwise: a panel 600 wide, fixed total 100, scaled total 150 and this
                        ' field at 50 give CInt(500 × 50 / 150) = 167, and the width becomes
                        ' Max(0, 166) = 166. Three such fields take 498 pixels instead of 501.
                        Dim availScaledWidth As Integer = 0
                        ' calculate stretched pixel values and set them to the control
                        If Me.totalFieldWidthArray(idx, 1) = 0 Then
                            availScaledWidth = 10
                        Else
                            availScaledWidth = CInt(((flp.Width - Me.totalFieldWidthArray(idx, 0)) * CInt(fvInfoRow.Item("FieldViewWidthPer"))) _
                                                       / Me.totalFieldWidthArray(idx, 1)
                                                   )
                        End If

                        'set the column width at the next point
                        ctrl.Width = Math.Max(Math.Max(CInt(fvInfoRow.Item("FieldViewWidth")), availScaledWidth - 1) - (2 * Me.hMrg), 0)

                    End If 'width

                    'If no scaled values were found in fvInfoRow
                    If Information.IsDBNull(fvInfoRow.Item("FieldViewHeightPer")) _
                        OrElse CInt(fvInfoRow.Item("FieldViewHeightPer")) = 0 Then

                        ' Set the current height to minimal fixed values
                        If Information.IsDBNull(fvInfoRow.Item("FieldViewHeight")) Then ' the field specifies no fixed Height
                            ctrl.Height = Math.Max(38, Me.vMrg)
                        Else
                            ' set the column height at the next point
                            ctrl.Height = Math.Max(CInt(fvInfoRow.Item("FieldViewHeight")) - (2 * Me.vMrg), 0)
                        End If

                    Else  'some percentage Height was found in fvInfoRow

                        ' Height is handled the same way: a DBNull fixed height becomes 0 in
                        ' memory.
                        If Information.IsDBNull(fvInfoRow.Item("FieldViewHeight")) Then
                            fvInfoRow.Item("FieldViewHeight") = 0
                        End If

                        ' Heights are shared over the whole card rather than per line: the parent
                        ' height minus fixedHeightTotal, divided by scaledHeightTotal. Example:
                        ' parent 400, fixed total 38, scaled total 100 and this field at 100 give
                        ' 362, so the height is 361.
                        Dim availScaledHeight As Integer = 0
                        If Me.scaledHeightTotal = 0 Then
                            availScaledHeight = 10
                        Else
                            availScaledHeight = CInt(((flp.Parent.Height - Me.fixedHeightTotal) * CInt(fvInfoRow.Item("FieldViewHeightPer"))) _
                                                         / Me.scaledHeightTotal
                                                     )
                        End If

                        'Set the Column Height to the next point
                        ctrl.Height = Math.Max(Math.Max(CInt(fvInfoRow.Item("FieldViewHeight")), availScaledHeight - 1) - (2 * Me.vMrg), 0)

                    End If 'height

                End If 'found fieldview info
            Next ctrl

            ' Applies the new sizes to the flow at once.
            flp.PerformLayout()
        End If
    End Sub

    ''' <summary>
    ''' Loads the current row into the visible card and sets its read-only state. Values are written
    ''' only on the first refresh since LoadRecord reset the panel's Tag, where Nothing or False
    ''' means first time; later calls only reapply ReadOnly from EditMode. force reaches only
    ''' LinkedEntriesFieldControl.LoadData. Nothing happens before a card is visible.
    ''' </summary>
    Public Sub RefreshValues(ByVal SelRowIx As Integer, ByVal force As Boolean)

        If Me.VisibleFieldFlowPanel IsNot Nothing Then

            ' CBool(Nothing) is False, so a newly built panel counts as a first load.
            Dim firstTime As Boolean = Not CBool(Me.VisibleFieldFlowPanel.Tag)
            Me.VisibleFieldFlowPanel.Tag = True 'refreshed

            ' A modal dialog opened with a DataRow has index -1. The preset MyDataRow is kept, and
            ' only the empty preview is moved back.
            If Me.Modal = True AndAlso SelRowIx = -1 Then
                Me.EmptyPreviewCtrl.SendToBack()
            Else
                'Handle no current row
                If Me.EventLock _
                    OrElse Me.MyGrid Is Nothing _
                    OrElse SelRowIx < 0 _
                    OrElse SelRowIx > Me.MyGrid.Rows.Count - 1 _
                Then
                    ' No row applies when events are locked, there is no grid, or the index lies
                    ' outside the grid's rows. The form then shows the empty preview and clears
                    ' the row, so a first load gives the controls their placeholders.
                    Me.EmptyPreviewCtrl.BringToFront()
                    Me.MyDataRowGuid = Guid.Empty
                    Me.MyDataRow = Nothing
                Else 'proceed with data row retrieval
                    Me.EmptyPreviewCtrl.SendToBack()

                    ' Rows.Find below throws without a primary key. Leaving here, before
                    ' SuspendLayout, keeps the suspend and resume calls paired.
                    If Me.MyDataTable Is Nothing OrElse Me.MyDataTable.PrimaryKey Is Nothing OrElse Me.MyDataTable.PrimaryKey.Length = 0 Then
                        MsgBox("EditDetailsForm Primary Key missing")
                        Exit Sub
                    End If

                    'retrieve listentries detail and view info
                    Me.MyDataRowGuid = Me.MyGrid.Item("RowGuid", SelRowIx).Value
                    ' The grid row's "RowGuid" value is matched against the table's primary key.
                    ' Find returns Nothing when no row has that Guid, and the controls then behave
                    ' as with no row.
                    Me.MyDataRow = Me.MyDataTable.Rows.Find(Me.MyDataRowGuid)
                End If
            End If

            ' Layout is suspended while the controls change, so the pending layout runs once at
            ' ResumeLayout rather than after each value.
            Me.Panel1.SuspendLayout()

            With Me.VisibleFieldFlowPanel

                For Each ctrl As Control In .Controls

                    Dim fvInfoGuid As Guid = Guid.Parse(ctrl.Name)
                    ' The column row is taken as present because PopulateWithFields built controls
                    ' only for columns it found.
                    Dim colInfoRow As DataRow = Me.MyListData.dtColInfo.Rows.Find(fvInfoGuid)

                    Select Case CType(colInfoRow.Item("ColType"), ColTypesEnum)

                        Case ColTypesEnum.Id

                            ' Ids stay read-only in every mode; a DBNull value or a missing row
                            ' shows -1.
                            With DirectCast(ctrl, IdFieldControl)
                                If firstTime Then
                                    If Me.MyDataRow IsNot Nothing _
                                            AndAlso Not Information.IsDBNull(Me.MyDataRow.Item(colInfoRow.Item("ColGuid").ToString)) Then
                                        .Value = CLng(Me.MyDataRow.Item(colInfoRow.Item("ColGuid").ToString))
                                    Else
                                        .Value = -1
                                    End If
                                End If
                                .fReadOnly = True
                            End With

                        Case ColTypesEnum.Text

                            With DirectCast(ctrl, TextFieldControl)
                                If firstTime Then
                                    ' For scalar types, the value comes from the row column named
                                    ' by the column Guid string. DBNull or no row gives the same
                                    ' placeholder that CreateFieldControl used.
                                    If Me.MyDataRow IsNot Nothing _
                                        AndAlso Not Information.IsDBNull(Me.MyDataRow.Item(colInfoRow.Item("ColGuid").ToString)) Then
                                        .value = CStr(Me.MyDataRow.Item(colInfoRow.Item("ColGuid").ToString))
                                    Else
                                        .value = String.Empty
                                    End If
                                End If
                                ' Every type except Id becomes editable only in EditMode. After
                                ' the first load, only this line runs for the control.
                                .fReadOnly = Not Me.EditMode
                            End With

                        Case ColTypesEnum.Int4

                            With DirectCast(ctrl, NumFieldControl)
                                If firstTime Then
                                    If Me.MyDataRow IsNot Nothing _
                                            AndAlso Not Information.IsDBNull(Me.MyDataRow.Item(colInfoRow.Item("ColGuid").ToString)) Then
                                        .ValueInt = CInt(Me.MyDataRow.Item(colInfoRow.Item("ColGuid").ToString))
                                    Else
                                        .ValueInt = 0
                                    End If
                                End If
                                .fReadOnly = Not Me.EditMode
                            End With

                        Case ColTypesEnum.Money

                            With DirectCast(ctrl, NumFieldControl)
                                If firstTime Then
                                    If Me.MyDataRow IsNot Nothing _
                                            AndAlso Not Information.IsDBNull(Me.MyDataRow.Item(colInfoRow.Item("ColGuid").ToString)) Then
                                        .ValueMoney = CDec(Me.MyDataRow.Item(colInfoRow.Item("ColGuid").ToString))
                                    Else
                                        .ValueMoney = 0
                                    End If
                                End If
                                .fReadOnly = Not Me.EditMode
                            End With

                        Case ColTypesEnum.Note

                            With DirectCast(ctrl, RichTextFieldControl)
                                If firstTime Then
                                    ' The control fetches rich text by column, row and list Guids
                                    ' instead of reading the row cell; with no row, it is cleared.
                                    If Me.MyDataRow IsNot Nothing Then

                                        .Feed(colInfoRow.Item("ColGuid"), Me.MyDataRowGuid, colInfoRow.Item("ColListGuid"))
                                    Else
                                        .Clear()
                                    End If
                                End If
                                .fReadOnly = Not Me.EditMode
                            End With

                        Case ColTypesEnum.DateTime

                            With DirectCast(ctrl, DateTimeFieldControl)
                                If firstTime Then
                                    If Me.MyDataRow IsNot Nothing _
                                            AndAlso Not Information.IsDBNull(Me.MyDataRow.Item(colInfoRow.Item("ColGuid").ToString)) Then
                                        .Value = CDate(Me.MyDataRow.Item(colInfoRow.Item("ColGuid").ToString))
                                    Else
                                        .Value = New Date(2000, 1, 1)
                                    End If
                                End If
                                .fReadOnly = Not Me.EditMode
                            End With

                        Case ColTypesEnum.LinkedList

                            With DirectCast(ctrl, LinkedListFieldControl)
                                If firstTime Then
                                    ' LinkedListFieldControl receives only the row Guid, which is
                                    ' Guid.Empty after the no-row branch above.
                                    .myRow = Me.MyDataRowGuid
                                End If
                                .fReadOnly = Not Me.EditMode
                            End With

                        Case ColTypesEnum.LinkToEntries

                            With DirectCast(ctrl, LinkedEntriesFieldControl)
                                If firstTime Then
                                    ' The linked entries control loads by row Guid, and this is
                                    ' the only place force is passed on.
                                    .LoadData(Me.MyDataRowGuid, force)
                                End If
                                .fReadOnly = Not Me.EditMode
                            End With

                        Case ColTypesEnum.Category

                            With DirectCast(ctrl, SimpleCategoryFieldControl)
                                If firstTime Then
                                    If Me.MyDataRow IsNot Nothing _
                                            AndAlso Not Information.IsDBNull(Me.MyDataRow.Item(colInfoRow.Item("ColGuid").ToString)) Then
                                        .Value = CType(Me.MyDataRow.Item(colInfoRow.Item("ColGuid").ToString), Guid)
                                    Else
                                        .Value = Guid.Empty
                                    End If
                                End If
                                .fReadOnly = Not Me.EditMode
                            End With

                        Case ColTypesEnum.Image

                            With DirectCast(ctrl, PictureFieldControl)
                                If firstTime Then
                                    If Me.MyDataRow IsNot Nothing Then
                                        .Feed(colInfoRow.Item("ColGuid"), Me.MyDataRowGuid, colInfoRow.Item("ColListGuid"))
                                    Else
                                        .Clear()
                                    End If
                                End If
                                .fReadOnly = Not Me.EditMode
                            End With

                        Case ColTypesEnum.Attachments

                            With DirectCast(ctrl, AttachmentsFieldControl)
                                If firstTime Then
                                    ' Attachments are fed without a list Guid, unlike Note and
                                    ' Image.
                                    If Me.MyDataRow IsNot Nothing Then
                                        .Feed(colInfoRow.Item("ColGuid"), Me.MyDataRowGuid)
                                    Else
                                        .Clear()
                                    End If
                                End If
                                .fReadOnly = Not Me.EditMode
                            End With

                        Case ColTypesEnum.CheckBox

                            With DirectCast(ctrl, CheckBoxFieldControl)
                                If firstTime Then
                                    If Me.MyDataRow IsNot Nothing _
                                            AndAlso Not Information.IsDBNull(Me.MyDataRow.Item(colInfoRow.Item("ColGuid").ToString)) Then
                                        .value = CBool(Me.MyDataRow.Item(colInfoRow.Item("ColGuid").ToString))
                                    Else
                                        .value = False
                                    End If
                                End If
                                .fReadOnly = Not Me.EditMode
                            End With

                    End Select

                Next ctrl

            End With 'VisibleFieldFlowPanel

            Me.Panel1.ResumeLayout()

            Me.TabStripCards.Refresh()
            Me.Refresh()

        End If

    End Sub


    ''' <summary>
    ''' Converts a stored integer to ColTypesEnum and falls back to Text for any value the enum does
    ''' not define. Example: 999, if undefined, returns ColTypesEnum.Text.
    ''' </summary>
    Private Function ColTypesIntToEnum(ByVal enumVal As Integer) As ColTypesEnum
        Dim el As ColTypesEnum = CType(enumVal, ColTypesEnum)
        If Not [Enum].IsDefined(GetType(ColTypesEnum), el) Then el = ColTypesEnum.Text
        Return el
    End Function

    ''' <summary>
    ''' Stretches the caption label to fill the title bar: the bar width minus its padding, minus
    ''' the width and margins of every item except the caption and the Maximize button, minus 6.
    ''' Example: a bar 500 wide, padding 2 and 2 and other items totaling 120 give 370. Row 0 then
    ''' follows the bar's height, and any exception from that is ignored.
    ''' </summary>
    Private Sub tsTitleBar_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsTitleBar.SizeChanged
        Dim wdth As Integer
        For Each itm As ToolStripItem In Me.tsTitleBar.Items
            If itm IsNot Me.tslblCaptionText AndAlso itm IsNot Me.tsbtnMax Then
                wdth += itm.Margin.Left + itm.Margin.Right + itm.Width
            End If
        Next itm
        Me.tslblCaptionText.Width = Me.tsTitleBar.Width - Me.tsTitleBar.Padding.Left - Me.tsTitleBar.Padding.Right - wdth - 6

        Try
            Me.TableLayoutPanel1.RowStyles(0).Height = Me.tsTitleBar.Height
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Keeps the tab strip's table row as tall as the strip: row 1 in the dialog and row 3 when
    ''' embedded, matching where MyBase_Load placed it.
    ''' </summary>
    Private Sub TabStripCards_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabStripCards.SizeChanged
        If Me.Modal Then
            Me.TableLayoutPanel1.RowStyles(1).Height = Me.TabStripCards.Height
        Else
            Me.TableLayoutPanel1.RowStyles(3).Height = Me.TabStripCards.Height
        End If
    End Sub

    Private Sub EditDetailsForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    ''' <summary>
    ''' Accept runs in this order: the grid becomes editable, every loaded card is written into the
    ''' row and the table helper is updated, and then the host saves the row by Guid. Leaving edit
    ''' mode then refreshes only the read-only state; values are not reloaded because the panels
    ''' stay marked as loaded.
    ''' </summary>
    Private Sub tsbtnAcceptChanges_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnAcceptChanges.Click
        Me.tsbtnAcceptChanges.Visible = False

        Me.MyListViewCtrl.MyDGV.ReadOnly = False
        Me.PersistFormData()
        Me.MyListViewCtrl.SaveRow(Me.MyDataRowGuid, True)

        Me.EditMode = False

        Me.RefreshValues(Me.MySelRowIx, True)

    End Sub

    ''' <summary>
    ''' Copies the controls of every loaded card panel (Tag True) into MyDataRow without saving each
    ''' field, then updates the list's table helper once. Cards not shown since the last LoadRecord
    ''' still hold placeholders or a previous row's values, so they are skipped. A False result from
    ''' any field only shows the message after the update.
    ''' </summary>
    Public Sub PersistFormData()
        Dim TotalSuccess As Boolean = True

        For Each ctrl As Control In Me.Panel1.Controls
            If ctrl.Tag IsNot Nothing AndAlso CBool(ctrl.Tag) Then
                With CType(ctrl, FlowLayoutPanel)
                    For Each c As Control In .Controls
                        If Not Me.SaveFieldChange(c, False) Then
                            TotalSuccess = False
                        End If
                    Next c
                End With

            End If
        Next ctrl

        Me.MyListViewCtrl.MyEngine.myTableHelper.Update()

        If Not TotalSuccess Then
            MsgBox("The formula for one of the calculated fields cannot be evaluated. Some fields may not have been saved.")
        End If

    End Sub

    ''' <summary>
    ''' Writes one control's value into the MyDataRow column named by the control's Guid. It returns
    ''' False when there is no row, or when a numeric write raises EvaluateException, in which case
    ''' the cell is set to DBNull. With persist True, it also updates the table helper.
    ''' </summary>
    Private Function SaveFieldChange(ByVal f As Control, Optional ByVal persist As Boolean = True) As Boolean
        Dim Success As Boolean = True

        Dim fvInfoGuid As Guid = Guid.Parse(f.Name)
        Dim colInfoRow As DataRow = Me.MyListData.dtColInfo.Rows.Find(fvInfoGuid)
        ' With no current row, nothing is written and False is returned, so PersistFormData shows
        ' its message.
        If Me.MyDataRow Is Nothing Then
            Success = False
        Else
            Select Case CType(colInfoRow.Item("ColType"), ColTypesEnum)

                Case ColTypesEnum.Text
                    With DirectCast(f, TextFieldControl)
                        Me.MyDataRow.Item(colInfoRow.Item("ColGuid").ToString) = .value
                    End With

                Case ColTypesEnum.Int4
                    Try
                        With DirectCast(f, NumFieldControl)
                            Me.MyDataRow.Item(colInfoRow.Item("ColGuid").ToString) = .ValueInt
                        End With
                    Catch ex As EvaluateException
                        Me.MyDataRow.Item(colInfoRow.Item("ColGuid").ToString) = DBNull.Value
                        Success = False
                    End Try

                Case ColTypesEnum.Money
                    Try
                        ' Money columns with a non-blank ColFormula are not written here; only
                        ' their EvaluateException handling applies.
                        If Information.IsDBNull(colInfoRow.Item("ColFormula")) _
                            OrElse colInfoRow.Item("ColFormula").ToString.Trim = "" Then
                            'Only for non-calculated col allow the direct manipulation of value
                            With DirectCast(f, NumFieldControl)
                                Me.MyDataRow.Item(colInfoRow.Item("ColGuid").ToString) = .ValueMoney
                            End With
                        End If
                    Catch ex As EvaluateException
                        Me.MyDataRow.Item(colInfoRow.Item("ColGuid").ToString) = DBNull.Value
                        Success = False
                    End Try

                Case ColTypesEnum.Note
                    With DirectCast(f, RichTextFieldControl)

                        ' The control saves its rich text first; the row cell receives only the
                        ' preview returned by GetTextPreview, not the full content.
                        .Save()
                        Me.MyDataRow.Item(colInfoRow.Item("ColGuid").ToString) = .GetTextPreview(True, 3999)
                    End With

                Case ColTypesEnum.DateTime
                    With DirectCast(f, DateTimeFieldControl)
                        ' A cleared check box leaves the date empty.
                        If .myDateTimePicker.Checked Then
                            Me.MyDataRow.Item(colInfoRow.Item("ColGuid").ToString) = .Value
                        Else
                            Me.MyDataRow.Item(colInfoRow.Item("ColGuid").ToString) = DBNull.Value
                        End If
                    End With

                Case ColTypesEnum.Category
                    With DirectCast(f, SimpleCategoryFieldControl)
                        Me.MyDataRow.Item(colInfoRow.Item("ColGuid").ToString) = .Value
                    End With

                Case ColTypesEnum.LinkToEntries
                    With DirectCast(f, LinkedEntriesFieldControl)
                        ' Linked entries and attachments store their data through their own
                        ' controls, keyed by the row Guid, and write nothing to the row cell.
                        .PersistValues(Me.MyDataRowGuid)
                    End With

                Case ColTypesEnum.CheckBox
                    With DirectCast(f, CheckBoxFieldControl)
                        Me.MyDataRow.Item(colInfoRow.Item("ColGuid").ToString) = .value
                    End With

                Case ColTypesEnum.Image

                    With DirectCast(f, PictureFieldControl)
                        ' The control saves the image itself; the row keeps the byte preview from
                        ' GetImgBytePreview at 32 by 32.
                        .Save()
                        Me.MyDataRow.Item(colInfoRow.Item("ColGuid").ToString) = .GetImgBytePreview(32, 32)
                    End With

                Case ColTypesEnum.Attachments
                    With DirectCast(f, AttachmentsFieldControl)
                        .Persist()
                    End With

                ' Id and any other types leave the row unchanged and still count as success.
                Case ColTypesEnum.Id
                Case Else
            End Select

            If persist Then
                Me.MyListViewCtrl.MyEngine.myTableHelper.Update()
            End If
        End If

        Return Success
    End Function

    Private Sub InputForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The dialog was in edit mode all along; the application leaves it with the dialog.
        Me.EditMode = False
    End Sub

    ''' <summary>
    ''' Focus moves to Panel1 only while no form in the application is in edit mode, because
    ''' AppVars.AppInEditMode is the shared flag that the EditMode setter writes.
    ''' </summary>
    Private Sub VisibleFieldFlowPanel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles VisibleFieldFlowPanel.MouseEnter
        If Not AppVars.AppInEditMode Then 'Standard In View mode
            Me.Panel1.Focus()
        End If
    End Sub

    Private Sub MyListViewCtrl_LoadingStarted(ByRef sender As Object, ByRef e As System.EventArgs) Handles MyListViewCtrl.LoadingStarted
    End Sub
    Private Sub MyListViewCtrl_SelectedEntryChanged(ByRef sender As Object, ByRef e As ListViewControl.SelectedEntryEventArgs) Handles MyListViewCtrl.SelectedEntryChanged

    End Sub

    ''' <summary>
    ''' Decides whether the embedded pane may switch to edit mode. Rights come from an empty
    ''' logged-user Guid or an admin login, or from this user's permission row for the view and
    ''' NaviListView with ChangeYN True; deleted rows are ignored. ViewAllowInPaneEditing can only
    ''' take rights away: DBNull or True keeps them, and False denies.
    ''' </summary>
    Private Function GetEditPanePermission() As Boolean

        If Me.myViewInfoRow Is Nothing Then
            Return False
        End If

        'Check userpermissions at list level
        Dim HasEditRights As Boolean = False

        'Check user permissions for Admin or BPC
        If AppVars.LoggedUserGuid = Guid.Empty OrElse AppVars.LoggedAsAdmin Then HasEditRights = True

        Dim rwUserPermission As DataRow
        ' The permissions key is user Guid, view Guid and node style, in that order. Find returns
        ' Nothing when this user has no entry, which leaves the rights as set above.
        rwUserPermission = UsersData.dtUserPermissions.Rows.Find(New Object() {AppVars.LoggedUserGuid, _
                                                                               CType(Me.myViewInfoRow.Item("ViewGUID"), Guid), _
                                                                               NodeStyleEnum.NaviListView})

        If rwUserPermission IsNot Nothing AndAlso rwUserPermission.RowState <> DataRowState.Deleted Then
            If Not Information.IsDBNull(rwUserPermission.Item("ChangeYN")) Then
                If CType(rwUserPermission.Item("ChangeYN"), Boolean) Then
                    HasEditRights = True
                End If
            End If
        End If

        'Override  permissions list based if ViewPane change is forbidden
        If Information.IsDBNull(Me.myViewInfoRow.Item("ViewAllowInPaneEditing")) _
            OrElse CType(Me.myViewInfoRow.Item("ViewAllowInPaneEditing"), Boolean) Then
            If HasEditRights Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If

    End Function

    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
        ' Saves the loaded cards before moving back; at index 0 nothing happens.
        If Me.MySelRowIx > 0 Then
            Me.PersistFormData()
            ' LoadRecord marks every card for reload, so the new row's values appear on each card
            ' when it is next shown.
            Me.MySelRowIx -= 1

            Me.LoadRecord(Me.MySelRowIx, True)

            ' Keeps the host's binding on the same record by its index in the data table, after
            ' LoadRecord has resolved MyDataRow.
            Me.MyListViewCtrl.Binding.Position = Me.MyDataTable.Rows.IndexOf(Me.MyDataRow)
        End If
    End Sub

    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
        ' The upper bound is the data table's row count, while RefreshValues checks the index
        ' against the grid's row count.
        If Me.MySelRowIx < Me.MyDataTable.Rows.Count - 1 Then
            Me.PersistFormData()

            ' As with Previous, the loaded cards are saved before the index moves and every card
            ' is marked for reload.
            Me.MySelRowIx += 1

            Me.LoadRecord(Me.MySelRowIx, True)

            Me.MyListViewCtrl.Binding.Position = Me.MyDataTable.Rows.IndexOf(Me.MyDataRow)
        End If

    End Sub

    ''' <summary>
    ''' Commits any pending grid cell edit and locks the grid while the pane edits, then enters edit
    ''' mode. RefreshValues then clears ReadOnly on the visible controls, except Id, without
    ''' reloading their values.
    ''' </summary>
    Private Sub tsbtnEditMode_Click(sender As Object, e As EventArgs) Handles tsbtnEditMode.Click

        Me.MyListViewCtrl.MyDGV.EndEdit()
        Me.MyListViewCtrl.MyDGV.ReadOnly = True
        Me.EditMode = True
        Me.RefreshValues(Me.MySelRowIx, True)

    End Sub

    ''' <summary>
    ''' Leaves edit mode without saving. The grid becomes editable again, and LoadRecord marks all
    ''' cards unloaded and reloads the visible one from the current row, discarding any edits in the
    ''' controls.
    ''' </summary>
    Private Sub tsbtnCancelChanges_Click(sender As Object, e As EventArgs) Handles tsbtnCancelChanges.Click

        Me.MyListViewCtrl.MyDGV.ReadOnly = False
        Me.EditMode = False
        If Me.MyListViewCtrl IsNot Nothing Then
            Me.LoadRecord(Me.MySelRowIx, True)
        End If

    End Sub


End Class
