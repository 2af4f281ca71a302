<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RibbonsControl
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RibbonsControl))
        Me.tsFile = New System.Windows.Forms.ToolStrip()
        Me.tsbtnCreate = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnOpen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnClose = New System.Windows.Forms.ToolStripButton()
        Me.tsHomeList = New System.Windows.Forms.ToolStrip()
        Me.tsbtnAddItem = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnAddRow = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnEditItem = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnDelItem = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnClear = New System.Windows.Forms.ToolStripButton()
        Me.tsTextBoxFind = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnPrintList = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnPublishListToExcel = New System.Windows.Forms.ToolStripButton()
        Me.tsDesignOld = New System.Windows.Forms.ToolStrip()
        Me.tsbtnAddCard = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsddbtnInsertField = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsmiText = New System.Windows.Forms.ToolStripMenuItem()
        Me.NoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiInt4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMoney = New System.Windows.Forms.ToolStripMenuItem()
        Me.DateTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LinkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CategoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckBoxToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalculationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbtnDelField = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.tsbtnListFieldDown = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnListFieldUp = New System.Windows.Forms.ToolStripButton()
        Me.tsHelp = New System.Windows.Forms.ToolStrip()
        Me.tsbtnAbout = New System.Windows.Forms.ToolStripButton()
        Me.tsHomeCategories = New System.Windows.Forms.ToolStrip()
        Me.tsbtnAddCatItem = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnInsertCatItem = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnEditCatItem = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnDelCatItem = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnCatItemDown = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnCatItemUp = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnEditCatColor = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnResetCatIcon = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnEditCatIcon = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnCatColor = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnCatIcon = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnCatSingleChoice = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnCatMultipleChoice = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnCatSortAsc = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnCatSortDesc = New System.Windows.Forms.ToolStripButton()
        Me.tsDesign = New System.Windows.Forms.ToolStrip()
        Me.tsddbtnNewObject = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsmiAddList = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAddView = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAddCatList = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbtnAddFolder = New System.Windows.Forms.ToolStripButton()
        Me.tsddbtnAddToNavigation = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnListProperties = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnDesignViewSettings = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnColumnsAndFields = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnEditNodeIcon = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnResetNodeIcon = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnRename = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnDelObject = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnRemoveItem = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnDown = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnUp = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnExpandAll = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnCollapseAll = New System.Windows.Forms.ToolStripButton()
        Me.tsTools = New System.Windows.Forms.ToolStrip()
        Me.tsbtnImportFromCsv = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnExportToCsv = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnImportFromSqlCe = New System.Windows.Forms.ToolStripButton()
        Me.tsHomeFolder = New System.Windows.Forms.ToolStrip()
        Me.tsbtnExpandAllFolders = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnCollapseAllFolders = New System.Windows.Forms.ToolStripButton()
        Me.tsHomeView = New System.Windows.Forms.ToolStrip()
        Me.tsbtnClear2 = New System.Windows.Forms.ToolStripButton()
        Me.tsTextBoxFind2 = New System.Windows.Forms.ToolStripTextBox()
        Me.tsbtnViewSettings = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnColumns = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnFields = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnSort = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnFilter = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnSqlFilter = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnTotals = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnGroup = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnPanelBottom = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnPanelRight = New System.Windows.Forms.ToolStripButton()
        Me.tsFile.SuspendLayout()
        Me.tsHomeList.SuspendLayout()
        Me.tsDesignOld.SuspendLayout()
        Me.tsHelp.SuspendLayout()
        Me.tsHomeCategories.SuspendLayout()
        Me.tsDesign.SuspendLayout()
        Me.tsTools.SuspendLayout()
        Me.tsHomeFolder.SuspendLayout()
        Me.tsHomeView.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsFile
        '
        Me.tsFile.BackColor = System.Drawing.Color.White
        Me.tsFile.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsFile.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnCreate, Me.tsbtnOpen, Me.ToolStripSeparator1, Me.tsbtnClose})
        Me.tsFile.Location = New System.Drawing.Point(0, 0)
        Me.tsFile.Name = "tsFile"
        Me.tsFile.Padding = New System.Windows.Forms.Padding(6, 3, 6, 3)
        Me.tsFile.Size = New System.Drawing.Size(1121, 33)
        Me.tsFile.TabIndex = 3
        Me.tsFile.Text = "ToolStrip2"
        '
        'tsbtnCreate
        '
        Me.tsbtnCreate.Image = CType(resources.GetObject("tsbtnCreate.Image"), System.Drawing.Image)
        Me.tsbtnCreate.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnCreate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnCreate.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.tsbtnCreate.Name = "tsbtnCreate"
        Me.tsbtnCreate.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
        Me.tsbtnCreate.Size = New System.Drawing.Size(61, 24)
        Me.tsbtnCreate.Tag = "U"
        Me.tsbtnCreate.Text = "Create"
        '
        'tsbtnOpen
        '
        Me.tsbtnOpen.Image = CType(resources.GetObject("tsbtnOpen.Image"), System.Drawing.Image)
        Me.tsbtnOpen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnOpen.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.tsbtnOpen.Name = "tsbtnOpen"
        Me.tsbtnOpen.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
        Me.tsbtnOpen.Size = New System.Drawing.Size(56, 24)
        Me.tsbtnOpen.Tag = "U"
        Me.tsbtnOpen.Text = "Open"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.ForeColor = System.Drawing.Color.SteelBlue
        Me.ToolStripSeparator1.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 27)
        '
        'tsbtnClose
        '
        Me.tsbtnClose.Image = CType(resources.GetObject("tsbtnClose.Image"), System.Drawing.Image)
        Me.tsbtnClose.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnClose.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.tsbtnClose.Name = "tsbtnClose"
        Me.tsbtnClose.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
        Me.tsbtnClose.Size = New System.Drawing.Size(52, 24)
        Me.tsbtnClose.Text = "Close"
        '
        'tsHomeList
        '
        Me.tsHomeList.BackColor = System.Drawing.Color.White
        Me.tsHomeList.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHomeList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnAddItem, Me.tsbtnAddRow, Me.tsbtnEditItem, Me.tsbtnDelItem, Me.tsbtnClear, Me.tsTextBoxFind, Me.ToolStripSeparator9, Me.tsbtnPrintList, Me.tsbtnPublishListToExcel})
        Me.tsHomeList.Location = New System.Drawing.Point(0, 33)
        Me.tsHomeList.Name = "tsHomeList"
        Me.tsHomeList.Padding = New System.Windows.Forms.Padding(6, 3, 6, 2)
        Me.tsHomeList.Size = New System.Drawing.Size(1121, 31)
        Me.tsHomeList.TabIndex = 4
        Me.tsHomeList.Text = "ToolStrip3"
        '
        'tsbtnAddItem
        '
        Me.tsbtnAddItem.Image = CType(resources.GetObject("tsbtnAddItem.Image"), System.Drawing.Image)
        Me.tsbtnAddItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnAddItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnAddItem.Name = "tsbtnAddItem"
        Me.tsbtnAddItem.Size = New System.Drawing.Size(78, 23)
        Me.tsbtnAddItem.Text = "Add Item"
        '
        'tsbtnAddRow
        '
        Me.tsbtnAddRow.Image = CType(resources.GetObject("tsbtnAddRow.Image"), System.Drawing.Image)
        Me.tsbtnAddRow.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnAddRow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnAddRow.Name = "tsbtnAddRow"
        Me.tsbtnAddRow.Size = New System.Drawing.Size(75, 23)
        Me.tsbtnAddRow.Text = "Add Row"
        '
        'tsbtnEditItem
        '
        Me.tsbtnEditItem.Image = CType(resources.GetObject("tsbtnEditItem.Image"), System.Drawing.Image)
        Me.tsbtnEditItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnEditItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnEditItem.Name = "tsbtnEditItem"
        Me.tsbtnEditItem.Size = New System.Drawing.Size(74, 23)
        Me.tsbtnEditItem.Text = "Edit Item"
        '
        'tsbtnDelItem
        '
        Me.tsbtnDelItem.Image = CType(resources.GetObject("tsbtnDelItem.Image"), System.Drawing.Image)
        Me.tsbtnDelItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnDelItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnDelItem.Name = "tsbtnDelItem"
        Me.tsbtnDelItem.Size = New System.Drawing.Size(92, 23)
        Me.tsbtnDelItem.Text = "Delete Entry"
        '
        'tsbtnClear
        '
        Me.tsbtnClear.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnClear.Image = CType(resources.GetObject("tsbtnClear.Image"), System.Drawing.Image)
        Me.tsbtnClear.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnClear.Name = "tsbtnClear"
        Me.tsbtnClear.Size = New System.Drawing.Size(23, 23)
        Me.tsbtnClear.Text = "ToolStripButton1"
        '
        'tsTextBoxFind
        '
        Me.tsTextBoxFind.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsTextBoxFind.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tsTextBoxFind.Margin = New System.Windows.Forms.Padding(1, 3, 0, 0)
        Me.tsTextBoxFind.Name = "tsTextBoxFind"
        Me.tsTextBoxFind.Size = New System.Drawing.Size(200, 23)
        Me.tsTextBoxFind.Text = "Click to search the list ..."
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 26)
        '
        'tsbtnPrintList
        '
        Me.tsbtnPrintList.Image = CType(resources.GetObject("tsbtnPrintList.Image"), System.Drawing.Image)
        Me.tsbtnPrintList.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnPrintList.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnPrintList.Name = "tsbtnPrintList"
        Me.tsbtnPrintList.Size = New System.Drawing.Size(75, 23)
        Me.tsbtnPrintList.Text = "Print List"
        '
        'tsbtnPublishListToExcel
        '
        Me.tsbtnPublishListToExcel.Image = CType(resources.GetObject("tsbtnPublishListToExcel.Image"), System.Drawing.Image)
        Me.tsbtnPublishListToExcel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnPublishListToExcel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnPublishListToExcel.Name = "tsbtnPublishListToExcel"
        Me.tsbtnPublishListToExcel.Size = New System.Drawing.Size(132, 23)
        Me.tsbtnPublishListToExcel.Text = "Publish List to Excel"
        '
        'tsDesignOld
        '
        Me.tsDesignOld.BackColor = System.Drawing.Color.White
        Me.tsDesignOld.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsDesignOld.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnAddCard, Me.ToolStripSeparator2, Me.tsddbtnInsertField, Me.tsbtnDelField, Me.ToolStripSeparator3, Me.ToolStripLabel1, Me.tsbtnListFieldDown, Me.tsbtnListFieldUp})
        Me.tsDesignOld.Location = New System.Drawing.Point(0, 248)
        Me.tsDesignOld.Name = "tsDesignOld"
        Me.tsDesignOld.Padding = New System.Windows.Forms.Padding(6, 3, 6, 2)
        Me.tsDesignOld.Size = New System.Drawing.Size(1121, 32)
        Me.tsDesignOld.TabIndex = 5
        Me.tsDesignOld.Text = "ToolStrip4"
        '
        'tsbtnAddCard
        '
        Me.tsbtnAddCard.Image = CType(resources.GetObject("tsbtnAddCard.Image"), System.Drawing.Image)
        Me.tsbtnAddCard.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnAddCard.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnAddCard.Name = "tsbtnAddCard"
        Me.tsbtnAddCard.Padding = New System.Windows.Forms.Padding(1)
        Me.tsbtnAddCard.Size = New System.Drawing.Size(81, 24)
        Me.tsbtnAddCard.Text = "Add Card"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 27)
        '
        'tsddbtnInsertField
        '
        Me.tsddbtnInsertField.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiText, Me.NoteToolStripMenuItem, Me.tsmiInt4, Me.tsmiMoney, Me.DateTimeToolStripMenuItem, Me.LinkToolStripMenuItem, Me.CategoryToolStripMenuItem, Me.ImageToolStripMenuItem, Me.CheckBoxToolStripMenuItem, Me.CalculationToolStripMenuItem})
        Me.tsddbtnInsertField.Image = CType(resources.GetObject("tsddbtnInsertField.Image"), System.Drawing.Image)
        Me.tsddbtnInsertField.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsddbtnInsertField.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsddbtnInsertField.Name = "tsddbtnInsertField"
        Me.tsddbtnInsertField.Padding = New System.Windows.Forms.Padding(1)
        Me.tsddbtnInsertField.Size = New System.Drawing.Size(97, 24)
        Me.tsddbtnInsertField.Text = "Insert Field"
        '
        'tsmiText
        '
        Me.tsmiText.Image = My.Resources.Resources.ftype_text_24
        Me.tsmiText.Name = "tsmiText"
        Me.tsmiText.Size = New System.Drawing.Size(134, 22)
        Me.tsmiText.Text = "Text"
        '
        'NoteToolStripMenuItem
        '
        Me.NoteToolStripMenuItem.Image = My.Resources.Resources.ftype_note_24
        Me.NoteToolStripMenuItem.Name = "NoteToolStripMenuItem"
        Me.NoteToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.NoteToolStripMenuItem.Text = "Note"
        '
        'tsmiInt4
        '
        Me.tsmiInt4.Image = My.Resources.Resources.ftype_int4_24
        Me.tsmiInt4.Name = "tsmiInt4"
        Me.tsmiInt4.Size = New System.Drawing.Size(134, 22)
        Me.tsmiInt4.Text = "Int4"
        '
        'tsmiMoney
        '
        Me.tsmiMoney.Image = My.Resources.Resources.ftype_money_24
        Me.tsmiMoney.Name = "tsmiMoney"
        Me.tsmiMoney.Size = New System.Drawing.Size(134, 22)
        Me.tsmiMoney.Text = "Money"
        '
        'DateTimeToolStripMenuItem
        '
        Me.DateTimeToolStripMenuItem.Image = My.Resources.Resources.ftype_datetime_24
        Me.DateTimeToolStripMenuItem.Name = "DateTimeToolStripMenuItem"
        Me.DateTimeToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.DateTimeToolStripMenuItem.Text = "DateTime"
        '
        'LinkToolStripMenuItem
        '
        Me.LinkToolStripMenuItem.Image = My.Resources.Resources.ftype_linktoentries_24
        Me.LinkToolStripMenuItem.Name = "LinkToolStripMenuItem"
        Me.LinkToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.LinkToolStripMenuItem.Text = "Link"
        '
        'CategoryToolStripMenuItem
        '
        Me.CategoryToolStripMenuItem.Image = My.Resources.Resources.ftype_cat_24
        Me.CategoryToolStripMenuItem.Name = "CategoryToolStripMenuItem"
        Me.CategoryToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.CategoryToolStripMenuItem.Text = "Category"
        '
        'ImageToolStripMenuItem
        '
        Me.ImageToolStripMenuItem.Image = My.Resources.Resources.ftype_image_24
        Me.ImageToolStripMenuItem.Name = "ImageToolStripMenuItem"
        Me.ImageToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.ImageToolStripMenuItem.Text = "Image"
        '
        'CheckBoxToolStripMenuItem
        '
        Me.CheckBoxToolStripMenuItem.Image = My.Resources.Resources.ftype_checkbox_24
        Me.CheckBoxToolStripMenuItem.Name = "CheckBoxToolStripMenuItem"
        Me.CheckBoxToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.CheckBoxToolStripMenuItem.Text = "CheckBox"
        '
        'CalculationToolStripMenuItem
        '
        Me.CalculationToolStripMenuItem.Image = My.Resources.Resources.ftype_calculated_24
        Me.CalculationToolStripMenuItem.Name = "CalculationToolStripMenuItem"
        Me.CalculationToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.CalculationToolStripMenuItem.Text = "Calculation"
        '
        'tsbtnDelField
        '
        Me.tsbtnDelField.Image = CType(resources.GetObject("tsbtnDelField.Image"), System.Drawing.Image)
        Me.tsbtnDelField.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnDelField.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnDelField.Margin = New System.Windows.Forms.Padding(0, 1, 6, 2)
        Me.tsbtnDelField.Name = "tsbtnDelField"
        Me.tsbtnDelField.Padding = New System.Windows.Forms.Padding(1)
        Me.tsbtnDelField.Size = New System.Drawing.Size(92, 24)
        Me.tsbtnDelField.Text = "Delete Field"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Margin = New System.Windows.Forms.Padding(0, 0, 6, 0)
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 27)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(68, 24)
        Me.ToolStripLabel1.Text = "Order fields"
        '
        'tsbtnListFieldDown
        '
        Me.tsbtnListFieldDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnListFieldDown.Image = CType(resources.GetObject("tsbtnListFieldDown.Image"), System.Drawing.Image)
        Me.tsbtnListFieldDown.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnListFieldDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnListFieldDown.Name = "tsbtnListFieldDown"
        Me.tsbtnListFieldDown.Padding = New System.Windows.Forms.Padding(1)
        Me.tsbtnListFieldDown.Size = New System.Drawing.Size(24, 24)
        Me.tsbtnListFieldDown.Text = "v"
        '
        'tsbtnListFieldUp
        '
        Me.tsbtnListFieldUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnListFieldUp.Image = CType(resources.GetObject("tsbtnListFieldUp.Image"), System.Drawing.Image)
        Me.tsbtnListFieldUp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnListFieldUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnListFieldUp.Name = "tsbtnListFieldUp"
        Me.tsbtnListFieldUp.Padding = New System.Windows.Forms.Padding(1)
        Me.tsbtnListFieldUp.Size = New System.Drawing.Size(24, 24)
        Me.tsbtnListFieldUp.Text = "^"
        '
        'tsHelp
        '
        Me.tsHelp.BackColor = System.Drawing.Color.White
        Me.tsHelp.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHelp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnAbout})
        Me.tsHelp.Location = New System.Drawing.Point(0, 218)
        Me.tsHelp.Name = "tsHelp"
        Me.tsHelp.Padding = New System.Windows.Forms.Padding(6, 3, 6, 2)
        Me.tsHelp.Size = New System.Drawing.Size(1121, 30)
        Me.tsHelp.TabIndex = 6
        Me.tsHelp.Text = "Help"
        '
        'tsbtnAbout
        '
        Me.tsbtnAbout.Image = CType(resources.GetObject("tsbtnAbout.Image"), System.Drawing.Image)
        Me.tsbtnAbout.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnAbout.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnAbout.Name = "tsbtnAbout"
        Me.tsbtnAbout.Size = New System.Drawing.Size(62, 22)
        Me.tsbtnAbout.Text = "About"
        '
        'tsHomeCategories
        '
        Me.tsHomeCategories.BackColor = System.Drawing.Color.White
        Me.tsHomeCategories.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHomeCategories.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnAddCatItem, Me.tsbtnInsertCatItem, Me.tsbtnEditCatItem, Me.tsbtnDelCatItem, Me.tsbtnCatItemDown, Me.tsbtnCatItemUp, Me.tsbtnEditCatColor, Me.tsbtnResetCatIcon, Me.tsbtnEditCatIcon, Me.tsbtnCatColor, Me.tsbtnCatIcon, Me.tsbtnCatSingleChoice, Me.tsbtnCatMultipleChoice, Me.tsbtnCatSortAsc, Me.tsbtnCatSortDesc})
        Me.tsHomeCategories.Location = New System.Drawing.Point(0, 126)
        Me.tsHomeCategories.Name = "tsHomeCategories"
        Me.tsHomeCategories.Padding = New System.Windows.Forms.Padding(6, 3, 6, 2)
        Me.tsHomeCategories.Size = New System.Drawing.Size(1121, 30)
        Me.tsHomeCategories.TabIndex = 7
        Me.tsHomeCategories.Text = "Categories"
        '
        'tsbtnAddCatItem
        '
        Me.tsbtnAddCatItem.Image = CType(resources.GetObject("tsbtnAddCatItem.Image"), System.Drawing.Image)
        Me.tsbtnAddCatItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnAddCatItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnAddCatItem.Name = "tsbtnAddCatItem"
        Me.tsbtnAddCatItem.Size = New System.Drawing.Size(99, 22)
        Me.tsbtnAddCatItem.Text = "Add Cat Item"
        '
        'tsbtnInsertCatItem
        '
        Me.tsbtnInsertCatItem.Image = CType(resources.GetObject("tsbtnInsertCatItem.Image"), System.Drawing.Image)
        Me.tsbtnInsertCatItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnInsertCatItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnInsertCatItem.Name = "tsbtnInsertCatItem"
        Me.tsbtnInsertCatItem.Size = New System.Drawing.Size(106, 22)
        Me.tsbtnInsertCatItem.Text = "Insert Cat Item"
        '
        'tsbtnEditCatItem
        '
        Me.tsbtnEditCatItem.Image = CType(resources.GetObject("tsbtnEditCatItem.Image"), System.Drawing.Image)
        Me.tsbtnEditCatItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnEditCatItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnEditCatItem.Name = "tsbtnEditCatItem"
        Me.tsbtnEditCatItem.Size = New System.Drawing.Size(97, 22)
        Me.tsbtnEditCatItem.Text = "Edit Cat Item"
        '
        'tsbtnDelCatItem
        '
        Me.tsbtnDelCatItem.Image = CType(resources.GetObject("tsbtnDelCatItem.Image"), System.Drawing.Image)
        Me.tsbtnDelCatItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnDelCatItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnDelCatItem.Name = "tsbtnDelCatItem"
        Me.tsbtnDelCatItem.Size = New System.Drawing.Size(62, 22)
        Me.tsbtnDelCatItem.Text = "Delete"
        '
        'tsbtnCatItemDown
        '
        Me.tsbtnCatItemDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnCatItemDown.Image = CType(resources.GetObject("tsbtnCatItemDown.Image"), System.Drawing.Image)
        Me.tsbtnCatItemDown.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnCatItemDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnCatItemDown.Name = "tsbtnCatItemDown"
        Me.tsbtnCatItemDown.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnCatItemDown.Text = "v"
        '
        'tsbtnCatItemUp
        '
        Me.tsbtnCatItemUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnCatItemUp.Image = CType(resources.GetObject("tsbtnCatItemUp.Image"), System.Drawing.Image)
        Me.tsbtnCatItemUp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnCatItemUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnCatItemUp.Name = "tsbtnCatItemUp"
        Me.tsbtnCatItemUp.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnCatItemUp.Text = "^"
        '
        'tsbtnEditCatColor
        '
        Me.tsbtnEditCatColor.Image = CType(resources.GetObject("tsbtnEditCatColor.Image"), System.Drawing.Image)
        Me.tsbtnEditCatColor.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnEditCatColor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnEditCatColor.Name = "tsbtnEditCatColor"
        Me.tsbtnEditCatColor.Size = New System.Drawing.Size(81, 22)
        Me.tsbtnEditCatColor.Text = "Edit Color"
        '
        'tsbtnResetCatIcon
        '
        Me.tsbtnResetCatIcon.Image = CType(resources.GetObject("tsbtnResetCatIcon.Image"), System.Drawing.Image)
        Me.tsbtnResetCatIcon.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnResetCatIcon.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnResetCatIcon.Name = "tsbtnResetCatIcon"
        Me.tsbtnResetCatIcon.Size = New System.Drawing.Size(83, 22)
        Me.tsbtnResetCatIcon.Text = "Reset Icon"
        '
        'tsbtnEditCatIcon
        '
        Me.tsbtnEditCatIcon.Image = CType(resources.GetObject("tsbtnEditCatIcon.Image"), System.Drawing.Image)
        Me.tsbtnEditCatIcon.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnEditCatIcon.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnEditCatIcon.Name = "tsbtnEditCatIcon"
        Me.tsbtnEditCatIcon.Size = New System.Drawing.Size(75, 22)
        Me.tsbtnEditCatIcon.Text = "Edit Icon"
        '
        'tsbtnCatColor
        '
        Me.tsbtnCatColor.CheckOnClick = True
        Me.tsbtnCatColor.Image = CType(resources.GetObject("tsbtnCatColor.Image"), System.Drawing.Image)
        Me.tsbtnCatColor.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnCatColor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnCatColor.Name = "tsbtnCatColor"
        Me.tsbtnCatColor.Size = New System.Drawing.Size(58, 22)
        Me.tsbtnCatColor.Tag = "L"
        Me.tsbtnCatColor.Text = "Color"
        '
        'tsbtnCatIcon
        '
        Me.tsbtnCatIcon.CheckOnClick = True
        Me.tsbtnCatIcon.Image = CType(resources.GetObject("tsbtnCatIcon.Image"), System.Drawing.Image)
        Me.tsbtnCatIcon.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnCatIcon.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnCatIcon.Name = "tsbtnCatIcon"
        Me.tsbtnCatIcon.Size = New System.Drawing.Size(52, 22)
        Me.tsbtnCatIcon.Tag = "R"
        Me.tsbtnCatIcon.Text = "Icon"
        '
        'tsbtnCatSingleChoice
        '
        Me.tsbtnCatSingleChoice.Image = CType(resources.GetObject("tsbtnCatSingleChoice.Image"), System.Drawing.Image)
        Me.tsbtnCatSingleChoice.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnCatSingleChoice.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnCatSingleChoice.Name = "tsbtnCatSingleChoice"
        Me.tsbtnCatSingleChoice.Size = New System.Drawing.Size(53, 22)
        Me.tsbtnCatSingleChoice.Tag = "L"
        Me.tsbtnCatSingleChoice.Text = "Auto"
        Me.tsbtnCatSingleChoice.Visible = False
        '
        'tsbtnCatMultipleChoice
        '
        Me.tsbtnCatMultipleChoice.Image = CType(resources.GetObject("tsbtnCatMultipleChoice.Image"), System.Drawing.Image)
        Me.tsbtnCatMultipleChoice.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnCatMultipleChoice.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnCatMultipleChoice.Name = "tsbtnCatMultipleChoice"
        Me.tsbtnCatMultipleChoice.Size = New System.Drawing.Size(67, 22)
        Me.tsbtnCatMultipleChoice.Tag = "R"
        Me.tsbtnCatMultipleChoice.Text = "Manual"
        Me.tsbtnCatMultipleChoice.Visible = False
        '
        'tsbtnCatSortAsc
        '
        Me.tsbtnCatSortAsc.Image = CType(resources.GetObject("tsbtnCatSortAsc.Image"), System.Drawing.Image)
        Me.tsbtnCatSortAsc.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnCatSortAsc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnCatSortAsc.Name = "tsbtnCatSortAsc"
        Me.tsbtnCatSortAsc.Size = New System.Drawing.Size(83, 22)
        Me.tsbtnCatSortAsc.Tag = ""
        Me.tsbtnCatSortAsc.Text = "Sort A to Z"
        '
        'tsbtnCatSortDesc
        '
        Me.tsbtnCatSortDesc.Image = CType(resources.GetObject("tsbtnCatSortDesc.Image"), System.Drawing.Image)
        Me.tsbtnCatSortDesc.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnCatSortDesc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnCatSortDesc.Name = "tsbtnCatSortDesc"
        Me.tsbtnCatSortDesc.Size = New System.Drawing.Size(83, 22)
        Me.tsbtnCatSortDesc.Tag = ""
        Me.tsbtnCatSortDesc.Text = "Sort Z to A"
        '
        'tsDesign
        '
        Me.tsDesign.BackColor = System.Drawing.Color.White
        Me.tsDesign.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsDesign.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsddbtnNewObject, Me.tsbtnAddFolder, Me.tsddbtnAddToNavigation, Me.ToolStripSeparator8, Me.tsbtnListProperties, Me.tsbtnDesignViewSettings, Me.tsbtnColumnsAndFields, Me.tsbtnEditNodeIcon, Me.tsbtnResetNodeIcon, Me.tsbtnRename, Me.tsbtnDelObject, Me.tsbtnRemoveItem, Me.ToolStripSeparator4, Me.tsbtnDown, Me.tsbtnUp, Me.tsbtnExpandAll, Me.tsbtnCollapseAll})
        Me.tsDesign.Location = New System.Drawing.Point(0, 156)
        Me.tsDesign.Name = "tsDesign"
        Me.tsDesign.Padding = New System.Windows.Forms.Padding(6, 3, 6, 2)
        Me.tsDesign.Size = New System.Drawing.Size(1121, 32)
        Me.tsDesign.TabIndex = 8
        Me.tsDesign.Text = "ToolStrip1"
        '
        'tsddbtnNewObject
        '
        Me.tsddbtnNewObject.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiAddList, Me.tsmiAddView, Me.tsmiAddCatList})
        Me.tsddbtnNewObject.Image = CType(resources.GetObject("tsddbtnNewObject.Image"), System.Drawing.Image)
        Me.tsddbtnNewObject.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsddbtnNewObject.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsddbtnNewObject.Name = "tsddbtnNewObject"
        Me.tsddbtnNewObject.Size = New System.Drawing.Size(100, 24)
        Me.tsddbtnNewObject.Text = "New Object"
        '
        'tsmiAddList
        '
        Me.tsmiAddList.Image = CType(resources.GetObject("tsmiAddList.Image"), System.Drawing.Image)
        Me.tsmiAddList.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiAddList.Name = "tsmiAddList"
        Me.tsmiAddList.Size = New System.Drawing.Size(124, 24)
        Me.tsmiAddList.Text = "List"
        '
        'tsmiAddView
        '
        Me.tsmiAddView.Image = CType(resources.GetObject("tsmiAddView.Image"), System.Drawing.Image)
        Me.tsmiAddView.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiAddView.Name = "tsmiAddView"
        Me.tsmiAddView.Size = New System.Drawing.Size(124, 24)
        Me.tsmiAddView.Text = "View"
        '
        'tsmiAddCatList
        '
        Me.tsmiAddCatList.Image = CType(resources.GetObject("tsmiAddCatList.Image"), System.Drawing.Image)
        Me.tsmiAddCatList.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiAddCatList.Name = "tsmiAddCatList"
        Me.tsmiAddCatList.Size = New System.Drawing.Size(124, 24)
        Me.tsmiAddCatList.Text = "Category"
        '
        'tsbtnAddFolder
        '
        Me.tsbtnAddFolder.Image = CType(resources.GetObject("tsbtnAddFolder.Image"), System.Drawing.Image)
        Me.tsbtnAddFolder.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnAddFolder.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnAddFolder.Name = "tsbtnAddFolder"
        Me.tsbtnAddFolder.Size = New System.Drawing.Size(89, 24)
        Me.tsbtnAddFolder.Text = "New Folder"
        '
        'tsddbtnAddToNavigation
        '
        Me.tsddbtnAddToNavigation.Image = CType(resources.GetObject("tsddbtnAddToNavigation.Image"), System.Drawing.Image)
        Me.tsddbtnAddToNavigation.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsddbtnAddToNavigation.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsddbtnAddToNavigation.Name = "tsddbtnAddToNavigation"
        Me.tsddbtnAddToNavigation.Size = New System.Drawing.Size(135, 24)
        Me.tsddbtnAddToNavigation.Text = "Add to Navigation"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 27)
        '
        'tsbtnListProperties
        '
        Me.tsbtnListProperties.Image = CType(resources.GetObject("tsbtnListProperties.Image"), System.Drawing.Image)
        Me.tsbtnListProperties.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnListProperties.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnListProperties.Name = "tsbtnListProperties"
        Me.tsbtnListProperties.Padding = New System.Windows.Forms.Padding(1)
        Me.tsbtnListProperties.Size = New System.Drawing.Size(84, 24)
        Me.tsbtnListProperties.Text = "Properties"
        '
        'tsbtnDesignViewSettings
        '
        Me.tsbtnDesignViewSettings.Image = CType(resources.GetObject("tsbtnDesignViewSettings.Image"), System.Drawing.Image)
        Me.tsbtnDesignViewSettings.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnDesignViewSettings.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnDesignViewSettings.Name = "tsbtnDesignViewSettings"
        Me.tsbtnDesignViewSettings.Padding = New System.Windows.Forms.Padding(1)
        Me.tsbtnDesignViewSettings.Size = New System.Drawing.Size(73, 24)
        Me.tsbtnDesignViewSettings.Text = "Settings"
        '
        'tsbtnColumnsAndFields
        '
        Me.tsbtnColumnsAndFields.Image = CType(resources.GetObject("tsbtnColumnsAndFields.Image"), System.Drawing.Image)
        Me.tsbtnColumnsAndFields.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnColumnsAndFields.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnColumnsAndFields.Name = "tsbtnColumnsAndFields"
        Me.tsbtnColumnsAndFields.Size = New System.Drawing.Size(135, 24)
        Me.tsbtnColumnsAndFields.Text = "Columns And Fields"
        '
        'tsbtnEditNodeIcon
        '
        Me.tsbtnEditNodeIcon.Image = CType(resources.GetObject("tsbtnEditNodeIcon.Image"), System.Drawing.Image)
        Me.tsbtnEditNodeIcon.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnEditNodeIcon.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnEditNodeIcon.Name = "tsbtnEditNodeIcon"
        Me.tsbtnEditNodeIcon.Size = New System.Drawing.Size(75, 24)
        Me.tsbtnEditNodeIcon.Text = "Edit Icon"
        '
        'tsbtnResetNodeIcon
        '
        Me.tsbtnResetNodeIcon.Image = CType(resources.GetObject("tsbtnResetNodeIcon.Image"), System.Drawing.Image)
        Me.tsbtnResetNodeIcon.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnResetNodeIcon.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnResetNodeIcon.Name = "tsbtnResetNodeIcon"
        Me.tsbtnResetNodeIcon.Size = New System.Drawing.Size(83, 24)
        Me.tsbtnResetNodeIcon.Text = "Reset Icon"
        '
        'tsbtnRename
        '
        Me.tsbtnRename.Image = CType(resources.GetObject("tsbtnRename.Image"), System.Drawing.Image)
        Me.tsbtnRename.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnRename.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnRename.Name = "tsbtnRename"
        Me.tsbtnRename.Size = New System.Drawing.Size(70, 24)
        Me.tsbtnRename.Text = "Rename"
        '
        'tsbtnDelObject
        '
        Me.tsbtnDelObject.Image = CType(resources.GetObject("tsbtnDelObject.Image"), System.Drawing.Image)
        Me.tsbtnDelObject.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnDelObject.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnDelObject.Name = "tsbtnDelObject"
        Me.tsbtnDelObject.Size = New System.Drawing.Size(62, 24)
        Me.tsbtnDelObject.Text = "Delete"
        '
        'tsbtnRemoveItem
        '
        Me.tsbtnRemoveItem.Image = CType(resources.GetObject("tsbtnRemoveItem.Image"), System.Drawing.Image)
        Me.tsbtnRemoveItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnRemoveItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnRemoveItem.Name = "tsbtnRemoveItem"
        Me.tsbtnRemoveItem.Size = New System.Drawing.Size(66, 24)
        Me.tsbtnRemoveItem.Text = "Remove"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 27)
        '
        'tsbtnDown
        '
        Me.tsbtnDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnDown.Image = CType(resources.GetObject("tsbtnDown.Image"), System.Drawing.Image)
        Me.tsbtnDown.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnDown.Name = "tsbtnDown"
        Me.tsbtnDown.Size = New System.Drawing.Size(23, 24)
        Me.tsbtnDown.Text = "v"
        '
        'tsbtnUp
        '
        Me.tsbtnUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnUp.Image = CType(resources.GetObject("tsbtnUp.Image"), System.Drawing.Image)
        Me.tsbtnUp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnUp.Name = "tsbtnUp"
        Me.tsbtnUp.Size = New System.Drawing.Size(23, 24)
        Me.tsbtnUp.Text = "^"
        '
        'tsbtnExpandAll
        '
        Me.tsbtnExpandAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnExpandAll.Image = CType(resources.GetObject("tsbtnExpandAll.Image"), System.Drawing.Image)
        Me.tsbtnExpandAll.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnExpandAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnExpandAll.Name = "tsbtnExpandAll"
        Me.tsbtnExpandAll.Size = New System.Drawing.Size(23, 24)
        Me.tsbtnExpandAll.Text = "Expand All"
        '
        'tsbtnCollapseAll
        '
        Me.tsbtnCollapseAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnCollapseAll.Image = CType(resources.GetObject("tsbtnCollapseAll.Image"), System.Drawing.Image)
        Me.tsbtnCollapseAll.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnCollapseAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnCollapseAll.Name = "tsbtnCollapseAll"
        Me.tsbtnCollapseAll.Size = New System.Drawing.Size(23, 24)
        Me.tsbtnCollapseAll.Text = "Collapse All"
        '
        'tsTools
        '
        Me.tsTools.BackColor = System.Drawing.Color.White
        Me.tsTools.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnImportFromCsv, Me.tsbtnExportToCsv, Me.tsbtnImportFromSqlCe})
        Me.tsTools.Location = New System.Drawing.Point(0, 188)
        Me.tsTools.Name = "tsTools"
        Me.tsTools.Padding = New System.Windows.Forms.Padding(6, 3, 6, 2)
        Me.tsTools.Size = New System.Drawing.Size(1121, 30)
        Me.tsTools.TabIndex = 9
        Me.tsTools.Text = "Help"
        '
        'tsbtnImportFromCsv
        '
        Me.tsbtnImportFromCsv.Image = CType(resources.GetObject("tsbtnImportFromCsv.Image"), System.Drawing.Image)
        Me.tsbtnImportFromCsv.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnImportFromCsv.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnImportFromCsv.Name = "tsbtnImportFromCsv"
        Me.tsbtnImportFromCsv.Size = New System.Drawing.Size(118, 22)
        Me.tsbtnImportFromCsv.Text = "Import from CSV"
        '
        'tsbtnExportToCsv
        '
        Me.tsbtnExportToCsv.Image = CType(resources.GetObject("tsbtnExportToCsv.Image"), System.Drawing.Image)
        Me.tsbtnExportToCsv.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnExportToCsv.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnExportToCsv.Name = "tsbtnExportToCsv"
        Me.tsbtnExportToCsv.Size = New System.Drawing.Size(100, 22)
        Me.tsbtnExportToCsv.Text = "Export to CSV"
        '
        'tsbtnImportFromSqlCe
        '
        Me.tsbtnImportFromSqlCe.Image = CType(resources.GetObject("tsbtnImportFromSqlCe.Image"), System.Drawing.Image)
        Me.tsbtnImportFromSqlCe.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnImportFromSqlCe.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnImportFromSqlCe.Name = "tsbtnImportFromSqlCe"
        Me.tsbtnImportFromSqlCe.Size = New System.Drawing.Size(135, 22)
        Me.tsbtnImportFromSqlCe.Text = "Import from SQL CE"
        '
        'tsHomeFolder
        '
        Me.tsHomeFolder.BackColor = System.Drawing.Color.White
        Me.tsHomeFolder.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHomeFolder.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnExpandAllFolders, Me.tsbtnCollapseAllFolders})
        Me.tsHomeFolder.Location = New System.Drawing.Point(0, 96)
        Me.tsHomeFolder.Name = "tsHomeFolder"
        Me.tsHomeFolder.Padding = New System.Windows.Forms.Padding(6, 3, 6, 2)
        Me.tsHomeFolder.Size = New System.Drawing.Size(1121, 30)
        Me.tsHomeFolder.TabIndex = 10
        Me.tsHomeFolder.Text = "Help"
        '
        'tsbtnExpandAllFolders
        '
        Me.tsbtnExpandAllFolders.Image = CType(resources.GetObject("tsbtnExpandAllFolders.Image"), System.Drawing.Image)
        Me.tsbtnExpandAllFolders.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnExpandAllFolders.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnExpandAllFolders.Name = "tsbtnExpandAllFolders"
        Me.tsbtnExpandAllFolders.Size = New System.Drawing.Size(84, 22)
        Me.tsbtnExpandAllFolders.Text = "Expand All"
        '
        'tsbtnCollapseAllFolders
        '
        Me.tsbtnCollapseAllFolders.Image = CType(resources.GetObject("tsbtnCollapseAllFolders.Image"), System.Drawing.Image)
        Me.tsbtnCollapseAllFolders.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnCollapseAllFolders.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnCollapseAllFolders.Name = "tsbtnCollapseAllFolders"
        Me.tsbtnCollapseAllFolders.Size = New System.Drawing.Size(91, 22)
        Me.tsbtnCollapseAllFolders.Text = "Collapse All"
        '
        'tsHomeView
        '
        Me.tsHomeView.BackColor = System.Drawing.Color.White
        Me.tsHomeView.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHomeView.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnClear2, Me.tsTextBoxFind2, Me.tsbtnViewSettings, Me.tsbtnColumns, Me.tsbtnFields, Me.tsbtnSort, Me.tsbtnFilter, Me.tsbtnSqlFilter, Me.tsbtnTotals, Me.tsbtnGroup, Me.ToolStripSeparator11, Me.tsbtnPanelBottom, Me.tsbtnPanelRight})
        Me.tsHomeView.Location = New System.Drawing.Point(0, 64)
        Me.tsHomeView.Name = "tsHomeView"
        Me.tsHomeView.Padding = New System.Windows.Forms.Padding(6, 3, 6, 2)
        Me.tsHomeView.Size = New System.Drawing.Size(1121, 32)
        Me.tsHomeView.TabIndex = 11
        Me.tsHomeView.Text = "ToolStrip3"
        '
        'tsbtnClear2
        '
        Me.tsbtnClear2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnClear2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnClear2.Image = CType(resources.GetObject("tsbtnClear2.Image"), System.Drawing.Image)
        Me.tsbtnClear2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnClear2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnClear2.Name = "tsbtnClear2"
        Me.tsbtnClear2.Size = New System.Drawing.Size(23, 24)
        Me.tsbtnClear2.Text = "ToolStripButton1"
        '
        'tsTextBoxFind2
        '
        Me.tsTextBoxFind2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsTextBoxFind2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tsTextBoxFind2.Margin = New System.Windows.Forms.Padding(1, 3, 0, 0)
        Me.tsTextBoxFind2.Name = "tsTextBoxFind2"
        Me.tsTextBoxFind2.Size = New System.Drawing.Size(200, 24)
        Me.tsTextBoxFind2.Text = "Click to search the list ..."
        '
        'tsbtnViewSettings
        '
        Me.tsbtnViewSettings.Image = CType(resources.GetObject("tsbtnViewSettings.Image"), System.Drawing.Image)
        Me.tsbtnViewSettings.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnViewSettings.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnViewSettings.Name = "tsbtnViewSettings"
        Me.tsbtnViewSettings.Padding = New System.Windows.Forms.Padding(1)
        Me.tsbtnViewSettings.Size = New System.Drawing.Size(73, 24)
        Me.tsbtnViewSettings.Text = "Settings"
        '
        'tsbtnColumns
        '
        Me.tsbtnColumns.Image = CType(resources.GetObject("tsbtnColumns.Image"), System.Drawing.Image)
        Me.tsbtnColumns.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnColumns.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnColumns.Name = "tsbtnColumns"
        Me.tsbtnColumns.Size = New System.Drawing.Size(98, 24)
        Me.tsbtnColumns.Text = "List Columns"
        '
        'tsbtnFields
        '
        Me.tsbtnFields.Image = CType(resources.GetObject("tsbtnFields.Image"), System.Drawing.Image)
        Me.tsbtnFields.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnFields.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnFields.Name = "tsbtnFields"
        Me.tsbtnFields.Size = New System.Drawing.Size(89, 24)
        Me.tsbtnFields.Text = "Entry Fields"
        '
        'tsbtnSort
        '
        Me.tsbtnSort.Image = CType(resources.GetObject("tsbtnSort.Image"), System.Drawing.Image)
        Me.tsbtnSort.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnSort.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnSort.Name = "tsbtnSort"
        Me.tsbtnSort.Size = New System.Drawing.Size(67, 24)
        Me.tsbtnSort.Text = "Sorting"
        '
        'tsbtnFilter
        '
        Me.tsbtnFilter.Image = CType(resources.GetObject("tsbtnFilter.Image"), System.Drawing.Image)
        Me.tsbtnFilter.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnFilter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnFilter.Name = "tsbtnFilter"
        Me.tsbtnFilter.Size = New System.Drawing.Size(55, 24)
        Me.tsbtnFilter.Text = "Filter"
        '
        'tsbtnSqlFilter
        '
        Me.tsbtnSqlFilter.Image = CType(resources.GetObject("tsbtnSqlFilter.Image"), System.Drawing.Image)
        Me.tsbtnSqlFilter.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnSqlFilter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnSqlFilter.Name = "tsbtnSqlFilter"
        Me.tsbtnSqlFilter.Size = New System.Drawing.Size(111, 24)
        Me.tsbtnSqlFilter.Text = "Advanced Filter"
        '
        'tsbtnTotals
        '
        Me.tsbtnTotals.Image = CType(resources.GetObject("tsbtnTotals.Image"), System.Drawing.Image)
        Me.tsbtnTotals.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnTotals.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnTotals.Name = "tsbtnTotals"
        Me.tsbtnTotals.Size = New System.Drawing.Size(90, 24)
        Me.tsbtnTotals.Text = "Show Totals"
        '
        'tsbtnGroup
        '
        Me.tsbtnGroup.Image = CType(resources.GetObject("tsbtnGroup.Image"), System.Drawing.Image)
        Me.tsbtnGroup.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnGroup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnGroup.Name = "tsbtnGroup"
        Me.tsbtnGroup.Size = New System.Drawing.Size(79, 24)
        Me.tsbtnGroup.Text = "Grouping"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 27)
        '
        'tsbtnPanelBottom
        '
        Me.tsbtnPanelBottom.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnPanelBottom.Image = CType(resources.GetObject("tsbtnPanelBottom.Image"), System.Drawing.Image)
        Me.tsbtnPanelBottom.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnPanelBottom.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnPanelBottom.Name = "tsbtnPanelBottom"
        Me.tsbtnPanelBottom.Size = New System.Drawing.Size(23, 24)
        Me.tsbtnPanelBottom.Text = "Bottom Panel"
        Me.tsbtnPanelBottom.ToolTipText = "Show/Hide Entry Preview at the bottom"
        '
        'tsbtnPanelRight
        '
        Me.tsbtnPanelRight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnPanelRight.Image = CType(resources.GetObject("tsbtnPanelRight.Image"), System.Drawing.Image)
        Me.tsbtnPanelRight.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnPanelRight.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnPanelRight.Name = "tsbtnPanelRight"
        Me.tsbtnPanelRight.Size = New System.Drawing.Size(23, 24)
        Me.tsbtnPanelRight.Text = "Right Panel"
        Me.tsbtnPanelRight.ToolTipText = "Show/Hide Entry Preview to the right"
        '
        'RibbonsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.GhostWhite
        Me.Controls.Add(Me.tsDesignOld)
        Me.Controls.Add(Me.tsHelp)
        Me.Controls.Add(Me.tsTools)
        Me.Controls.Add(Me.tsDesign)
        Me.Controls.Add(Me.tsHomeCategories)
        Me.Controls.Add(Me.tsHomeFolder)
        Me.Controls.Add(Me.tsHomeView)
        Me.Controls.Add(Me.tsHomeList)
        Me.Controls.Add(Me.tsFile)
        Me.Name = "RibbonsControl"
        Me.Size = New System.Drawing.Size(1121, 372)
        Me.tsFile.ResumeLayout(False)
        Me.tsFile.PerformLayout()
        Me.tsHomeList.ResumeLayout(False)
        Me.tsHomeList.PerformLayout()
        Me.tsDesignOld.ResumeLayout(False)
        Me.tsDesignOld.PerformLayout()
        Me.tsHelp.ResumeLayout(False)
        Me.tsHelp.PerformLayout()
        Me.tsHomeCategories.ResumeLayout(False)
        Me.tsHomeCategories.PerformLayout()
        Me.tsDesign.ResumeLayout(False)
        Me.tsDesign.PerformLayout()
        Me.tsTools.ResumeLayout(False)
        Me.tsTools.PerformLayout()
        Me.tsHomeFolder.ResumeLayout(False)
        Me.tsHomeFolder.PerformLayout()
        Me.tsHomeView.ResumeLayout(False)
        Me.tsHomeView.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsFile As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbtnOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsHomeList As System.Windows.Forms.ToolStrip
    Friend WithEvents tsDesignOld As System.Windows.Forms.ToolStrip
    Friend WithEvents tsHelp As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbtnAbout As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnCreate As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbtnAddCard As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsddbtnInsertField As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsmiText As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiInt4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMoney As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbtnDelField As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnListFieldDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnListFieldUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnAddItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnEditItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents NoteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LinkToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsHomeCategories As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbtnAddCatItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnEditCatItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnCatItemDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnCatItemUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnDelCatItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnInsertCatItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnResetCatIcon As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnEditCatIcon As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnEditCatColor As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnCatColor As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnCatIcon As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnCatSingleChoice As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnCatMultipleChoice As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnCatSortAsc As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnCatSortDesc As System.Windows.Forms.ToolStripButton
    Friend WithEvents CategoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsDesign As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbtnAddFolder As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnDelObject As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnRename As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnExpandAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnCollapseAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnEditNodeIcon As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnResetNodeIcon As System.Windows.Forms.ToolStripButton
    Friend WithEvents DateTimeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbtnDelItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CalculationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents CheckBoxToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbtnAddRow As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnClear As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsTextBoxFind As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsTools As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbtnImportFromCsv As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnExportToCsv As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnImportFromSqlCe As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsHomeFolder As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbtnExpandAllFolders As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnCollapseAllFolders As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsHomeView As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbtnClear2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsTextBoxFind2 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsddbtnAddToNavigation As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbtnPrintList As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnPublishListToExcel As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsddbtnNewObject As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsmiAddList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiAddCatList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbtnListProperties As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnColumns As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnFilter As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnSqlFilter As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnSort As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnTotals As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnGroup As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnColumnsAndFields As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnFields As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbtnPanelBottom As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnPanelRight As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmiAddView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbtnRemoveItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnDesignViewSettings As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnViewSettings As System.Windows.Forms.ToolStripButton

End Class
