''' <summary>
''' Lets the user start a new database by clicking one of a row of large tiles: a fixed
''' empty-database tile comes first, then one tile for each row of the shared FileScreensEngine
''' templates table. On load, the form attaches a custom renderer and asks FileScreensEngine to fill
''' the table. It then syncs the table with the files in the DbTemplates folder under the app data
''' folder, and only after that builds the tiles. A clicked tile's Name decides what
''' DbManager.CreateDbFile receives, and any non-empty path it returns is then loaded.
''' TemplatesStripRenderer paints the strip's background and border plain white.
''' </summary>
Friend Class CreateDbScreen
    ''' <summary>
    ''' This value is both the empty tile's Name and the marker the click handler tests for, and
    ''' LoadTemplates skips any table row with this name so the tile is never added twice.
    ''' </summary>
    Public Const EmptyDbName As String = "Empty Database.sdf"

    Private MyRenderer As New TemplatesStripRenderer

    Private Sub NewDbScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tsTemplates.Renderer = MyRenderer

        FileScreensEngine.FeedTemplates()
        RefreshTemplateInfo()
        LoadTemplates()

    End Sub

    Friend Sub RefreshTemplateInfo()
        'Update Templates table (add new, delete deleted)
        Dim TemplatesFolderPath As String = IO.Path.Combine(AppDataHelper.AppDataFolderPath, "DbTemplates")
        Dim Templates As IO.FileInfo()
        Try
            Dim MyDir As New IO.DirectoryInfo(TemplatesFolderPath)
            Templates = MyDir.GetFiles
        Catch ex As Exception
            ' A missing or unreadable folder ends the sync before the table is touched, so no rows
            ' are removed and UpdateTemplates is not called.
            Exit Sub
        End Try

        'Add new templates to table
        For Each Template As IO.FileInfo In Templates
            If Template.Extension = ".qbt" Then
                ' Only .qbt files are registered, and the lookup uses the file's full path as the
                ' primary key.
                If Not FileScreensEngine.dtTemplates.Rows.Contains(Template.FullName) Then
                    TempFileManager.RegisterNewTemplate(Template.FullName, False)
                End If
            End If
        Next

        'Remove deleted templates from table
        For i As Integer = FileScreensEngine.dtTemplates.Rows.Count - 1 To 0 Step -1
            ' Rows already marked Deleted are skipped because reading their fields would throw.
            Dim ar = FileScreensEngine.dtTemplates(i)

            'Skip deleted
            If ar.RowState = DataRowState.Deleted Then Continue For

            Dim TemplateName As String = ar.Item("Name").ToString
            Dim ExistingFound As Boolean = False
            For Each ExistingTemplate As IO.FileInfo In Templates
                ' The row's Name is compared with the bare file name of every file in the folder,
                ' whatever its extension.
                If ExistingTemplate.Name = TemplateName Then
                    ExistingFound = True : Exit For
                End If
            Next
            If ExistingFound = False Then
                ' Delete removes a newly added row outright but only marks other rows, so walking
                ' the indexes backward keeps the rows not yet visited at valid positions.
                ar.Delete() 'Delete data row 
            End If
        Next
        FileScreensEngine.UpdateTemplates()

    End Sub

    Friend Sub LoadTemplates()
        'Prepare toolstrip
        tsTemplates.Items.Clear()

        Dim Ite = New ToolStripButton
        With Ite
            .Name = EmptyDbName
            ' Text keeps the part before the first dot, so "Empty Database.sdf" shows as "Empty
            ' Database", followed by four spaces and a new line.
            .Text = EmptyDbName.Split(".")(0) & "    " & vbNewLine
            .TextAlign = ContentAlignment.BottomRight
            .ToolTipText = "Create a new empty database."

            .ImageAlign = ContentAlignment.TopLeft
            .ImageScaling = ToolStripItemImageScaling.None

            ' Turning AutoSize off lets the fixed 200 by 200 size take effect.
            .AutoSize = False
            .Width = 200
            .Height = 200
            .TextImageRelation = TextImageRelation.Overlay
            .Margin = New Padding(3)
            .Font = New Font(.Font.FontFamily, 11, FontStyle.Regular)
            .BackColor = Color.Pink

            .Image = My.Resources.create_empty_db_96
        End With
        tsTemplates.Items.Add(Ite)

        'Add items for each template

        For Each DtRow As DataRow In FileScreensEngine.dtTemplates.Rows
            If DtRow.Item("Name").ToString = EmptyDbName Then Continue For

            Ite = New ToolStripButton
            With Ite
                .Name = DtRow.Item("Name").ToString
                .Text = DtRow.Item("Name").ToString.Split(".")(0) & "    " & vbNewLine
                .TextAlign = ContentAlignment.BottomRight
                .ToolTipText = "Create a new empty database from this template."

                .ImageAlign = ContentAlignment.TopLeft
                .ImageScaling = ToolStripItemImageScaling.None

                .AutoSize = False
                .Width = 200
                .Height = 200
                .TextImageRelation = TextImageRelation.Overlay
                .Margin = New Padding(3)
                .Font = New Font(.Font.FontFamily, 11, FontStyle.Regular)
                ' Color holds an ARGB integer, so for example -16776961 (hex FF0000FF) gives
                ' opaque blue.
                .BackColor = Color.FromArgb(CInt(DtRow.Item("Color")))

                ' A template with no stored image gets the same picture as the empty tile.
                If IsDBNull(DtRow.Item("Image")) Then
                    'Use default image
                    .Image = My.Resources.create_empty_db_96
                Else
                    .Image = StreamConvertHelper.BytesToImage(CType(DtRow.Item("Image"), Byte()))
                End If
            End With
            tsTemplates.Items.Add(Ite)
        Next
    End Sub

    Private Sub tsTemplates_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsTemplates.ItemClicked
        ' The tile's Name is the template file name taken from the table row.
        Dim TemplateName As String = e.ClickedItem.Name
        Dim DbPath As String
        If TemplateName = EmptyDbName Then
            ' The empty tile passes the built-in resource with True, and template tiles pass the
            ' name with False.
            DbPath = DbManager.CreateDbFile(My.Resources.Empty_Database, True)
        Else
            DbPath = DbManager.CreateDbFile(TemplateName, False)
        End If
        ' An empty path means no database file was produced, so nothing is loaded.
        If DbPath <> "" Then DbManager.LoadDatabase(DbPath)

    End Sub
End Class

Public Class TemplatesStripRenderer
    Inherits ToolStripProfessionalRenderer

    Public Sub New()
        ' Square corners let the white fill cover the whole strip.
        Me.RoundedEdges = False
    End Sub

    Protected Overrides Sub OnRenderToolStripBackground(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
        Dim G As Graphics = e.Graphics
        Dim Brush As SolidBrush
        Dim rec As Rectangle

        Brush = New SolidBrush(Color.White)
        rec = New Rectangle(0, 0, e.AffectedBounds.Width, e.AffectedBounds.Height)
        Try
            G.FillRectangle(Brush, rec)
        Finally
            Brush.Dispose()
        End Try
    End Sub

    Protected Overrides Sub OnRenderToolStripBorder(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
        Dim G As Graphics = e.Graphics
        Dim Pen As New Pen(Color.White, 1)
        Dim Rec As New Rectangle(0, 0, e.AffectedBounds.Width, e.AffectedBounds.Height)

        Try
            ' A white border on the white fill leaves the strip with no visible edge.
            G.DrawRectangle(Pen, Rec)
        Finally
            Pen.Dispose()
        End Try
    End Sub
End Class
