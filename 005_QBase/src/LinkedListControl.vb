' Shows, in an embedded list view, the rows linked to one row of a parent list. The owning field
' control calls Initialize first; it sets the caption, creates the link data source and prepares
' the list view. Each later RefreshValues call loads the link records for the owner's parent list
' and linked column. It copies their RowGUID values into an array and passes that array to the
' list view.
Imports QBColl

Public Class LinkedListControl

    Public myOwner As LinkedListFieldControl
    Private MyCellLinksData As CellLinksData

    Dim MyRowGuids() As Guid

    Public MyRenderer1 As New FieldToolStripRendererOld
    Public MyRenderer2 As New FieldToolStripRendererOld

    Private Sub LinkedListControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ToolStripMenu.Renderer = MyRenderer1
        MyRenderer1.FieldSeparatorColor = Color.White

        ToolStripBottom.Renderer = MyRenderer2

    End Sub

    Sub Initialize(myOwner As LinkedListFieldControl)

        Me.myOwner = myOwner
        tslblFieldName.Text = myOwner.myLabel.Text
        tslblFieldName.BackColor = My.Settings.ThemeOutlineColor

        TableLayoutPanel1.RowStyles(0).Height = 0  'Banda superiore invisibile

        MyCellLinksData = New CellLinksData(DbConnStr)
        MyLVC.Initialize(myOwner.fParentList, myOwner.fLinkedView, ListViewControl.ModeEnum.Embedded)

    End Sub

    Sub RefreshValues(linkedRowGuid As Guid)

        ' In VB, Nothing for a Guid is Guid.Empty, so an empty row exits here. MyCellLinksData is
        ' only created in Initialize, so Initialize must have run before a non-empty row reaches
        ' the next line.
        If linkedRowGuid = Nothing Then Exit Sub

        MyCellLinksData.FeedCellLinksByParents(myOwner.fParentList, myOwner.fLinkedColumn, linkedRowGuid)

        Dim MyCount As Integer = MyCellLinksData.dtCellLinks.Rows.Count

        If MyCount = 0 Then     'Niente da caricare
            ' Gives a zero-length array, so the list view is refreshed with no rows instead of the
            ' Guids from the previous call.
            ReDim MyRowGuids(-1)
        Else
            ReDim MyRowGuids(MyCount - 1)
            For i As Integer = 0 To MyCount - 1
                MyRowGuids(i) = MyCellLinksData.dtCellLinks(i)("RowGUID")
            Next
        End If

        MyLVC.Initialize(myOwner.fParentList, myOwner.fLinkedView, ListViewControl.ModeEnum.Embedded)
        MyLVC.RefreshValues(MyRowGuids)

    End Sub

    Private Sub MyLVC_LoadingCompleted(ByRef sender As Object, ByRef e As EventArgs) Handles MyLVC.LoadingCompleted

    End Sub
End Class
