' A modal picker that lists icons as buttons in ToolStripIcons, either bitmaps from the
' QBase.UserIconResources resource set or rows of IconData.dtUserIcons, and reports the clicked
' one through the public SelIconKey, SelIconImg and SelIconSource fields. On first display the
' Shown handler clicks the Imported tab, and each tab handler resets the action buttons before
' refilling the strip. Import, Remove and Export work on dtUserIcons rows keyed by IconKey and
' call IconData.UpdateUserIcons after Import and Remove. SelIconKey also serves as the working key
' while importing, so the import handler saves and restores the selection around its loop.
Imports System.IO
Imports System.Globalization
Imports System.Resources
Imports System.Drawing.Imaging

Public Class IconPickerDialog

    ''' <summary>
    ''' Tells the caller which list the selection came from; set by the two tab handlers after they
    ''' refill the strip.
    ''' </summary>
    Enum IconSourceEnum
        BuiltIn
        Imported
    End Enum

    ''' <summary>
    ''' Always the Name of the clicked button, which is the resource key or the IconKey
    ''' column value.
    ''' </summary>
    Public SelIconKey As String
    Public SelIconImg As System.Drawing.Image
    Public SelIconSource As IconSourceEnum
    Private bf As BorderlessFormHelper

    Private rm As New System.Resources.ResourceManager("QBase.UserIconResources", Me.GetType().Assembly)
    ''' <summary>
    ''' Loaded once when the form is built; FeedBuiltInIcons enumerates it each time the Built-in
    ''' tab is clicked.
    ''' </summary>
    Private rs As ResourceSet = rm.GetResourceSet(CultureInfo.CurrentUICulture, True, True)


    ''' <summary>
    ''' The helper is created after InitializeComponent because it is handed title-bar items that
    ''' only exist once the designer code has run.
    ''' </summary>
    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        bf = New BorderlessFormHelper(Me, tslblCaptionText, tsbtnMin, tsbtnMax, tsbtnRes, tsbtnX, Nothing)
    End Sub

    ''' <summary>
    ''' Applies the theme colours from settings and hides the Built-in tab, so only imported icons
    ''' can be picked through the UI.
    ''' </summary>
    Private Sub MyBase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Configure colors and accents
        Me.BackColor = My.Settings.ThemeOutlineColor
        With tsTitleBar
            ' Setting BackColorTop and BackColorBottom to the same colour gives the title bar a
            ' flat fill instead of a gradient.
            Dim rndr As New RibbonStripRenderer()
            rndr.BackColor = My.Settings.ThemeWndActiveColor
            rndr.BackColorTop = rndr.BackColor
            rndr.BackColorBottom = rndr.BackColor
            rndr.BtnSelBackColor = Color.LightSteelBlue
            rndr.TabSelForeColor = Color.White
            rndr.TabTransForeColor = Color.White
            .Renderer = rndr
            .BackColor = My.Settings.ThemeWndActiveColor
        End With
        With RibbonMenuStrip1.MyRenderer
            .BackColor = My.Settings.ThemeWndActiveColor
            .TabSelForeColor = Color.White
            .TabTransForeColor = Color.White
            .TabSelBackColor = Color.LightSteelBlue
            .TabCheckedBackColor = Color.White
            .BtnSelBackColor = Color.LightSteelBlue
            .BtnCheckedBackColor = Color.White
        End With
        With RibbonMenuStrip1
            .BackColor = My.Settings.ThemeWndActiveColor
            .BackColorTop = .BackColor
            .BackColorBottom = .BackColor
        End With
        Panel2.BackColor = Color.White
        'Hide built-in resources
        tsbtnBuiltIn.Visible = False
    End Sub

    ''' <summary>
    ''' Clicking the Imported tab here fills the strip and sets the action buttons, so the dialog
    ''' never opens with an empty list.
    ''' </summary>
    Private Sub IconPickerDialog_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        tsbtnImported.PerformClick()
    End Sub

    ''' <summary>
    ''' Keeps a single checked button; the cast relies on both feed methods adding only
    ''' ToolStripButtons. The button's Name, not its possibly shortened Text, becomes the selected
    ''' key, and Export and Remove unlock only when imported icons are shown.
    ''' </summary>
    Private Sub ToolStripIcons_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStripIcons.ItemClicked
        Dim btn As ToolStripButton = e.ClickedItem
        For Each item As ToolStripButton In ToolStripIcons.Items
            item.Checked = False
        Next
        btn.Checked = True
        Me.SelIconKey = btn.Name
        Me.SelIconImg = btn.Image
        Me.btnOK.Enabled = True
        If Me.tsbtnImported.Checked Then
            Me.btnExport.Enabled = True
            Me.btnRemove.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' OK stays disabled until an icon is clicked, so a tab switch never returns a stale selection.
    ''' </summary>
    Private Sub tsbtnBuiltIn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnBuiltIn.Click
        btnOK.Enabled = False
        btnCancel.Enabled = True
        btnImport.Enabled = False
        btnExport.Enabled = False
        btnRemove.Enabled = False
        Me.tsbtnBuiltIn.Checked = True
        Me.tsbtnImported.Checked = False
        Me.FeedBuiltInIcons()
        Me.SelIconSource = IconSourceEnum.BuiltIn
    End Sub

    ''' <summary>
    ''' Only entries whose value is exactly a Bitmap become buttons; other resource types are
    ''' skipped. The full key is kept in Name, while the label is cut to 32 characters.
    ''' </summary>
    Private Sub FeedBuiltInIcons()
        Me.ToolStripIcons.Items.Clear()

        Dim enumerator As IDictionaryEnumerator = rs.GetEnumerator()
        While enumerator.MoveNext()
            Dim entry As DictionaryEntry = CType(enumerator.Current, DictionaryEntry)
            If entry.Value.GetType() Is GetType(Bitmap) Then
                Dim tsb As New ToolStripButton
                tsb.Name = CStr(entry.Key)
                tsb.Text = Microsoft.VisualBasic.Left(tsb.Name, 32)
                tsb.Image = CType(entry.Value, Bitmap)
                tsb.AutoSize = False
                tsb.Width = 150
                tsb.Padding = New Padding(3)
                tsb.ImageAlign = ContentAlignment.MiddleLeft
                tsb.TextAlign = ContentAlignment.MiddleLeft
                tsb.TextImageRelation = TextImageRelation.ImageBeforeText
                Me.ToolStripIcons.Items.Add(tsb)
            End If
        End While
    End Sub

    ''' <summary>
    ''' Mirror of the built-in handler, except Import is enabled because new icons can only be added
    ''' to the user list.
    ''' </summary>
    Private Sub tsbtnImported_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnImported.Click
        btnOK.Enabled = False
        btnCancel.Enabled = True
        btnImport.Enabled = True
        btnExport.Enabled = False
        btnRemove.Enabled = False
        Me.tsbtnBuiltIn.Checked = False
        Me.tsbtnImported.Checked = True
        Me.FeedImportedIcons()
        Me.SelIconSource = IconSourceEnum.Imported
    End Sub

    Private Sub FeedImportedIcons()
        Me.ToolStripIcons.Items.Clear()

        ' The row whose IconKey equals the database GUID is left out of the list, so it cannot be
        ' picked, exported or removed here.
        Dim DbGuid As String = TreeData.GetDbParamAsString(TreeData.DbParamsEnum.DbGuid)

        For Each row As DataRow In IconData.dtUserIcons.Rows
            If row("IconKey").ToString <> DbGuid Then
                Dim tsb As New ToolStripButton
                tsb.Name = CStr(row("IconKey").ToString)
                tsb.Text = tsb.Name
                tsb.Image = StreamConvertHelper.BytesToImage(row("IconContent"))
                tsb.AutoSize = False
                tsb.Width = 150
                tsb.Padding = New Padding(3)
                tsb.ImageAlign = ContentAlignment.MiddleLeft
                tsb.TextAlign = ContentAlignment.MiddleLeft
                tsb.TextImageRelation = TextImageRelation.ImageBeforeText
                Me.ToolStripIcons.Items.Add(tsb)
            End If
        Next
    End Sub

    ''' <summary>
    ''' For each chosen file, the handler reads the bytes, decodes them to test that they are an
    ''' image, and derives the key from the file name without its extension: "Logo.png" has Name
    ''' length 8 and Extension length 4, so Left(Name, 4) gives "Logo".
    ''' </summary>
    Private Sub btnImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImport.Click

        'Icon file select dialog
        Dim OpenFileDialog As New OpenFileDialog
        With OpenFileDialog
            .Multiselect = True
            .InitialDirectory = My.Computer.FileSystem.CurrentDirectory
            .Filter = "JPG Image Files (*.jpg)|*.jpg|PNG Image Files (*.png)|*.png|All Files (*.*)|*.*"
            .CheckPathExists = True
            .CheckFileExists = True
            .DefaultExt = "jpg"
            .ValidateNames = True
            .Title = "Open Image File"
        End With

        If OpenFileDialog.ShowDialog(My.Forms.MainWindow) = DialogResult.OK Then
            ' SelIconKey and SelIconImg are overwritten per file below, so the user's current
            ' selection is saved here and put back after the loop.
            Dim prevKey As String = SelIconKey
            Dim prevImg As System.Drawing.Image = SelIconImg

            For Each strFullname As String In OpenFileDialog.FileNames

                Dim bytCont() As Byte = StreamConvertHelper.FileToBytes(strFullname)
                ' A null result from FileToBytes means the file could not be read; the message is
                ' shown and the file is skipped without touching the table.
                If bytCont Is Nothing Then
                    MsgBox(String.Format("The file '{0}' will be skipped because it is corrupt or is not in an acceptable image format.", strFullname), MsgBoxStyle.OkCancel, "QBase")
                    Continue For
                End If

                Try
                    Me.SelIconImg = StreamConvertHelper.BytesToImage(bytCont)
                    Dim _imgFile As New FileInfo(strFullname)
                    SelIconKey = Microsoft.VisualBasic.Left(_imgFile.Name, Len(_imgFile.Name) - Len(_imgFile.Extension))
                    Select Case _imgFile.Extension.ToLower
                        Case ".jpg", ".jpeg"
                            Dim imgFrmt As ImageFormat = ImageFormat.Jpeg
                        Case ".png"
                            Dim imgFrmt As ImageFormat = ImageFormat.Png
                    End Select
                Catch ex As Exception
                    MsgBox(String.Format("The file '{0}' will be skipped because it is corrupt or is not in an acceptable image format.", strFullname), MsgBoxStyle.OkCancel, "QBase")
                    Continue For
                End Try

                Dim row As DataRow
                Dim tsb As ToolStripButton
                ' Contains and Find search by the table's primary key, so this assumes IconKey is
                ' that key. Answering No leaves both the row and the button unchanged.
                If IconData.dtUserIcons.Rows.Contains(SelIconKey) Then
                    If MsgBox("The image already exists. Replace?", MsgBoxStyle.YesNo, "QBase") = MsgBoxResult.Yes Then
                        ' Items(key) looks the button up by Name, which was set to the IconKey
                        ' when the strip was filled.
                        tsb = ToolStripIcons.Items(SelIconKey)
                        tsb.Image = SelIconImg
                        row = IconData.dtUserIcons.Rows.Find(SelIconKey)
                        row("IconContent") = bytCont
                    End If
                Else
                    ' New keys get both a button and an Added row; the row is persisted by
                    ' UpdateUserIcons after all files are processed.
                    tsb = New ToolStripButton
                    tsb.Name = SelIconKey
                    tsb.Text = tsb.Name
                    tsb.Image = SelIconImg
                    tsb.AutoSize = False
                    tsb.Width = 150
                    tsb.Padding = New Padding(2)
                    tsb.ImageAlign = ContentAlignment.MiddleLeft
                    tsb.TextAlign = ContentAlignment.MiddleLeft
                    tsb.TextImageRelation = TextImageRelation.ImageBeforeText
                    tsb.Select()
                    ToolStripIcons.Items.Add(tsb)
                    row = IconData.dtUserIcons.NewRow
                    row("IconKey") = SelIconKey
                    row("IconContent") = bytCont
                    IconData.dtUserIcons.Rows.Add(row)
                End If
            Next
            SelIconKey = prevKey
            SelIconImg = prevImg
            ' If the previously selected icon was replaced during this import, its new image is
            ' taken from the button so SelIconImg matches what is shown.
            If ToolStripIcons.Items.ContainsKey(prevKey) Then SelIconImg = ToolStripIcons.Items(prevKey).Image
            OpenFileDialog = Nothing
            'Save changes to the user icons
            IconData.UpdateUserIcons()

        End If

    End Sub

    ''' <summary>
    ''' Acts only when the selected key has a button, which means a matching row exists. The
    ''' selection is cleared and OK, Export and Remove are disabled, so nothing points at the
    ''' deleted row.
    ''' </summary>
    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        If ToolStripIcons.Items.ContainsKey(SelIconKey) Then
            Dim delRow As DataRow = IconData.dtUserIcons.Rows.Find(SelIconKey)
            delRow.Delete()
            ToolStripIcons.Items.RemoveByKey(SelIconKey)
            SelIconKey = Nothing
            SelIconImg = Nothing
            btnOK.Enabled = False
            btnExport.Enabled = False
            btnRemove.Enabled = False
            'Save changes to the user icons
            IconData.UpdateUserIcons()
        End If
    End Sub

    Private Sub btnExport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExport.Click
        ' In VB, Nothing compares equal to an empty string, so this also exits after Remove has
        ' cleared the key.
        If SelIconKey = String.Empty Then Exit Sub
        Dim SaveFileDialog As New SaveFileDialog
        With SaveFileDialog
            .InitialDirectory = My.Computer.FileSystem.CurrentDirectory
            .Filter = "JPG Image Files (*.jpg)|*.jpg|PNG Image Files (*.png)|*.png|All Files (*.*)|*.*"
            .CheckPathExists = True
            .OverwritePrompt = True
            .FileName = "New Database"
            .DefaultExt = "jpg"
            .AddExtension = True
            .ValidateNames = True
            .Title = "Create New Database File"
        End With

        ' The stored IconContent bytes are written to the chosen path exactly as they are. Any
        ' failure, including a key with no row, shows a message and returns.
        If SaveFileDialog.ShowDialog(My.Forms.MainWindow) = DialogResult.OK Then

            Dim _imgFile As New FileInfo(SaveFileDialog.FileName)
            Select Case _imgFile.Extension.ToLower
                Case ".jpg", ".jpeg"
                    Dim imgFrmt As ImageFormat = ImageFormat.Jpeg
                Case ".png"
                    Dim imgFrmt As ImageFormat = ImageFormat.Png
            End Select
            Try
                StreamConvertHelper.BytesToFile(IconData.dtUserIcons.Rows.Find(SelIconKey).Item("IconContent"), SaveFileDialog.FileName)
            Catch ex As Exception
                MsgBox("Could not save the image.")
                Exit Sub
            End Try
        End If
        SaveFileDialog = Nothing
    End Sub

    ''' <summary>
    ''' Stretches the caption label over whatever width the other items leave free, ignoring the
    ''' caption itself and tsbtnMax. For example, a 400-pixel bar with 2-pixel padding on each side
    ''' and 90 pixels of other items gives 400 - 2 - 2 - 90 - 6 = 300.
    ''' </summary>
    Private Sub tsTitleBar_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsTitleBar.SizeChanged
        Dim controlWZ As Integer
        For Each itm As ToolStripItem In tsTitleBar.Items
            If itm IsNot tslblCaptionText AndAlso itm IsNot tsbtnMax Then
                controlWZ += itm.Margin.Left + itm.Margin.Right + itm.Width
            End If
        Next
        tslblCaptionText.Width = tsTitleBar.Width - tsTitleBar.Padding.Left - tsTitleBar.Padding.Right - controlWZ - 6
        ' Row 0 of the layout follows the title bar's height so the content below is not
        ' overlapped or left with a gap.
        Me.TableLayoutPanel1.RowStyles(0).Height = tsTitleBar.Height
    End Sub

    Private Sub RibbonMenuStrip1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RibbonMenuStrip1.SizeChanged
        ' Row 1 follows the ribbon's height for the same reason.
        Me.TableLayoutPanel1.RowStyles(1).Height = RibbonMenuStrip1.Height
    End Sub

End Class
