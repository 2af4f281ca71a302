' Shows the rows of a DataTable as a panel of tiles, one per stored file, and lets the user zoom,
' select, add, delete and save those files. The host sets DataSource and the column-name fields,
' then calls LoadItems, which builds or reuses a PNG thumbnail for each row and adds an
' ItemControl whose Tag holds that row. Adding, deleting and rebuilding thumbnails write straight
' into the DataTable and set DataModified so the host knows the table changed. Tiles report clicks
' back through InformDocItemClicked, which updates the checked state and re-raises them as
' DocItemClicked. A short timer started from ProcessCmdKey lets clicks add to the selection
' instead of replacing it.
Imports System.IO

Public Class DocListViewControl
    ''' <summary>
    ''' Set to True whenever this control changes DataSource: a new row, a deleted row or a
    ''' rewritten thumbnail. Nothing here resets it, so the host must clear it.
    ''' </summary>
    Public DataModified As Boolean
    Public DataSource As DataTable
    ''' <summary>
    ''' Column names in DataSource. The thumbnail, byte, file name and extension columns are read by
    ''' LoadItems and must exist. Size, Created and Modified are only written by AddItems, and only
    ''' when their name is not empty.
    ''' </summary>
    Public ThumbIndexDataPropertyName As String
    Public ByteDataPropertyName As String
    Public FileNameDataPropertyName As String
    Public ExtensionDataPropertyName As String
    Public SizeDataPropertyName As String
    Public CreatedDataPropertyName As String
    Public ModifiedDataPropertyName As String

    ''' <summary>
    ''' Size every stored thumbnail must have; LoadItems rebuilds any stored thumbnail of another
    ''' size.
    ''' </summary>
    Public TargetThumbnailWidth As Integer = 200
    Public TargetThumbnailHeight As Integer = 200
    ''' <summary>
    ''' Current tile size, rewritten by Zoom; LoadItems and AddItems give new tiles this size.
    ''' </summary>
    Public TileWidth As Integer = 200
    Public TileHeight As Integer = 200

    Public Property FieldText() As String
        Get
            Return tslblFieldName.Text
        End Get
        Set(value As String)
            If value <> tslblFieldName.Text Then
                tslblFieldName.Text = value
            End If
        End Set
    End Property

    Public Event DocItemClicked(ByRef sender As Object, ByRef e As System.EventArgs)
    Public Event DocItemDoubleClicked(ByRef sender As Object, ByRef e As System.EventArgs)
    ''' <summary>
    ''' True for a short time after the multi-select key message in ProcessCmdKey. While it is set,
    ''' a click adds to the checked tiles instead of replacing them.
    ''' </summary>
    Private CtrlDownYN As Boolean

    ''' <summary>
    ''' Ends the window during which CtrlDownYN stays True.
    ''' </summary>
    Private WithEvents tmr As New Timer

    ''' <summary>
    ''' Base edge for the zoom buttons, taken from TileWidth once at load. Each zoom factor is
    ''' applied to this fixed base, so repeated zooms do not compound.
    ''' </summary>
    Private NeutralSize As Integer

    Private Sub DocListViewControl_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The multi-select window lasts 500 ms after the last matching key message.
        tmr.Interval = 500
        NeutralSize = TileWidth
    End Sub

    ''' <summary>
    ''' Removes and disposes every tile; the rows in DataSource are left untouched.
    ''' </summary>
    Public Sub ClearItems()
        Dim myControlsCount As Integer = myFlowLayoutPanel.Controls.Count
        If myControlsCount > 0 Then
            ' Walks backwards because each Remove shifts the later controls down one index.
            For myLoopCounter As Integer = myControlsCount - 1 To 0 Step -1
                Dim thisItem As ItemControl = myFlowLayoutPanel.Controls(myLoopCounter)
                myFlowLayoutPanel.Controls.Remove(thisItem)
                thisItem.Dispose()
                thisItem = Nothing
            Next
        End If
    End Sub

    ''' <summary>
    ''' DataSource and the column-name fields must be set first. Tile size is reset to the smallest
    ''' zoom, then each usable row gets one tile.
    ''' </summary>
    Public Sub LoadItems(ByVal clearBeforeFill As Boolean)
        If clearBeforeFill Then ClearItems()

        ' With the default base of 200 on a left-to-right panel, factor 0.1 gives 20, which the
        ' minimums in Zoom raise to a 96 by 48 tile.
        Zoom(0.1, NeutralSize, True)

        For Each row As DataRow In DataSource.Rows
            ' Deleted rows cannot be read through Item and get no tile.
            If row.RowState = DataRowState.Deleted Then
                GoTo skip
            End If

            Dim fileName As String = ""
            If Not IsDBNull(row.Item(FileNameDataPropertyName)) Then fileName = row.Item(FileNameDataPropertyName).ToString()

            Dim thumbIndexImage As Image

            Dim extension As String = "?"
            ' Lowercased, with spaces and dots trimmed, so " .PDF" becomes "pdf"; a null extension
            ' stays "?" and gets the default icon.
            If Not IsDBNull(row.Item(ExtensionDataPropertyName)) Then extension = row.Item(ExtensionDataPropertyName).ToString.ToLower.Trim(" "c, "."c)

            Dim sourceData() As Byte = Nothing

            ' Rows without file bytes get no tile.
            If IsDBNull(row.Item(ByteDataPropertyName)) Then
                GoTo skip
            Else
                ' A missing thumbnail is built and stored back as PNG bytes so later loads can
                ' reuse it.
                If IsDBNull(row.Item(ThumbIndexDataPropertyName)) Then
                    thumbIndexImage = GetThumbIndexImage(extension, row.Item(ByteDataPropertyName))
                    row.Item(ThumbIndexDataPropertyName) = StreamConvertHelper.ImageToBytes(thumbIndexImage, System.Drawing.Imaging.ImageFormat.Png)
                    DataModified = True
                Else
                    thumbIndexImage = StreamConvertHelper.BytesToImage(row.Item(ThumbIndexDataPropertyName))
                    ' A stored thumbnail of the wrong size is rebuilt from the file bytes, for
                    ' example one stored at 100 by 100 when the target is 200 by 200.
                    If thumbIndexImage.Width <> TargetThumbnailWidth OrElse thumbIndexImage.Height <> TargetThumbnailHeight Then
                        thumbIndexImage.Dispose()
                        thumbIndexImage = GetThumbIndexImage(extension, row.Item(ByteDataPropertyName))
                        row.Item(ThumbIndexDataPropertyName) = StreamConvertHelper.ImageToBytes(thumbIndexImage, System.Drawing.Imaging.ImageFormat.Png)
                        DataModified = True
                    End If
                End If
            End If

            Dim item As New ItemControl(Me)
            With item
                .Width = TileWidth
                .Height = TileHeight
                .Image = thumbIndexImage
                .Caption = fileName
                ' The tile keeps its own row, so tiles of files with the same name stay apart.
                .Name = fileName
                .Tag = row
            End With
            myFlowLayoutPanel.Controls.Add(item)
skip:
            sourceData = Nothing
        Next

    End Sub

    ''' <summary>
    ''' Image extensions are decoded and scaled with GetThumbnailImage to exactly the target size,
    ''' so the aspect ratio is not kept: a 400 by 200 photo becomes 200 by 200. Every other
    ''' extension gets a resource icon.
    ''' </summary>
    Private Function GetThumbIndexImage(ext As String, sourceData As Byte()) As Image

        Select Case ext.ToLower.Trim(" "c, "."c)
            Case "jpg", "jpeg", "png", "bmp"
                Dim imgSource As Image = StreamConvertHelper.BytesToImage(sourceData)
                GetThumbIndexImage = imgSource.GetThumbnailImage(TargetThumbnailWidth, TargetThumbnailHeight, Nothing, Nothing)
                ' The source is disposed here; the returned thumbnail is a separate image.
                If imgSource IsNot Nothing Then imgSource.Dispose()
                imgSource = Nothing
                Exit Function

            Case Else 'case "all remaining"

        End Select

        GetThumbIndexImage = GetFileExtIcon(ext)

    End Function

    ''' <summary>
    ''' Chooses a resource icon by extension; any extension not listed gets the note icon.
    ''' </summary>
    Private Function GetFileExtIcon(ext As String) As Image

        Select Case ext.ToLower.Trim(" "c, "."c)
            Case "txt", "csv"
                Return My.Resources.file_ext_note
            Case "rtf", "doc", "docx"
                Return My.Resources.file_ext_word
            Case "xls", "xlsx"
                Return My.Resources.file_ext_excel
            Case "pdf"
                Return My.Resources.file_ext_pdf
            Case "jpg", "jpeg", "png", "bmp"
                Return My.Resources.file_ext_image
            Case Else 'case "all remaining"
                Return My.Resources.file_ext_note
        End Select

    End Function

    Private Sub ToolStripMenu_SizeChanged(sender As Object, e As EventArgs) Handles ToolStripMenu.SizeChanged
        ' Keeps the first pane exactly as tall as the toolbar.
        SplitContainer1.SplitterDistance = ToolStripMenu.Height
    End Sub

    Private Sub DocListViewControl_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        SplitContainer1.SplitterDistance = ToolStripMenu.Height
    End Sub

    Private Sub ToolStripMenu_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ToolStripMenu.ItemClicked
        ' Buttons are matched by Name. With the default base of 200, the five zoom factors give
        ' edges of 20, 100, 200, 400 and 2000 before Zoom clamps them.
        Select Case e.ClickedItem.Name
            Case tsbtnZoom1.Name
                Zoom(0.1, NeutralSize, True)
            Case tsbtnZoom2.Name
                Zoom(0.5, NeutralSize, True)
            Case tsbtnZoom3.Name
                Zoom(1, NeutralSize, True)
            Case tsbtnZoom4.Name
                Zoom(2, NeutralSize, True)
            Case tsbtnZoom5.Name
                Zoom(10, NeutralSize, True)
            Case tsbtnDownload.Name
                DownloadItems()
            Case tsbtnX.Name
                DeleteItems()
            Case tsbtnAdd.Name
                AddItems()
        End Select
    End Sub

    ''' <summary>
    ''' The edge is the factor times the base. It is capped at the panel's extent minus 24 in the
    ''' flow direction, copied to the other side when square is set, and only then raised to the 96
    ''' by 48 minimums. For example, factor 2 on a 300-wide left-to-right panel gives 400, capped to
    ''' 276, so the tile is 276 by 276. Other flow directions get no cap and no minimums. Every
    ''' existing tile is resized to the result.
    ''' </summary>
    Sub Zoom(ByVal zoomFactor As Double, ByVal neutralSize As Integer, ByVal square As Boolean)
        TileWidth = CInt(zoomFactor * neutralSize)
        TileHeight = CInt(zoomFactor * neutralSize)
        If myFlowLayoutPanel.FlowDirection = System.Windows.Forms.FlowDirection.LeftToRight Then
            If TileWidth > myFlowLayoutPanel.Width - 24 Then TileWidth = myFlowLayoutPanel.Width - 24
            If square Then
                TileHeight = TileWidth
            End If
            If TileWidth < 96 Then TileWidth = 96
            If TileHeight < 48 Then TileHeight = 48
        ElseIf myFlowLayoutPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown Then
            If TileHeight > myFlowLayoutPanel.Height - 24 Then TileHeight = myFlowLayoutPanel.Height - 24
            If square Then
                TileWidth = TileHeight
            End If
            If TileWidth < 96 Then TileWidth = 96
            If TileHeight < 48 Then TileHeight = 48
        End If
        For Each ctrl As Control In myFlowLayoutPanel.Controls
            ' Every control in the panel must be an ItemControl; this conversion fails for
            ' anything else.
            Dim thisItem As ItemControl = ctrl
            thisItem.Width = TileWidth
            thisItem.Height = TileHeight
        Next
    End Sub

    ''' <summary>
    ''' Writes the bytes of each checked tile into the chosen folder, using the tile's Name as the
    ''' file name, then opens that folder through the shell.
    ''' </summary>
    Private Sub DownloadItems()

        Using folderBrowser As New System.Windows.Forms.FolderBrowserDialog
            folderBrowser.RootFolder = System.Environment.SpecialFolder.MyComputer
            folderBrowser.ShowNewFolderButton = True
            folderBrowser.Description = "Choose a target folder for the files being downloaded."

            If folderBrowser.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                For Each item As Control In myFlowLayoutPanel.Controls
                    Dim thisItem As ItemControl = item
                    If thisItem.Checked Then
                        Dim row As DataRow = thisItem.Tag
                        Dim targetPath As String = folderBrowser.SelectedPath & "\" & thisItem.Name
                        StreamConvertHelper.BytesToFile(row.Item(ByteDataPropertyName), targetPath)
                    End If
                Next

                ' Any failure to open the folder is ignored; the files are already written.
                Try
                    Process.Start(folderBrowser.SelectedPath)
                Catch ex As Exception

                End Try

            End If
        End Using

    End Sub

    ''' <summary>
    ''' Returns the first non-deleted row whose file name equals itemName, or Nothing when no row
    ''' matches.
    ''' </summary>
    Private Function GetItemDataRow(itemName As String) As DataRow
        For Each row As DataRow In DataSource.Rows
            If row.RowState = DataRowState.Deleted Then
                GoTo skip
            End If

            If IsDBNull(row.Item(FileNameDataPropertyName)) Then
                GoTo skip
            End If

            If row.Item(FileNameDataPropertyName).ToString = itemName Then
                Return row
            End If

skip:
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' After confirmation, removes each checked tile and deletes its row, walking backwards so
    ''' removals do not shift the indexes still to be visited.
    ''' </summary>
    Private Sub DeleteItems()
        Dim response As MsgBoxResult = MsgBox("Are you sure you want to delete the file(s)?", MsgBoxStyle.YesNo, My.Application.Info.Title)
        If response = vbYes Then
            Dim myControlsCount As Integer = myFlowLayoutPanel.Controls.Count
            If myControlsCount > 0 Then
                For myLoopCounter As Integer = myControlsCount - 1 To 0 Step -1
                    Dim thisItem As ItemControl = myFlowLayoutPanel.Controls(myLoopCounter)
                    If thisItem.Checked Then
                        Dim row As DataRow = thisItem.Tag
                        If row IsNot Nothing Then
                            DataModified = True
                            ' Delete marks the row Deleted, or drops it outright if it was only
                            ' Added, which is why LoadItems and GetItemDataRow skip that state.
                            row.Delete()
                        End If
                        myFlowLayoutPanel.Controls.Remove(thisItem)
                        thisItem.Dispose()
                        thisItem = Nothing
                    End If
                Next
            End If
        End If

    End Sub
    ''' <summary>
    ''' Each chosen file becomes a new row holding its bytes, a PNG thumbnail and its name, plus a
    ''' tile that is sized to the current zoom and appended at the end.
    ''' </summary>
    Private Sub AddItems()
        Using dlg As New System.Windows.Forms.OpenFileDialog
            With dlg
                .AddExtension = True
                .CheckFileExists = True
                .Filter = "All Files (*.*)|*.*"
                .InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyComputer)
                .Multiselect = True
                .Title = "Select Attachments to store in the database."

                If dlg.ShowDialog = DialogResult.OK Then
                    For Each fileName As String In dlg.FileNames
                        Dim fileInfo As New System.IO.FileInfo(fileName)
                        ' Files that vanished after the dialog closed are skipped, as are files
                        ' for which the helper returns Nothing.
                        If fileInfo.Exists Then
                            Dim sourceBytes() As Byte = StreamConvertHelper.FileToBytes(fileName)
                            If sourceBytes IsNot Nothing Then

                                Dim row As DataRow = DataSource.NewRow
                                ' fileInfo.Extension keeps its dot, for example ".png";
                                ' GetThumbIndexImage trims it.
                                Dim thumbIndexImage As Image = GetThumbIndexImage(fileInfo.Extension, sourceBytes)

                                row(ThumbIndexDataPropertyName) = StreamConvertHelper.ImageToBytes(thumbIndexImage, System.Drawing.Imaging.ImageFormat.Png)
                                row(ByteDataPropertyName) = sourceBytes
                                row(FileNameDataPropertyName) = fileInfo.Name
                                ' Stored with the dot; LoadItems trims it when reading the row
                                ' back.
                                row(ExtensionDataPropertyName) = fileInfo.Extension
                                If SizeDataPropertyName <> "" Then row(SizeDataPropertyName) = fileInfo.Length
                                If CreatedDataPropertyName <> "" Then row(CreatedDataPropertyName) = fileInfo.CreationTime
                                If ModifiedDataPropertyName <> "" Then row(ModifiedDataPropertyName) = fileInfo.LastWriteTime
                                DataSource.Rows.Add(row)
                                DataModified = True

                                Dim item As New ItemControl(Me)
                                With item
                                    .Width = TileWidth
                                    .Height = TileHeight
                                    .Image = thumbIndexImage
                                    .Caption = fileInfo.Name
                                    .Name = fileInfo.Name
                                    .Tag = row
                                End With
                                myFlowLayoutPanel.Controls.Add(item)
                                sourceBytes = Nothing
                            End If
                        End If
                        fileInfo = Nothing
                    Next
                End If
            End With
        End Using
    End Sub
    ''' <summary>
    ''' Acts as single selection unless CtrlDownYN is set. The event args carry the tile itself, and
    ''' the row is available through its Tag.
    ''' </summary>
    Friend Sub InformDocItemClicked(docItem As ItemControl)
        If CtrlDownYN = False Then
            For Each ctrl As Control In myFlowLayoutPanel.Controls
                Dim thisItem As ItemControl = ctrl
                thisItem.Checked = False
            Next
        End If
        docItem.Checked = True
        RaiseEvent DocItemClicked(Me, New ClickedItemEventArgs(docItem))
    End Sub
    Friend Sub InformDocItemDoubleClicked(docItem As ItemControl)
        RaiseEvent DocItemDoubleClicked(Me, New ClickedItemEventArgs(docItem))
    End Sub
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        ' Each matching key message restarts the timer, so the multi-select window stays open 500
        ' ms past the last one.
        If keyData = (Keys.Control Or Keys.LButton Or Keys.ShiftKey) Then
            CtrlDownYN = True
            tmr.Stop()
            tmr.Start()
        End If

        Select Case keyData
            ' Left moves the selection back one tile and stops at the first. With nothing checked,
            ' it selects the last tile. The move goes through InformDocItemClicked, so it raises
            ' DocItemClicked and replaces the selection unless CtrlDownYN is set.
            Case Keys.Left
                If myFlowLayoutPanel.Controls.Count = 0 Then Exit Select
                Dim checkedItem As ItemControl = GetCheckedItem()
                Dim index As Integer
                If checkedItem Is Nothing Then
                    index = myFlowLayoutPanel.Controls.Count - 1
                Else
                    index = myFlowLayoutPanel.Controls.IndexOf(checkedItem)
                    If index > 0 Then index -= 1
                End If
                InformDocItemClicked(myFlowLayoutPanel.Controls.Item(index))
                ' Returning True marks the key as handled, so it is not passed on to the base
                ' handling.
                Return True
            Case Keys.Right
                ' Mirror of Left: moves forward and stops at the last tile; with nothing checked,
                ' it starts at the first.
                If myFlowLayoutPanel.Controls.Count = 0 Then Exit Select
                Dim checkedItem As ItemControl = GetCheckedItem()
                Dim index As Integer
                If checkedItem Is Nothing Then
                    index = 0
                Else
                    index = myFlowLayoutPanel.Controls.IndexOf(checkedItem)
                    If index < myFlowLayoutPanel.Controls.Count - 1 Then index += 1
                End If
                InformDocItemClicked(myFlowLayoutPanel.Controls.Item(index))
                Return True
        End Select

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub DocListViewControl_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
    End Sub

    Private Sub DocListViewControl_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
    End Sub

    ''' <summary>
    ''' Returns the first checked tile in panel order, so with several checked the arrow keys move
    ''' from the earliest one.
    ''' </summary>
    Private Function GetCheckedItem() As ItemControl
        For Each ctrl As Control In myFlowLayoutPanel.Controls
            Dim thisItem As ItemControl = ctrl
            If thisItem.Checked Then Return thisItem
        Next
        Return Nothing
    End Function

    Private Sub tmr_Tick(sender As Object, e As EventArgs) Handles tmr.Tick
        ' Closes the multi-select window; later clicks replace the selection again.
        tmr.Stop()
        CtrlDownYN = False
    End Sub

    ''' <summary>
    ''' Event data for both click events, carrying the tile that was clicked.
    ''' </summary>
    Public Class ClickedItemEventArgs
        Inherits EventArgs
        Public ClickedItem As ItemControl
        Public Sub New(ByRef clickedItem As ItemControl)
            Me.ClickedItem = clickedItem
        End Sub
    End Class
End Class
