''' <summary>
''' The attachment jobs of DocListViewControl as 005's AttachmentsFieldControl joins it: a table
''' with its column names set, its rows shown as tiles, and the toolbar's add, download, delete and
''' zoom. Mono's dialogs are forms of its own, which the tests answer as a person would.
''' </summary>
Public Class DocListViewControlTests
    Implements IDisposable

    ''' <summary>
    ''' A shown host form gives the control its handles and a size to lay out tiles in.
    ''' </summary>
    Private ReadOnly host As New Form With {.Size = New Size(500, 400)}
    ''' <summary>
    ''' Docked, the control and its tile panel take the host's size, which the zoom test measures.
    ''' </summary>
    Private ReadOnly list As New DocListViewControl With {.Dock = DockStyle.Fill}
    Private ReadOnly table As New DataTable
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "doclist-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread's message loop, which a modal dialog keeps
    ''' running. It can therefore answer a dialog while the button click that opened it is still
    ''' blocked.
    ''' </summary>
    Private WithEvents dialogWatch As New Timer With {.Interval = 100}
    ''' <summary>
    ''' This holds the reply for the next dialog only; each tick takes it and clears it.
    ''' </summary>
    Private answer As Action(Of Form)

    Public Sub New()
        Directory.CreateDirectory(folder)
        ' These are the five columns the control is pointed at below; each DataPropertyName must
        ' match one of these names.
        table.Columns.Add("Thumb", GetType(Byte()))
        table.Columns.Add("Content", GetType(Byte()))
        table.Columns.Add("FileName", GetType(String))
        table.Columns.Add("Ext", GetType(String))
        table.Columns.Add("Size", GetType(Long))
        With list
            .DataSource = table
            .ThumbIndexDataPropertyName = "Thumb"
            .ByteDataPropertyName = "Content"
            .FileNameDataPropertyName = "FileName"
            .ExtensionDataPropertyName = "Ext"
            .SizeDataPropertyName = "Size"
        End With
        host.Controls.Add(list)
        ' The host is shown before the timer starts, so it exists when the first tick looks for
        ' forms other than it.
        host.Show()
        dialogWatch.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The timer is disposed first, so no tick runs against a disposed host.
        dialogWatch.Dispose()
        host.Dispose()
        Directory.Delete(folder, True)
    End Sub

    ' Answers the dialog that a toolbar button opens; a dialog nobody expects is closed, so no test
    ' waits on it.
    Private Sub dialogWatch_Tick(sender As Object, e As EventArgs) Handles dialogWatch.Tick
        ' Any open form other than the host is taken to be the dialog.
        Dim dlg As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot host)
        If dlg Is Nothing Then Exit Sub
        Dim reply As Action(Of Form) = answer
        ' The reply is cleared before it runs, so a second dialog that appears later is closed
        ' instead of getting the same reply.
        answer = Nothing
        If reply Is Nothing Then dlg.Close() Else reply(dlg)
    End Sub

    ' A click on a toolbar button reaches the control as the toolbar's ItemClicked (Mono's
    ' PerformClick does not raise it).
    Private Sub ClickButton(name As String, Optional reply As Action(Of Form) = Nothing)
        ' The reply is set before the click, since the dialog opens inside the Invoke below and is
        ' answered while that call waits.
        answer = reply
        ' Find searches nested controls; indexing the first result throws if the strip's name
        ' changes.
        Dim strip As ToolStrip = list.Controls.Find("ToolStripMenu", True)(0)
        GetType(ToolStrip).GetMethod("OnItemClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(strip, {New ToolStripItemClickedEventArgs(strip.Items(name))})
    End Sub

    Private Shared Sub PressButton(dlg As Form, text As String)
        ' Buttons are matched by their shown text, and First throws if the dialog has no button
        ' with that text.
        dlg.Controls.OfType(Of Button)().First(Function(b) b.Text = text).PerformClick()
    End Sub

    Private Function Tiles() As ItemControl()
        ' The tiles come in panel order, which follows the table's visible rows.
        Return list.Controls.Find("myFlowLayoutPanel", True)(0).Controls.Cast(Of ItemControl)().ToArray()
    End Function

    ' Raises the tile's own click or double-click, as the mouse does.
    Private Shared Sub MouseOn(tile As ItemControl, handler As String)
        ' OnClick and OnDoubleClick are protected members of Control, so they are reached by name
        ' through reflection.
        GetType(Control).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(tile, {EventArgs.Empty})
    End Sub

    Private Function NewPng(name As String) As String
        Dim file As String = Path.Combine(folder, name)
        ' The picture is 40 by 30, not square, yet the thumbnail asserted in the add test is 200
        ' by 200.
        Using bmp As New Bitmap(40, 30)
            bmp.SetPixel(1, 1, Color.Red)
            bmp.Save(file, Imaging.ImageFormat.Png)
        End Using
        Return file
    End Function

    ' Rows as an entry's stored attachments: saved, with no thumbnail yet.
    Private Sub LoadStored(ParamArray names As String())
        For Each name As String In names
            ' The third content byte is the name's length, so "a.bin" and "bb.bin" store different
            ' bytes. Size 4 matches the four bytes, and Thumb stays DBNull.
            table.Rows.Add(Nothing, New Byte() {1, 2, CByte(name.Length), 250}, name, Path.GetExtension(name), 4)
        Next
        ' AcceptChanges marks the rows Unchanged and drops any row marked Deleted, so later
        ' RowState and DataModified checks measure only what the control does next.
        table.AcceptChanges()
        list.LoadItems(True)
    End Sub

    <Fact>
    Public Sub AddStoresTheChosenFileAsARowAndATile()
        Dim source As String = NewPng("photo.png")
        ClickButton("tsbtnAdd", Sub(dlg)
                                    ' Mono's open dialog takes the typed path in its editable
                                    ' combo box.
                                    dlg.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = source
                                    PressButton(dlg, "Open")
                                End Sub)

        Dim row As DataRow = Assert.Single(table.Rows.Cast(Of DataRow)())
        Assert.Equal(File.ReadAllBytes(source), CType(row("Content"), Byte()))
        ' The values are compared as strings, so the stored Long size and the file length match
        ' whatever their boxed types.
        Assert.Equal({"photo.png", ".png", "" & New FileInfo(source).Length}, {row("FileName"), row("Ext"), "" & row("Size")})
        ' A picture gets a thumbnail of the target size.
        Assert.Equal(New Size(200, 200), StreamConvertHelper.BytesToImage(row("Thumb")).Size)
        Assert.Equal("photo.png", Assert.Single(Tiles()).Caption)
        Assert.True(list.DataModified)
    End Sub

    <Fact>
    Public Sub LoadShowsStoredFilesAndRenewsThumbnailsOfAnotherSize()
        ' This row carries a 10 by 10 thumbnail, which loading replaces with one of the target
        ' size.
        table.Rows.Add(StreamConvertHelper.ImageToBytes(New Bitmap(10, 10), Imaging.ImageFormat.Png), File.ReadAllBytes(NewPng("p.png")), "p.png", ".png")
        ' A row with no content gets no tile, and neither does the row deleted below.
        table.Rows.Add(Nothing, DBNull.Value, "empty.txt", ".txt")
        table.Rows.Add(Nothing, New Byte() {1}, "gone.txt", ".txt")
        table.Rows.Add(Nothing, New Byte() {65}, "note.txt", ".txt")
        ' AcceptChanges comes first, so Delete marks row 2 Deleted instead of removing it, and
        ' Rows(3) still names note.txt.
        table.AcceptChanges()
        table.Rows(2).Delete()
        list.LoadItems(True)

        Assert.Equal({"p.png", "note.txt"}, Tiles().Select(Function(t) t.Caption))
        Assert.Equal(New Size(200, 200), StreamConvertHelper.BytesToImage(table.Rows(0)("Thumb")).Size)
        ' Other files get the icon of their type from the part's resources.
        Assert.NotNull(StreamConvertHelper.BytesToImage(table.Rows(3)("Thumb")))
        ' Writing the new thumbnails into the rows counts as a change.
        Assert.True(list.DataModified)
    End Sub

    <Fact>
    Public Sub ClickingATileChecksItAloneAndTellsTheHost()
        LoadStored("a.bin", "b.bin")
        Dim heard As New List(Of String)
        AddHandler list.DocItemClicked, Sub(ByRef s As Object, ByRef e As EventArgs) heard.Add("click " & CType(e, DocListViewControl.ClickedItemEventArgs).ClickedItem.Name)
        AddHandler list.DocItemDoubleClicked, Sub(ByRef s As Object, ByRef e As EventArgs) heard.Add("double " & CType(e, DocListViewControl.ClickedItemEventArgs).ClickedItem.Name)

        MouseOn(Tiles()(0), "OnClick")
        MouseOn(Tiles()(1), "OnClick")
        MouseOn(Tiles()(1), "OnDoubleClick")

        Assert.Equal({"click a.bin", "click b.bin", "double b.bin"}, heard)
        ' Clicking the second tile unchecks the first.
        Assert.Equal({False, True}, Tiles().Select(Function(t) t.Checked))
        ' The checked tile is drawn as selected.
        Using bmp As New Bitmap(Tiles()(1).Width, Tiles()(1).Height)
            Tiles()(1).DrawToBitmap(bmp, New Rectangle(Point.Empty, bmp.Size))
            ' Pixel (1,1) of the checked tile takes the system highlight colour.
            Assert.Equal(SystemColors.Highlight.ToArgb(), bmp.GetPixel(1, 1).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub DownloadWritesTheCheckedFileToTheChosenFolder()
        ' Names of different length give different contents, so the written file can be told
        ' apart.
        LoadStored("a.bin", "bb.bin")
        MouseOn(Tiles()(1), "OnClick")
        Dim target As String = Directory.CreateDirectory(Path.Combine(folder, "out")).FullName
        ClickButton("tsbtnDownload", Sub(dlg)
                                         ' Mono's dialog form keeps its FolderBrowserDialog in the field owner.
                                         Dim owner As FieldInfo = dlg.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance)
                                         CType(owner.GetValue(dlg), FolderBrowserDialog).SelectedPath = target
                                         PressButton(dlg, "OK")
                                     End Sub)

        Dim written As String = Assert.Single(Directory.GetFiles(target))
        Assert.Equal("bb.bin", Path.GetFileName(written))
        Assert.Equal(CType(table.Rows(1)("Content"), Byte()), File.ReadAllBytes(written))
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheCheckedFileOnceConfirmed()
        LoadStored("a.bin", "b.bin")
        ' The flag is cleared so the assert below reflects the delete alone.
        list.DataModified = False
        MouseOn(Tiles()(1), "OnClick")
        ClickButton("tsbtnX", Sub(dlg) PressButton(dlg, "Yes"))

        Assert.Equal(DataRowState.Deleted, table.Rows(1).RowState)
        Assert.NotEqual(DataRowState.Deleted, table.Rows(0).RowState)
        Assert.Equal("a.bin", Assert.Single(Tiles()).Name)
        Assert.True(list.DataModified)

        ' A second file of the same name: its own tile deletes its own row.
        LoadStored("a.bin")
        MouseOn(Tiles()(1), "OnClick")
        ClickButton("tsbtnX", Sub(dlg) PressButton(dlg, "Yes"))
        ' Only the second of the two rows is Deleted, so the tile, not the file name, picks the
        ' row.
        Assert.Equal({False, True}, table.Rows.Cast(Of DataRow)().Select(Function(r) r.RowState = DataRowState.Deleted))
    End Sub

    <Fact>
    Public Sub ZoomSizesEveryTileWithinThePanel()
        LoadStored("a.bin", "b.bin")
        Dim panelWidth As Integer = list.Controls.Find("myFlowLayoutPanel", True)(0).Width

        ClickButton("tsbtnZoom2")
        Assert.All(Tiles(), Sub(t) Assert.Equal(New Size(100, 100), t.Size))
        ClickButton("tsbtnZoom5")
        ' At the largest zoom each tile is square, with a side equal to the panel width less 24.
        Assert.All(Tiles(), Sub(t) Assert.Equal(New Size(panelWidth - 24, panelWidth - 24), t.Size))
    End Sub

End Class
