''' <summary>
''' Hosts a RecentTileUserControl as an item of the Open screen's strip. A click anywhere on the
''' tile is passed on as a click of this item, so the strip's ItemClicked opens the file.
''' </summary>
Public Class RecentTileControlHost
    Inherits ToolStripControlHost

    Public Sub New()
        MyBase.New(New RecentTileUserControl)
        AddHandler Tile.Click, AddressOf Tile_Click
        For Each c As Control In Tile.Controls
            AddHandler c.Click, AddressOf Tile_Click
        Next
    End Sub

    Public ReadOnly Property Tile As RecentTileUserControl
        Get
            Return CType(Me.Control, RecentTileUserControl)
        End Get
    End Property

    Private Sub Tile_Click(ByVal sender As Object, ByVal e As EventArgs)
        CommonFunctionsHelper.PerformItemClick(Me)
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Mono's host disposes its tile from the finalizer too, where the tile's double buffer,
        ' already finalized, is freed a second time and the throw ends the program; .NET disposes
        ' the hosted control only when disposing.
        If disposing Then MyBase.Dispose(disposing)
    End Sub
End Class
