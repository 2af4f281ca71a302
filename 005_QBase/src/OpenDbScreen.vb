''' <summary>
''' This screen is used for opening file.
''' </summary>
Public Class OpenDbScreen
    ''' <summary>
    ''' The Browse tile is found by this name both when disposing old items and when handling
    ''' clicks.
    ''' </summary>
    Const OpenBtnName = "tsbtnOpen"
    Private MyRenderer As TemplatesStripRenderer = New TemplatesStripRenderer

    Private Sub OpenDbScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tsRecent.Renderer = MyRenderer
        ' FeedRecent fills dtRecent before the first LoadRecent; later reloads reuse whatever
        ' dtRecent holds.
        FileScreensEngine.FeedRecent()
        LoadRecent()
    End Sub

    ''' <summary>
    ''' Reloads all recently used documents
    ''' </summary>
    Public Sub LoadRecent()
        ' Items are copied out before Clear so they can still be disposed after the strip no
        ' longer holds them.
        Dim OldItems(tsRecent.Items.Count - 1) As ToolStripItem
        tsRecent.Items.CopyTo(OldItems, 0)
        tsRecent.Items.Clear()
        For Each OldItem As ToolStripItem In OldItems
            Dim OldFont As Font = Nothing
            ' Only the Browse tile and recent tiles get a new Font created in LoadRecent, so only
            ' their fonts are disposed; other items share fonts that must not be freed.
            If OldItem.Name = OpenBtnName OrElse TypeOf OldItem Is RecentTileControlHost Then OldFont = OldItem.Font
            OldItem.Dispose()
            If OldFont IsNot Nothing Then OldFont.Dispose()
        Next

        ' The Browse tile is always added first, ahead of every recent entry.
        Dim Tile As ToolStripButton = New ToolStripButton
        tsRecent.Items.Add(Tile)

        Tile.Name = OpenBtnName
        Tile.AutoSize = False
        Tile.Width = 200
        Tile.Height = 200
        Tile.TextImageRelation = TextImageRelation.Overlay
        Tile.Text = "Browse... " & vbCrLf
        Tile.TextAlign = ContentAlignment.BottomCenter
        Tile.ToolTipText = "Open an existing database file."
        Tile.Image = My.Resources.open_db_x96
        Tile.ImageAlign = ContentAlignment.MiddleCenter
        Tile.ImageScaling = ToolStripItemImageScaling.None
        Tile.Font = New Font(Tile.Font.FontFamily, 11, System.Drawing.FontStyle.Regular)
        Tile.BackColor = Color.Pink
        Tile.Margin = New Padding(3)
        Tile.Padding = New Padding(12)

        ' Pinned entries come first, then the most recently modified, then RecentOrder ascending.
        ' A failed FeedRecent leaves dtRecent empty, without columns to sort by.
        If FileScreensEngine.dtRecent.Columns.Contains("Pinned") Then
            FileScreensEngine.dtRecent.DefaultView.Sort = "Pinned DESC, Modified DESC, RecentOrder"
        End If
        For Each linkView As DataRowView In FileScreensEngine.dtRecent.DefaultView
            Dim link As DataRow = linkView.Row
            Dim dBtn As New RecentTileControlHost()

            ' The item name stores the file path; the click handler passes it directly to
            ' LoadDatabase.
            dBtn.Name = link("Path").ToString
            With dBtn
                .Tile.Name = link("Path").ToString
                .AutoSize = False
                .Tile.lblName.Text = link("Name").ToString
                .Text = link("Name").ToString
                .TextImageRelation = TextImageRelation.Overlay
                .TextAlign = ContentAlignment.BottomRight
                .ToolTipText = link("Path").ToString
                .Image = My.Resources.open_db_x96
                .ImageAlign = ContentAlignment.TopLeft
                .ImageScaling = ToolStripItemImageScaling.None
                .Font = New Font(.Font.FontFamily, 11, System.Drawing.FontStyle.Regular)
                .BackColor = Color.LightBlue
                .Margin = New Padding(3)
                .Padding = New Padding(12)
            End With
            tsRecent.Items.Add(dBtn)
        Next
    End Sub

    Private Sub tsRecent_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsRecent.ItemClicked

        ' Clicking Browse opens the file dialog first. Any other item is a recent tile whose name
        ' is the path. After a successful load the tiles are rebuilt.
        If e.ClickedItem.Name = OpenBtnName Then
            Dim DbPath As String = DbManager.OpenDbFile()
            If DbPath <> "" Then
                If DbManager.LoadDatabase(DbPath) Then
                    LoadRecent()
                End If
            End If
        Else
            ' try to open this file
            If DbManager.LoadDatabase(e.ClickedItem.Name) Then
                LoadRecent()
            End If
        End If

    End Sub

End Class
