''' <summary>
''' Shows and edits the set of rows that one field of a parent row links to in another list.
''' Initialize must run first, since it stores the owner and creates the CellLinksData that the
''' other methods use. RefreshValues loads the stored links for the owner's field and the given
''' parent row into MyRowGuids, and the add button replaces that array with the selector dialog's
''' choice. Both paths then re-initialize MyLVC and show MyRowGuids in it. PersistValues writes
''' MyRowGuids back by deleting the stored links and inserting one row per guid.
''' </summary>
Public Class LinkedEntriesControl

    Public myOwner As LinkedEntriesFieldControl
    Private MyCellLinksData As CellLinksData
    ''' <summary>
    ''' Holds the linked row guids being shown, and it is the only source PersistValues writes from;
    ''' it stays Nothing until a refresh with a non-empty row or a confirmed add.
    ''' </summary>
    Private MyRowGuids() As Guid
    Public MyRenderer2 As New FieldToolStripRendererOld

    Private Sub LinkedEntriesGridPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ToolStripMenu.RenderMode = ToolStripRenderMode.System
        ' Mono paints a strip with a Transparent BackColor black; the control's own colour looks the
        ' same on .NET.
        ToolStripMenu.BackColor = Me.BackColor
        ToolStripBottom.Renderer = MyRenderer2
        MyRenderer2.FieldBackColor = Me.BackColor
    End Sub

    Public Sub Initialize(ByVal myOwner As LinkedEntriesFieldControl)
        Me.myOwner = myOwner
        ' The owner's caption is still its designer text here; its field name is already set.
        Me.tslblFieldName.Text = myOwner.fName

        Me.tslblFieldName.ForeColor = My.Settings.ThemeOutlineColor
        ' Each Initialize call creates a new CellLinksData, discarding any table loaded earlier.
        Me.MyCellLinksData = New CellLinksData(DbManager.DbConnStr)

        Me.MyLVC.Initialize(myOwner.fLinkedList, myOwner.fLinkedView, ListViewControl.ModeEnum.Simple)

        If Not myOwner Is Nothing AndAlso Not myOwner.Parent Is Nothing Then
            Me.MyLVC.MyDGV.BackgroundColor = myOwner.Parent.BackColor
        End If

    End Sub

    Public Sub RefreshValues(ByVal parentRowGuid As Guid)

        ' For a Guid, Nothing equals Guid.Empty, so both tests reject only the empty guid; in that
        ' case MyRowGuids and the grid keep their previous contents.
        If parentRowGuid <> Nothing AndAlso parentRowGuid <> Guid.Empty Then


            Me.MyCellLinksData.FeedCellLinksByLinkedEntries(myOwner.fmyList, myOwner.fGuid, parentRowGuid)

            Dim cnt As Integer = Me.MyCellLinksData.dtCellLinks.Rows.Count

            If cnt = 0 Then
                ' ReDim to -1 yields a zero-length array rather than Nothing, so MyLVC gets an
                ' empty list and PersistValues still deletes and then inserts zero rows.
                ReDim Me.MyRowGuids(-1)
            Else
                ReDim Me.MyRowGuids(cnt - 1)
                Dim RowIdx As Integer
                For RowIdx = 0 To Me.MyCellLinksData.dtCellLinks.Rows.Count - 1
                    ' MyRowGuids keeps the table's row order, one guid per link row.
                    Me.MyRowGuids(RowIdx) = CType(Me.MyCellLinksData.dtCellLinks(RowIdx)("LinkedRowGuid"), Guid)
                Next
            End If

            ' The list view is re-initialized before each refresh so that it is built against the
            ' owner's current linked list and view.
            Me.MyLVC.Initialize(myOwner.fLinkedList, myOwner.fLinkedView, ListViewControl.ModeEnum.Simple)
            Me.MyLVC.RefreshValues(Me.MyRowGuids)
        End If

    End Sub

    Public Sub PersistValues(ByVal parentRowGuid As Guid)

        If Not Me.MyCellLinksData Is Nothing Then

            ' Saving replaces all links for this field and parent row: the old ones are deleted
            ' first, and the current array is re-added.
            Me.MyCellLinksData.DeleteCellLinks(myOwner.fmyList, myOwner.fGuid, parentRowGuid)

            ' Clearing drops the rows loaded by RefreshValues so they are not written a second
            ' time alongside the rebuilt ones.
            Me.MyCellLinksData.dtCellLinks.Rows.Clear()

            'build cell links table from all linked entries
            If Not Me.MyRowGuids Is Nothing Then
                For Each rowGuid As Guid In Me.MyRowGuids
                    ' The value order must match the dtCellLinks columns: field, parent row,
                    ' parent list, linked column, linked row, linked list.
                    Me.MyCellLinksData.dtCellLinks.Rows.Add(New Object() {myOwner.fGuid, parentRowGuid, myOwner.fmyList, myOwner.fLinkedColumn, rowGuid, myOwner.fLinkedList})
                Next
            End If

            Me.MyCellLinksData.UpdateCellLinks()
        End If
    End Sub

    Private Sub tsbtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnAdd.Click

        If Not Me.myOwner Is Nothing Then
            Dim F As New LinkedEntriesSelectorForm
            ' The dialog opens with the current selection, and on any result other than OK,
            ' MyRowGuids and the grid stay unchanged.
            If F.ShowDialog(Me.myOwner.fLinkedList, Me.MyRowGuids) = Windows.Forms.DialogResult.OK Then
                Me.MyRowGuids = F.MyLVC1.GetAllRowGuids
                Me.MyLVC.Initialize(myOwner.fLinkedList, myOwner.fLinkedView, ListViewControl.ModeEnum.Simple)
                Me.MyLVC.RefreshValues(Me.MyRowGuids)
            End If
            ' The form is disposed whether or not the user confirmed.
            F.Dispose()
            F = Nothing

        End If

    End Sub

    Private Sub ToolStripMenu_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenu.SizeChanged
        ' Keeps the top layout row exactly as tall as the menu strip.
        Me.TableLayoutPanel1.RowStyles(0).Height = Me.ToolStripMenu.Height
    End Sub

    Private Sub MyLVC_LoadingCompleted(ByRef sender As Object, ByRef e As System.EventArgs) Handles MyLVC.LoadingCompleted
        If Not myOwner Is Nothing AndAlso Not myOwner.Parent Is Nothing Then
            ' Reapplies the parent's colour after each load, since the list view's reload can
            ' reset the grid background.
            Me.MyLVC.MyDGV.BackgroundColor = myOwner.Parent.BackColor
        End If
    End Sub

End Class
