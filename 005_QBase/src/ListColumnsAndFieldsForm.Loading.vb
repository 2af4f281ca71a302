' Runs the designer dialog that edits the column and entry-field properties of one list in one
' view. ShowDialog stores the connection string, list, view and start page, and then shows the
' form. Load only styles controls and fills the column-type image list. Shown loads the list,
' view, column and card tables through FeedCommonData, builds the property grid from a resource
' matrix, clears EventLock, and clicks the start tab. The tab's ItemClicked handler then rebuilds
' the column tree for that page. The tab strip stays disabled until all of this has run, so no
' page is fed before its tables exist.
#Region "Imports"

Imports System.Windows.Forms
Imports System.Drawing
Imports BizSqlHelpers
Imports System.Collections.Generic

#End Region

Partial Public Class ListColumnsAndFieldsForm
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Form events: Load, Show"

    ''' <summary>
    ''' Stores the arguments in fields before calling the base ShowDialog, because Load and Shown
    ''' read them. A logged-in user who is not an admin gets Cancel and no form; when LoggedUserGuid
    ''' is Guid.Empty, the dialog opens for anyone.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal owner As Form, ByVal connStr As String, ByVal listGuid As Guid, ByVal viewGuid As Guid, ByVal startPage As StartPageEnum) As DialogResult
        If Not AppVars.LoggedAsAdmin AndAlso AppVars.LoggedUserGuid <> Guid.Empty Then Return DialogResult.Cancel
        myStartPage = startPage
        myConnStr = connStr
        myListGuid = listGuid
        myViewGuid = viewGuid
        ' The one-argument base overload shows the form modally and raises Load and then Shown.
        Return Me.ShowDialog(owner)
    End Function

    ''' <summary>
    ''' Load only sets appearance. It sets no data. The three ribbon menus start hidden, and
    ''' ItemClicked shows the one that belongs to the clicked page.
    ''' </summary>
    Private Sub ListColumnPropertiesForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Height = 500
        TabStripStyle.Enabled = False
        TableLayoutPanel1.RowStyles(1).Height = 40 'this does not want to be set in designer
        ToolStripMenu1.Visible = False
        ToolStripMenu2.Visible = False
        ToolStripMenu3.Visible = False
        ' The PropertyKey column and the calculation menu item appear only in power mode.
        PropertyKey.Visible = AppVars.PowerMode
        tsmiCalculation.Visible = AppVars.PowerMode

        DecPointStr = TreeData.GetDbParamAsString("DecimalPoint")
        ' Mono makes the form's BindingContext when a combo first asks for it, and re-binding the
        ' grid then ends the edit that combo was opened for; it is made here beforehand.
        Me.BindingContext = New BindingContext

        '------------------------------------------

        ToolStripMenu1.Renderer = New RibbonStripRenderer
        ' Renderer is typed as the base renderer, so it is cast to reach the ribbon colours. The
        ' top and bottom colours both take the strip's own BackColor, which gives a flat
        ' background.
        With CType(ToolStripMenu1.Renderer, RibbonStripRenderer)
            .BackColor = Color.White
            .BackColorTop = ToolStripMenu1.BackColor
            .BackColorBottom = ToolStripMenu1.BackColor
        End With
        ToolStripMenu2.Renderer = New RibbonStripRenderer
        With CType(ToolStripMenu2.Renderer, RibbonStripRenderer)
            .BackColor = Color.White
            .BackColorTop = ToolStripMenu2.BackColor
            .BackColorBottom = ToolStripMenu2.BackColor
        End With
        ToolStripMenu3.Renderer = New RibbonStripRenderer
        With CType(ToolStripMenu3.Renderer, RibbonStripRenderer)
            .BackColor = Color.White
            .BackColorTop = ToolStripMenu3.BackColor
            .BackColorBottom = ToolStripMenu3.BackColor
        End With

        '---------------------------------------

        With TabStripStyle.MyRenderer
            .TabCheckedBackColor = Color.White
            .TabSelBackColor = Color.GhostWhite
            .BtnCheckedBackColor = My.Settings.ThemeWndColor
            .OutlineColor = Color.LightSteelBlue

            .FullyTabbed = True
        End With
        With TabStripStyle
            .BackColor = Color.GhostWhite
            .BackColorTop = .BackColor
            .BackColorBottom = .BackColor
        End With

        '---------------------------------------

        With LabelPrompt1
            ' Both prompts fill the panel. FeedCommonData later brings them to the front or sends
            ' them back, depending on whether the list has any columns.
            .Dock = DockStyle.Fill
            .BringToFront()
        End With
        With LabelPrompt2
            .Dock = DockStyle.Fill
            .BringToFront()
        End With

        '---------------------------------------

        With dgvFieldProperties
            ' The row height follows the font. A font height of 15 gives 15 * 1.3 + 6 = 25.5, and
            ' CInt rounds that half to the even value 26.
            .RowTemplate.Height = CInt(.Font.Height * 1.3 + 6)
        End With

        PropertyKey.DefaultCellStyle.SelectionForeColor = SystemColors.ControlText
        PropertyKey.DefaultCellStyle.SelectionBackColor = SystemColors.InactiveBorder

        PropertyName.DefaultCellStyle.ForeColor = My.Settings.ThemeOutlineColor
        PropertyName.DefaultCellStyle.SelectionForeColor = My.Settings.ThemeOutlineColor
        PropertyName.DefaultCellStyle.SelectionBackColor = SystemColors.InactiveBorder

        PropertyValue.DefaultCellStyle.SelectionForeColor = SystemColors.ControlText
        PropertyValue.DefaultCellStyle.SelectionBackColor = SystemColors.InactiveBorder


        ' The panel, the grid background and the default cell colour share one value, so empty
        ' grid areas and cells look the same.
        Panel2.BackColor = CommonFunctionsHelper.LightenUpColor(Color.GhostWhite, 60)
        dgvFieldProperties.BackgroundColor = Panel2.BackColor
        dgvFieldProperties.DefaultCellStyle.BackColor = Panel2.BackColor

        dgvFieldProperties.RowTemplate.DefaultCellStyle.SelectionBackColor = SystemColors.InactiveBorder
        dgvFieldProperties.GridColor = Color.WhiteSmoke


        ' The image keys must equal the ColTypesEnum member names, because the page feeders set
        ' ImageKey to ct.ToString. A type without a matching key shows no icon. The list is
        ' cleared first so it holds exactly these fourteen images.
        With MyTreeImgList
            .Images.Clear()
            .ImageSize = New Size(18, 18)
            .ColorDepth = ColorDepth.Depth32Bit
            .Images.Add("Card", My.Resources.ftype_card_18)
            .Images.Add("Id", My.Resources.ftype_id_18)
            .Images.Add("Text", My.Resources.ftype_text_18)
            .Images.Add("Int4", My.Resources.ftype_int4_18)
            .Images.Add("Money", My.Resources.ftype_dec_18)
            .Images.Add("Category", My.Resources.ftype_cat_18)
            .Images.Add("CheckBox", My.Resources.ftype_checkbox_18)
            .Images.Add("DateTime", My.Resources.ftype_datetime_18)
            .Images.Add("Image", My.Resources.ftype_image_18)
            .Images.Add("LinkedList", My.Resources.ftype_linkedlist_18)
            .Images.Add("LinkToEntries", My.Resources.ftype_linktoentries_18)
            .Images.Add("Note", My.Resources.ftype_note_18)
            .Images.Add("Calculation", My.Resources.ftype_calculated_18)
            .Images.Add("Attachments", My.Resources.ftype_attachment_onblue_x18)
        End With

        '------
        If myStartPage <> StartPageEnum.General Then
            ' When the dialog opens on a column or field page, the General tab is hidden and
            ' cannot be reached.
            tsbtnStyleGeneral.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The order matters. Data is loaded first, then the grid is built, then event handling is
    ''' unlocked, and only then is a page fed.
    ''' </summary>
    Private Sub Me_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        FeedCommonData()
        ' A missing list or view has closed the dialog already.
        If myViewInfoRow Is Nothing Then Exit Sub
        ' This runs once per Shown. A second run would add the same property keys to
        ' TypeMatrixDict again, and Add rejects a key that is already present.
        PreparePropertiesGrid()
        EventLock = False
        TabStripStyle.Enabled = True

        ' PerformItemClick raises ItemClicked, which feeds the page. A start page outside these three
        ' values shows no page.
        Select Case myStartPage
            Case StartPageEnum.General
                CommonFunctionsHelper.PerformItemClick(tsbtnStyleGeneral)
            Case StartPageEnum.TableColumns
                CommonFunctionsHelper.PerformItemClick(tsbtnStyleForListColumns)
            Case StartPageEnum.EntryFields
                CommonFunctionsHelper.PerformItemClick(tsbtnStyleForEntryFields)
        End Select
    End Sub

    ''' <summary>
    ''' Each non-comment line of the matrix resource becomes one grid row. The text before the first
    ''' "{" holds seven comma-separated fields: key, display name, source, style name, value type,
    ''' bold flag and locked flag. The text after the brace is a comma list of Boolean flags, one
    ''' per column type. These flags are stored in TypeMatrixDict under the property key. Any line
    ''' with fewer fields, or with a flag that CBool cannot read, throws.
    ''' </summary>
    Private Sub PreparePropertiesGrid()
        dgvFieldProperties.SuspendLayout()

        'Set PropertyName col. The values must be saved in item.Tag for further matching with data table columns
        Dim allLines() As String = My.Resources.ListDesignerPropertiesMatrix.Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        For Each lineStr As String In allLines
            ' The text is split on CRLF only, and empty entries are dropped. Lines whose first
            ' character is an apostrophe are skipped.
            If Not Strings.Left(lineStr, 1) = "'" Then  'it is a comment
                Dim lineToken() As String = lineStr.Split(New Char() {"{"c})
                Dim propInfo() As String = lineToken(0).Split(New Char() {","c})
                Dim propKey As String = propInfo(0).Trim
                Dim propName As String = propInfo(1).Trim
                Dim propSrc As String = propInfo(2).Trim
                Dim propStyleName As String = propInfo(3).Trim
                Dim propValueType As String = propInfo(4).Trim
                Dim isBoldFett As Boolean = CBool(propInfo(5).Trim)
                Dim isLocked As Boolean = CBool(propInfo(6).Trim)
                ' Rows.Add fills cells in column-collection order, so key and name land in the
                ' first two columns. The returned row index is used for every later access to this
                ' row.
                Dim i As Integer = dgvFieldProperties.Rows.Add(propKey, propName)
                dgvFieldProperties.Item(PropertySource.Name, i).Value = propSrc
                dgvFieldProperties.Item(PropertyInStyle.Name, i).Value = propStyleName

                ' TB keeps the default text cell. CB, CHK and IMG swap in a combo, check box or
                ' image cell. An unknown code shows a message, but the row stays with a text cell
                ' and its type flags are still recorded.
                Select Case propValueType.ToUpper
                    Case "TB"
                        'do nothing

                    Case "CB"
                        Dim newCbCell As New DataGridViewComboBoxCell
                        With newCbCell
                            .FlatStyle = FlatStyle.Flat
                            .DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
                            ' The drop-down is drawn only on the current cell. Other rows show the
                            ' value as plain text.
                            .DisplayStyleForCurrentCellOnly = True

                            ' The card combo binds to the card view sorted by CardOrder. It shows
                            ' CardName and stores CardGUID as the cell value. ColLinkedList and
                            ' ColParentList combos get no items here. Every other combo takes its
                            ' items from GetComboItems, and an empty result leaves it empty.
                            If propKey = "FieldViewOnCardGuid" Then
                                dvCardInfoCb.Sort = "CardOrder ASC"
                                .DataSource = dvCardInfoCb
                                .DisplayMember = "CardName"
                                .ValueMember = "CardGUID"

                            ElseIf Not propKey = "ColLinkedList" AndAlso Not propKey = "ColParentList" Then    'just in case add a line with propKey into CbItems matrix
                                Dim comboItems() As String = GetComboItems(propKey)
                                If comboItems.Length > 0 Then .Items.AddRange(comboItems)
                            End If
                        End With
                        ' This assignment replaces the row's default text cell in the value column
                        ' with the new cell object.
                        dgvFieldProperties.Item(PropertyValue.Name, i) = newCbCell

                    Case "CHK"
                        Dim newChkCell As New DataGridViewCheckBoxCell
                        newChkCell.FlatStyle = FlatStyle.Flat
                        ' The check box starts as False, so it shows unchecked rather than holding
                        ' no value.
                        newChkCell.Value = False
                        dgvFieldProperties.Item(PropertyValue.Name, i) = newChkCell

                    Case "IMG"
                        Dim newImgCell As New DataGridViewImageCell
                        ' Image cells start with an icon made for white.
                        newImgCell.Value = CreateColorIcon(Color.White)
                        dgvFieldProperties.Item(PropertyValue.Name, i) = newImgCell

                    Case Else
                        MsgBox("Matrix error")
                End Select
                ' Mono's cell indexer inserts the new value cell instead of replacing the old one:
                ' the old one, pushed to the right, is dropped so each cell stays under its column.
                If dgvFieldProperties.Rows(i).Cells.Count > dgvFieldProperties.Columns.Count Then dgvFieldProperties.Rows(i).Cells.RemoveAt(PropertyValue.Index + 1)

                ' The bold font is built from the grid's font, so only the weight differs from the
                ' other rows.
                If isBoldFett Then dgvFieldProperties.Item(PropertyValue.Name, i).Style.Font = New Font(dgvFieldProperties.Font, FontStyle.Bold)
                dgvFieldProperties.Item(PropertyValue.Name, i).ReadOnly = isLocked 'cannot be locked before the value is set as it is ignored silently


                'Fill the dictionary for comparision of different props and their applicability to various types
                Dim tmpColTypeIfNoValue() As String = lineToken(1).Split(New Char() {","c})
                ' The array's upper bound equals the token array's, so there is one flag per
                ' token. For example, flags "True, False, True" become {True, False, True} with
                ' upper bound 2.
                Dim tmpColTypeBool(tmpColTypeIfNoValue.GetUpperBound(0)) As Boolean
                For j As Integer = 0 To tmpColTypeIfNoValue.GetUpperBound(0)
                    tmpColTypeBool(j) = CBool(tmpColTypeIfNoValue(j).Trim)
                Next
                ' A key that appears twice in the matrix makes Add throw, which stops building the
                ' grid.
                TypeMatrixDict.Add(propKey, tmpColTypeBool)

            End If
        Next

        dgvFieldProperties.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Scans the combo-choice resource for the first non-comment line whose trimmed text before "{"
    ''' equals the property name. It returns the text after the brace, split on "|" with each item
    ''' trimmed; for example, " Left | Right" gives "Left" and "Right". If no line matches, it
    ''' returns an empty array.
    ''' </summary>
    Private Function GetComboItems(ByVal propertyColName As String) As String()
        Dim allLines() As String = My.Resources.ListDesignerComboChoices.Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        For Each lineStr As String In allLines
            If Not Strings.Left(lineStr, 1) = "'" Then  'it is a comment
                Dim lineToken() As String = lineStr.Split(New Char() {"{"c})
                Dim propKey As String = lineToken(0).Trim
                If propKey = propertyColName Then
                    Dim arrProp As String() = lineToken(1).Split(New Char() {"|"c})
                    If arrProp.Length > 0 Then
                        For j As Integer = 0 To arrProp.GetUpperBound(0)
                            arrProp(j) = arrProp(j).Trim
                        Next
                    End If
                    Return arrProp
                End If
            End If
        Next
        Return New String() {}
    End Function

    ''' <summary>
    ''' Loads every table the pages use. These are the cards of the view, all lists, all views, the
    ''' columns of the list, the column and field view rows of this view, and the items of linked
    ''' category lists. If the list or the view is not found, it sets Cancel, closes the form and
    ''' returns before the later tables are filled.
    ''' </summary>
    Private Sub FeedCommonData()
        'FeedCommonData() may be called several times!

        thCardInfo.SetPrimaryKey(New String() {"CardGUID"}, True)
        ' Rows.Find below needs a primary key on each table, so a key is declared before each
        ' fill.
        thCardInfo.FillByParamAndOrder("ViewGUID", myViewGuid, "CardOrder", False, True)

        thListInfo.SetPrimaryKey(New String() {"ListGUID"}, True)
        thListInfo.Fill()
        myListInfoRow = dtListInfo.Rows.Find(myListGuid)
        If myListInfoRow Is Nothing Then
            MsgBox("The list Has not been found")
            ' Setting DialogResult to Cancel makes the pending ShowDialog call return Cancel once
            ' Close ends the modal loop.
            DialogResult = DialogResult.Cancel
            Me.Close()
            Exit Sub
        End If

        thListViewInfo.SetPrimaryKey(New String() {"ViewGUID"}, True)
        thListViewInfo.Fill()
        myViewInfoRow = dtListViewInfo.Rows.Find(myViewGuid)
        If myViewInfoRow Is Nothing Then
            MsgBox("The view Has not been found")
            DialogResult = DialogResult.Cancel
            Me.Close()
            Exit Sub
        End If

        '---------------
        thColInfo.SetPrimaryKey(New String() {"ColGuid"}, True)
        thColInfo.FillByParam("ColListGuid", myListGuid, True)
        ' The copy keeps the columns as they were loaded, before any edits in the dialog reach
        ' dtColInfo.
        dtColInfoOriginal = dtColInfo.Copy()
        dtColInfoOriginal.PrimaryKey = New DataColumn() {dtColInfoOriginal.Columns("ColGuid")}  'we do not need track changes here but we need Find() on bukmark
        '---------------
        thColViewInfo.SetPrimaryKey(New String() {"ColGuid"}, True)  'Not ColGuid, ViewGuid!!!
        ' ColGuid alone can serve as the key here, because only rows of myViewGuid are loaded.
        ' That makes each column appear once.
        thColViewInfo.FillByParam("ViewGuid", myViewGuid, True)
        '---------------
        thFieldViewInfo.SetPrimaryKey(New String() {"ColGuid"}, True)  'Not ColGuid, ViewGuid!!!
        thFieldViewInfo.FillByParam("ViewGuid", myViewGuid, True)

        For Each dr As DataRow In dtColInfo.Rows   'We need to preload all the necessary catlist items
            ' The helper is filled once for each category column that names a linked list. Columns
            ' with a null link are skipped.
            If CInt(dr("ColType")) = ColTypesEnum.Category AndAlso Not IsDBNull(dr("ColLinkedList")) Then
                Dim catListGuid As Guid = DirectCast(dr("ColLinkedList"), Guid)
                thCatItems.FillByParam("CatListGUID", catListGuid, False)
            End If
        Next

        ' thUserList is created anew on every call, for the table named by the view row's
        ' ListGUID, and only its schema is loaded.
        thUserList = New SqlCeTableHelper(DbManager.DbConnStr, myViewInfoRow("ListGUID").ToString, False, Not AppVars.PowerMode)
        thUserList.LoadDataTableSchema()

        '---------------

        Me.Tag = Me.Text
        ' The caption text is used as a format string, with {0} for the list name and {1} for the
        ' view name. A view GUID equal to the list GUID stands for the list's own view and is
        ' captioned "Default".
        If myViewGuid = myListGuid Then
            Me.Text = String.Format(Me.Tag.ToString, myListInfoRow("ListName"), "Default")
        Else
            Me.Text = String.Format(Me.Tag.ToString, myListInfoRow("ListName"), myViewInfoRow("ViewName"))
        End If


        'Have to show prompt only when there are actually no columns (not until a filter is set!)
        If dtColInfo.Rows.Count = 0 Then
            ' This depends only on whether the list has any columns at all. Filtering on the pages
            ' does not affect it.
            LabelPrompt1.BringToFront()
            LabelPrompt2.BringToFront()
        Else
            LabelPrompt1.SendToBack()
            LabelPrompt2.SendToBack()
        End If
    End Sub

#End Region

#Region "Form controls behaviour"

    ''' <summary>
    ''' Handles both real clicks and the PerformItemClick call from Shown. It hides all menus,
    ''' commits any open grid edit, clears the selection, rebuilds the tree for the chosen page, and
    ''' then selects the first node.
    ''' </summary>
    Private Sub TabStripStyle_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles TabStripStyle.ItemClicked
        ToolStripMenu1.Visible = False
        ToolStripMenu2.Visible = False
        ToolStripMenu3.Visible = False
        LabelHelp.Text = ""
        dgvFieldProperties.EndEdit()
        ' Mono's Nodes.Clear selects each next node while it removes the selected one, which would
        ' load the old page's node for the new page; with no selection it selects none.
        TreeViewExtColumns.SelectedNode = Nothing

        ' Matching is by item name, so the programmatic click from Shown takes the same path as a
        ' user click.
        Select Case e.ClickedItem.Name
            Case tsbtnStyleGeneral.Name
                ToolStripMenu1.Visible = True
                FeedPageGeneral()
                'SwitchInfoLabels() must be in the feeder sub
            Case tsbtnStyleForListColumns.Name
                ToolStripMenu2.Visible = True
                FeedPageColumns()
                'SwitchInfoLabels() must be in the feeder sub
            Case tsbtnStyleForEntryFields.Name
                ToolStripMenu3.Visible = True
                FeedPageFields()
                'SwitchInfoLabels() must be in the feeder sub
        End Select

        ' Selection is restored only after the feeder has rebuilt the nodes. An empty tree leaves
        ' nothing selected.
        If TreeViewExtColumns.Nodes.Count > 0 Then TreeViewExtColumns.SelectedNode = TreeViewExtColumns.Nodes(0)
    End Sub

    ''' <summary>
    ''' Lists every non-deleted column of the list, ordered by this view's ColViewOrder. Before
    ''' sorting, that order is copied into ColOrder. Columns with no view row or a null order get
    ''' Integer.MaxValue and sort last. For example, view orders 2, null and 1 on columns A, B and C
    ''' give the order C, A, B.
    ''' </summary>
    Private Sub FeedPageGeneral()
        With TreeViewExtColumns
            .Nodes.Clear()
            .Sorted = False
            .CheckBoxes = False
            .Dock = DockStyle.Fill
            .ShowRootLines = False
            .ShowLines = True
            .ShowPlusMinus = True
            .FullRowSelect = True
            .LabelEdit = False
            .ItemHeight = CInt(.Font.Height * NodeLineSpaceMultipl)
            ' In OwnerDrawText mode the tree raises DrawNode so node text can be drawn by a
            ' handler.
            .DrawMode = TreeViewDrawMode.OwnerDrawText
            .ImageList = MyTreeImgList
            .HideSelection = False
            .HotTracking = True
        End With

        For Each dr As DataRow In dtColInfo.Rows  'dtColInfo contains columns of one list only
            ' Reading fields of a deleted DataRow throws, so deleted columns are skipped before
            ' any access.
            If dr.RowState = DataRowState.Deleted Then Continue For
            'They need to be sorted

            'Feed ColOrder from corresponding ColViewOrder first.
            Dim drViewInfo As DataRow = dtColViewInfo.Rows.Find(dr("ColGuid"))
            If drViewInfo Is Nothing OrElse IsDBNull(drViewInfo("ColViewOrder")) Then
                dr("ColOrder") = Integer.MaxValue
            Else
                dr("ColOrder") = drViewInfo("ColViewOrder")
            End If

        Next

        dvColInfoColumns.Sort = "ColOrder ASC"
        For Each drv As DataRowView In dvColInfoColumns
            ' The enum name doubles as the image key, which matches the keys added in Load.
            Dim ct As ColTypesEnum = CType(drv("ColType"), ColTypesEnum)

            Dim nod As New TreeNode
            ' Node Name holds the column GUID as text. The display name goes in Text, so two
            ' columns with the same name stay distinct.
            nod.Name = drv("ColGuid").ToString
            nod.Text = drv("ColName").ToString
            nod.ImageKey = ct.ToString
            nod.SelectedImageKey = ct.ToString
            ' Linked-list columns are drawn in italic steel blue to set them apart from the other
            ' types.
            If ct = ColTypesEnum.LinkedList Then
                nod.ForeColor = Color.SteelBlue
                nod.NodeFont = New Font(TreeViewExtColumns.Font, FontStyle.Italic)
            End If

            TreeViewExtColumns.Nodes.Add(nod)
        Next

        SwitchInfoLabels()
    End Sub

    ''' <summary>
    ''' Lists only the columns marked visible in this view, in ColViewOrder. Rows with a null or
    ''' false visibility flag are skipped, as are rows whose column is missing, deleted or has a
    ''' null type. Unlike the General page, hidden columns never appear here.
    ''' </summary>
    Private Sub FeedPageColumns()
        With TreeViewExtColumns
            .Nodes.Clear()
            .Sorted = False
            .CheckBoxes = False
            .Dock = DockStyle.Fill
            .ShowRootLines = False
            .ShowLines = True
            .ShowPlusMinus = True
            .FullRowSelect = True
            .LabelEdit = False
            .ItemHeight = CInt(.Font.Height * NodeLineSpaceMultipl)
            .DrawMode = TreeViewDrawMode.OwnerDrawText
            .ImageList = MyTreeImgList
            .HideSelection = False
            .HotTracking = True
        End With

        ' In an ascending DataView sort, null ColViewOrder values come first.
        dvColViewInfo.Sort = "ColViewOrder ASC"
        For Each drv As DataRowView In dvColViewInfo
            If IsDBNull(drv("ColViewVisibleYN")) OrElse Not CBool(drv("ColViewVisibleYN")) Then Continue For

            Dim drCol As DataRow = dtColInfo.Rows.Find(drv("ColGuid"))
            If drCol Is Nothing OrElse drCol.RowState = DataRowState.Deleted OrElse IsDBNull(drCol("ColType")) Then Continue For

            Dim ct As ColTypesEnum = CType(drCol("ColType"), ColTypesEnum)

            Dim nod As New TreeNode
            nod.Name = drCol("ColGuid").ToString
            nod.Text = drCol("ColName").ToString
            nod.ImageKey = ct.ToString
            nod.SelectedImageKey = ct.ToString
            If ct = ColTypesEnum.LinkedList Then
                nod.ForeColor = Color.SteelBlue
                nod.NodeFont = New Font(TreeViewExtColumns.Font, FontStyle.Italic)
            End If

            TreeViewExtColumns.Nodes.Add(nod)

            'The should not be any CheckBoxes in the style page tree
        Next

        SwitchInfoLabels()
    End Sub

#End Region

End Class
