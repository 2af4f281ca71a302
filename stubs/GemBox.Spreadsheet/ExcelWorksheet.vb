' Stand-in for the outside spreadsheet library: a worksheet with its rows, columns and cells.

''' <summary>
''' A sheet of cells kept by row and column index, both counted from 0. Rows and cells are made
''' on first use.
''' </summary>
Public Class ExcelWorksheet

    Friend ReadOnly Name As String
    Friend ReadOnly RowMap As New SortedDictionary(Of Integer, ExcelRow)
    Friend ReadOnly ColumnMap As New SortedDictionary(Of Integer, ExcelColumn)
    ''' <summary>
    ''' Set once a FreeLimitReached handler chose StopLoadingFile.
    ''' </summary>
    Private stoppedAtLimit As Boolean

    Friend Sub New(name As String)
        Me.Name = name
    End Sub

    Public ReadOnly Property ViewOptions As New WorksheetViewOptions
    Public ReadOnly Property PrintOptions As New WorksheetPrintOptions

    ''' <summary>
    ''' A row past the free limit that the sheet does not take is handed back unattached, so
    ''' what is written to it is never saved.
    ''' </summary>
    Public ReadOnly Property Rows(index As Integer) As ExcelRow
        Get
            Dim row As ExcelRow = Nothing
            If RowMap.TryGetValue(index, row) Then Return row
            row = New ExcelRow
            If TakesRow(index) Then RowMap.Add(index, row)
            Return row
        End Get
    End Property

    Public ReadOnly Property Columns(index As Integer) As ExcelColumn
        Get
            Dim col As ExcelColumn = Nothing
            If Not ColumnMap.TryGetValue(index, col) Then
                col = New ExcelColumn
                ColumnMap.Add(index, col)
            End If
            Return col
        End Get
    End Property

    Public ReadOnly Property Cells(row As Integer, column As Integer) As ExcelCell
        Get
            Dim cellMap As SortedDictionary(Of Integer, ExcelCell) = Rows(row).CellMap
            Dim cell As ExcelCell = Nothing
            If Not cellMap.TryGetValue(column, cell) Then
                cell = New ExcelCell
                cellMap.Add(column, cell)
            End If
            Return cell
        End Get
    End Property

    ''' <summary>
    ''' In free mode the sheet takes rows below FreeRowLimit only. The first row past it raises
    ''' FreeLimitReached; unless a handler chose StopLoadingFile the request fails, and after
    ''' StopLoadingFile later rows past the limit are dropped without asking again.
    ''' </summary>
    Private Function TakesRow(index As Integer) As Boolean
        If index < SpreadsheetInfo.FreeRowLimit Then Return True
        If stoppedAtLimit Then Return False

        Dim e As New FreeLimitEventArgs
        SpreadsheetInfo.OnFreeLimitReached(Me, e)
        If e.FreeLimitReachedAction <> FreeLimitReachedAction.StopLoadingFile Then
            Throw New InvalidOperationException(String.Format("The free mode holds {0} rows per sheet.", SpreadsheetInfo.FreeRowLimit))
        End If
        stoppedAtLimit = True
        Return False
    End Function

End Class

Public Class ExcelRow

    Friend ReadOnly CellMap As New SortedDictionary(Of Integer, ExcelCell)

    Public ReadOnly Property Style As New CellStyle
    ''' <summary>
    ''' In twentieths of a point; 0 keeps the default height.
    ''' </summary>
    Public Property Height As Integer

End Class

Public Class ExcelColumn

    Public ReadOnly Property Style As New CellStyle
    ''' <summary>
    ''' In 256ths of a character width; 0 keeps the default width.
    ''' </summary>
    Public Property Width As Integer

End Class

Public Class ExcelCell

    Private cellComment As ExcelComment

    ''' <summary>
    ''' Numbers, text, booleans and dates are saved as such; Nothing and DBNull leave the cell
    ''' empty, and other values are saved as their text.
    ''' </summary>
    Public Property Value As Object
    Public ReadOnly Property Style As New CellStyle

    Public ReadOnly Property Comment As ExcelComment
        Get
            If cellComment Is Nothing Then cellComment = New ExcelComment
            Return cellComment
        End Get
    End Property

    Friend ReadOnly Property CommentText As String
        Get
            Return If(cellComment Is Nothing, Nothing, cellComment.Text)
        End Get
    End Property

End Class

Public Class ExcelComment
    Public Property Text As String
End Class

Public Class WorksheetViewOptions
    Public Property ShowGridLines As Boolean = True
End Class

''' <summary>
''' The sheet's page setup. Margins are in inches.
''' </summary>
Public Class WorksheetPrintOptions
    ''' <summary>
    ''' 0 leaves the width unfitted.
    ''' </summary>
    Public Property FitWorksheetWidthToPages As Integer
    Public Property LeftMargin As Double = 0.7
    Public Property RightMargin As Double = 0.7
    Public Property BottomMargin As Double = 0.75
    Public Property Portrait As Boolean = True
End Class
